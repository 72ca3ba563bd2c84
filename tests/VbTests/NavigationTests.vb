Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The main view's browser history sets the toolbar's back and forward buttons: the WebBrowser's
''' history events reach frmMain through ctlBrowserWindow and ctlView.
''' </summary>
Public Class NavigationTests

    <Fact>
    Public Sub HistoryChangeSetsBackAndForward()
        Dim app As New ClientMain
        Dim main As Form = app.Form
        Try
            Dim browser = CType(main.Controls.Find("ctlMainView", True)(0).Controls.Find("ctlBrowser", True).OfType(Of WebBrowser)().Single(), WebBrowser)
            Dim toolbar = CType(main.Controls.Find("tlbMain", True).OfType(Of ToolStrip)().Single(), ToolStrip)
            Assert.True(toolbar.Items("PREVIOUS").Enabled)
            ' The page history changed (Mono's WebBrowser loads no pages, so the event is raised
            ' as the browser raises it): this view can go neither back nor forward.
            GetType(WebBrowser).GetMethod("OnCanGoBackChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(browser, {EventArgs.Empty})
            Assert.False(toolbar.Items("PREVIOUS").Enabled)
            Assert.False(toolbar.Items("NEXT").Enabled)
        Finally
            app.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BackAndForwardHideWhenWebModeEnds()
        ' The toolbar of a window not shown yet, as the designer code sets WebMode.
        Dim form As New Form
        Dim toolbar As Object = Activator.CreateInstance(GetType(ObvaFen.LicenseReservedPersister).Assembly.GetType("ObvaFen.ctlToolbar"))
        form.Controls.Add(toolbar)
        Try
            toolbar.WebMode = True
            toolbar.WebMode = False
            Dim strip As ToolStrip = toolbar.Controls.Find("tlbMain", False)(0)
            Assert.False(strip.Items("PREVIOUS").Available)
            Assert.False(strip.Items("NEXT").Available)
        Finally
            form.Dispose()
        End Try
    End Sub
End Class
