Imports System.Windows.Forms
Imports Xunit

' The client as My.Application starts it: the main form (frmMain), whose constructor runs MainStart
' and fills the desktop tree. The forms are the client's own (Friend), so they are reached through
' reflection.
Public Class ClientTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly

    Friend Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(AllControls(c))
        Next
        Return found
    End Function

    ''' <summary>The entity in its window, as ShowEntityForm shows it.</summary>
    Friend Shared Function OpenInItsWindow(ByVal entity As Velvotro.IEntity) As Form
        Dim form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmShowEntity"), True), Form)
        CallByName(form, "SetItem", CallType.Method, entity)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    <Fact>
    Public Sub MainFormShowsMyComputerInTheDesktopTree()
        Using app As New ClientMain
            Dim myComputerKey As String = CType(Velvotro.Desktop.DefaultInstance.MyComputer, NodeLib.INode).Key
            Assert.Contains(AllControls(app.Form).OfType(Of TreeView)(), Function(t) t.Nodes.Find(myComputerKey, True).Length = 1)
        End Using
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

''' <summary>
''' The main form as My.Application starts it (frmMain, whose constructor runs MainStart), on a
''' desktop and an event manager of its own, not the ones other tests' databases and handlers are
''' left in; disposing it disposes every open form and gives the shared ones back.
''' </summary>
Public Class ClientMain
    Implements IDisposable

    Public ReadOnly Form As Form
    Private ReadOnly mSavedDesktop As Velvotro.Desktop
    Private ReadOnly mSavedEvents As ZennoLio.EventManager

    Public Sub New()
        Velvotro.modVelvotro.Main()
        mSavedDesktop = Velvotro.Desktop.DefaultInstance
        mSavedEvents = ZennoLio.EventManager.DefaultInstance
        ZennoLio.EventManager.DefaultInstance = New ZennoLio.EventManager
        Velvotro.Desktop.DefaultInstance = Nothing
        Form = CType(Activator.CreateInstance(GetType(ObvaFen.LicenseReservedPersister).Assembly.GetType("ObvaFen.frmMain"), True), Form)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Form.Dispose()
        ZennoLio.EventManager.DefaultInstance = mSavedEvents
        Velvotro.Desktop.DefaultInstance = mSavedDesktop
    End Sub
End Class
