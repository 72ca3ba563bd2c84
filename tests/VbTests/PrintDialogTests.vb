Imports System.Windows.Forms
Imports Xunit

''' <summary>The print/export dialog (frmPrint) of a project, as the project popup's Print opens it.</summary>
<Collection("VelvotroDatabase")>
Public Class PrintDialogTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub LukClosesTheDialogWithoutAnError()
        Dim print = CType(Activator.CreateInstance(GetType(ObvaFen.LicenseReservedPersister).Assembly.GetType("ObvaFen.frmPrint"), True), Form)
        Dim obj As Object = print
        obj.SetEntity(f.NewProject(0, "pd projekt"), True)
        Dim failure As Exception = Nothing
        ' Presses Luk once the dialog is up, as a click does.
        Dim pressLuk As New Timer With {.Interval = 100}
        AddHandler pressLuk.Tick, Sub()
                                      pressLuk.Stop()
                                      Try
                                          CType(print.Controls.Find("btnCancel", True)(0), Button).PerformClick()
                                      Catch ex As Exception
                                          failure = ex
                                          print.Close()
                                      End Try
                                  End Sub
        Try
            pressLuk.Start()
            print.ShowDialog()
            Assert.Null(failure)
            Assert.False(print.Visible)
        Finally
            pressLuk.Dispose()
            print.Dispose()
        End Try
    End Sub

    ''' <summary>The dialog given a project after a work description reads the project: its text column choice is shown.</summary>
    <Fact>
    Public Sub ProjectAfterWorkDescriptionShowsItsColumnChoice()
        Dim print = CType(Activator.CreateInstance(GetType(ObvaFen.LicenseReservedPersister).Assembly.GetType("ObvaFen.frmPrint"), True), Form)
        Dim obj As Object = print
        Dim p As Velvotro.Project = f.NewProject(0, "pd to")
        Try
            obj.SetEntity(p.CreateRootEntity("ET_BIPSBA"), True)
            obj.SetEntity(p, True)
            print.Show()
            Assert.True(print.Controls.Find("PanelUserExp", True)(0).Visible)
        Finally
            print.Dispose()
        End Try
    End Sub

    ''' <summary>Windows shutting down while the dialog is open is not held up by it.</summary>
    <Fact>
    Public Sub WindowsShutdownIsNotHeldUp()
        Dim print = CType(Activator.CreateInstance(GetType(ObvaFen.LicenseReservedPersister).Assembly.GetType("ObvaFen.frmPrint"), True), Form)
        Dim obj As Object = print
        obj.SetEntity(f.NewProject(0, "pd luk ned"), True)
        Try
            print.Show()
            Dim closing As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
            GetType(Form).GetMethod("OnFormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(print, New Object() {closing})
            Assert.False(closing.Cancel)
        Finally
            print.Dispose()
        End Try
    End Sub
End Class
