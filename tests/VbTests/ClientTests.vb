Imports System.Windows.Forms
Imports Xunit

' The client as My.Application starts it: the main form (frmMain), whose constructor runs MainStart
' and fills the desktop tree. The forms are the client's own (Friend), so they are reached through
' reflection.
Public Class ClientTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(AllControls(c))
        Next
        Return found
    End Function

    <Fact>
    Public Sub MainFormShowsMyComputerInTheDesktopTree()
        ' As at a program start, the client gets a desktop and an event manager of its own (not the
        ' ones that other tests' databases and handlers are left in); the shared ones come back after.
        Velvotro.modVelvotro.Main()
        Dim savedDesktop = Velvotro.Desktop.DefaultInstance
        Dim savedEvents = ZennoLio.EventManager.DefaultInstance
        ZennoLio.EventManager.DefaultInstance = New ZennoLio.EventManager
        Velvotro.Desktop.DefaultInstance = Nothing
        Dim main = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmMain"), True), Form)
        Try
            Dim myComputerKey As String = CType(Velvotro.Desktop.DefaultInstance.MyComputer, NodeLib.INode).Key
            Assert.Contains(AllControls(main).OfType(Of TreeView)(), Function(t) t.Nodes.Find(myComputerKey, True).Length = 1)
        Finally
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                f.Dispose()
            Next
            main.Dispose()
            ZennoLio.EventManager.DefaultInstance = savedEvents
            Velvotro.Desktop.DefaultInstance = savedDesktop
        End Try
    End Sub

    <Fact>
    Public Sub CancelledLicencePromptEndsInLicenceFailure()
        Dim licenceForm As Object = Activator.CreateInstance(Client.GetType("ObvaFen.frmLicenseIdBPas"), New SolveRa.BPasLicens(New ObvaFen.LicenseReservedPersister))
        Dim failures As Integer = 0
        Dim onFailure As Action = Sub() failures += 1
        Dim failed = licenceForm.GetType().GetEvent("LicenseFailed")
        failed.AddEventHandler(licenceForm, [Delegate].CreateDelegate(failed.EventHandlerType, onFailure.Target, onFailure.Method))
        ' Presses the prompt's cancel button (Luk) once the prompt is up.
        Dim pressCancel As New Timer With {.Interval = 100}
        AddHandler pressCancel.Tick, Sub()
                                         Dim prompt = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "frmLicensePromptBPas" AndAlso f.Visible)
                                         If prompt IsNot Nothing Then
                                             pressCancel.Stop()
                                             CType(prompt.Controls.Find("btnAfslut", True)(0), Button).PerformClick()
                                         End If
                                     End Sub
        Try
            pressCancel.Start()
            licenceForm.Initialize()
            Assert.Equal(1, failures)
        Finally
            pressCancel.Dispose()
            CType(licenceForm, Form).Dispose()
        End Try
    End Sub
End Class
