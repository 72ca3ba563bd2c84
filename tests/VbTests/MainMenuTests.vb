Imports System.Windows.Forms
Imports Velvotro
Imports Xunit

''' <summary>
''' The main window's menus as the user picks them (frmMain's menu items), on the item selected in
''' the main window.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class MainMenuTests
    ''' <summary>
    ''' The client assembly is found through a type known to be in it, so that its forms, such as
    ''' frmShowEntity, can be reached by name through reflection.
    ''' </summary>
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    ''' <summary>
    ''' The collection fixture is shared by every class in the VelvotroDatabase collection and
    ''' provides projects and searches.
    ''' </summary>
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>Filer > Åben on a selected building part opens the part's window, as the toolbar's Åben does.</summary>
    <Fact>
    Public Sub mm_FileOpenOpensTheSelectedBuildingPartsWindow()
        ' The part is saved before the menu acts on it.
        Dim part As IEntity = f.NewProject(0, "mm åbn").CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "mm tag"
        Assert.True(part.Save())
        Using app As New ClientMain
            ' Sets the toolbar's CurrentItem by late binding, in place of a selection in the main
            ' window; the menu item opens whatever is current there.
            CallByName(app.Form.Controls.Find("tlbMain", False)(0), "CurrentItem", CallType.Let, part)
            CType(CallByName(app.Form, "_mnuFile_1", CallType.Get), ToolStripMenuItem).PerformClick()
            ' EntityForms is a shared field, hence GetValue(Nothing); the window opened for the
            ' part is the one whose CurrentItem is that very part.
            Dim forms As IEnumerable = Client.GetType("ObvaFen.frmShowEntity").GetField("EntityForms").GetValue(Nothing)
            Dim shown As Object = forms.Cast(Of Object)().FirstOrDefault(Function(x) x.CurrentItem Is part)
            Assert.NotNull(shown)
            shown.FormHide()
        End Using
    End Sub

    ''' <summary>Hjælp > Om shows the about window, and its OK closes it.</summary>
    <Fact>
    Public Sub mm_AboutWindowClosesOnOk()
        Using app As New ClientMain
            CType(CallByName(app.Form, "_mnuHelp_7", CallType.Get), ToolStripMenuItem).PerformClick()
            ' Single fails if no frmAbout is open or if more than one is.
            Dim about As Form = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.Name = "frmAbout")
            CType(about.Controls.Find("btnOk", False)(0), Button).PerformClick()
            Assert.False(about.Visible)
        End Using
    End Sub

    ''' <summary>The toolbar's Hjælp, which carries no item, opens the support address (here through xdg-open).</summary>
    <Fact>
    Public Sub mm_ToolbarHelpOpensTheSupportAddress()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "mm_" & Guid.NewGuid().ToString("N"))
        Dim opened As String = IO.Path.Combine(folder, "opened")
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        IO.Directory.CreateDirectory(folder)
        ' The fake xdg-open writes its argument to a ".part" file and then renames it, so that the
        ' polling below never reads a half-written file.
        IO.File.WriteAllText(IO.Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & ".part && mv " & opened & ".part " & opened & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(folder, "xdg-open")).WaitForExit()
        ' Putting the folder first on PATH makes the fake script win over any real xdg-open.
        Environment.SetEnvironmentVariable("PATH", folder & IO.Path.PathSeparator & path)
        Try
            Using app As New ClientMain
                Dim toolbar As Object = app.Form.Controls.Find("tlbMain", False)(0)
                Dim strip As ToolStrip = toolbar.Controls.Find("tlbMain", False)(0)
                ' The toolbar's private click handler is invoked directly with the HELP item, as a
                ' click on that button would do.
                toolbar.GetType().GetMethod("tlbMain_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(toolbar, New Object() {strip, New ToolStripItemClickedEventArgs(strip.Items("HELP"))})
            End Using
            ' The script runs in a separate process, so the test polls every 100 ms for up to
            ' about ten seconds.
            For waited = 0 To 10000 Step 100
                If IO.File.Exists(opened) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(IO.File.Exists(opened))
            Assert.Equal("http://support.vendor.example/", IO.File.ReadAllText(opened).Trim())
        Finally
            ' PATH is restored and the folder removed even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", path)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
