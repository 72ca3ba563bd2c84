Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit
Imports Velvotro

' Databases made, registered and connected through the client's own forms (Friend, so reached late
' bound and by control name). Modal dialogs are answered by a timer, as a user would.
<Collection("VelvotroDatabase")>
Public Class DatabaseUiTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    Private Shared Function Ctl(ByVal parent As Control, ByVal name As String) As Object
        Return parent.Controls.Find(name, True)(0)
    End Function

    ''' <summary>A timer that hands each visible form of the given name to answer, while a modal dialog runs.</summary>
    Private Shared Function Answer(ByVal formName As String, ByVal answerForm As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If frm.Visible AndAlso frm.Name = formName Then answerForm(frm)
                                   ' An error shown on the way is closed, so the test ends on its asserts.
                                   If frm.Visible AndAlso frm.Name = "frmMessage" Then CType(Ctl(frm, "btnAbort"), Button).PerformClick()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Answers frmConnect with the fixture's administrator.</summary>
    Private Shared Sub LogOnAsAdmin(ByVal c As Form)
        Ctl(c, "txtUsername").Text = VelvotroDatabase.Admin
        Ctl(c, "txtPassword").Text = VelvotroDatabase.Password
        CType(Ctl(c, "btnOK"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub ui_NewOnMyComputerOffersNewDatabases()
        Dim frm As Object = Activator.CreateInstance(Client.GetType("ObvaFen.frmNew"), True)
        Try
            frm.SetItem(VelvotroDatabase.StartDesktop().MyComputer)
            Dim lv As ListView = Ctl(frm, "lv")
            Assert.Equal({"ET_DATABASESQL7", "ET_DATABASEJET4"}, lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Name).ToArray())
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ui_MySqlTabMakesANewDatabase()
        Dim name As String = f.Name & "_ui"
        Dim desktop As Desktop = VelvotroDatabase.StartDesktop()
        Dim frm As Form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmDatabaseSelect"), True), Form)
        Dim t As Timer = Answer("frmUserInfo", Sub(info)
                                                    Ctl(info, "txtPassword").Text = "pw"
                                                    Ctl(info, "txtRepeatPassword").Text = "pw"
                                                    CType(Ctl(info, "btnSave"), Button).PerformClick()
                                                End Sub)
        Dim made As Database = Nothing
        Try
            frm.Show()
            CType(Ctl(frm, "vsIndexTab1"), TabControl).SelectedIndex = 2
            Ctl(frm, "CtlTextBox1").Text = "127.0.0.1"
            CType(Ctl(frm, "RadioButton2"), RadioButton).Checked = True
            Ctl(frm, "CtlTextBox2").Text = "velvotro"
            Ctl(frm, "CtlTextBox3").Text = "velvotro"
            CType(Ctl(frm, "Button1"), Button).PerformClick()
            Ctl(frm, "TextBox2").Text = name
            CType(Ctl(frm, "btnCreate"), Button).PerformClick()
            made = desktop.MyComputer.Databases.Cast(Of Database)().FirstOrDefault(Function(d) d.DatabaseName = name)
            Assert.NotNull(made)
            Assert.True(made.Connected)
        Finally
            t.Dispose()
            frm.Dispose()
            If made IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree("Software\Velvotro\Databases\" & made.DatabaseGUID, False)
            VelvotroDatabase.Drop(name)
        End Try
    End Sub

    ''' <summary>Mismatched passwords in frmUserInfo are refused; the dialog stays on its MySQL tab.</summary>
    <Fact>
    Public Sub ui_MySqlTabRefusesMismatchedPasswords()
        Dim name As String = f.Name & "_pw"
        VelvotroDatabase.StartDesktop()
        Dim frm As Form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmDatabaseSelect"), True), Form)
        Dim t As Timer = Answer("frmUserInfo", Sub(info)
                                                    Ctl(info, "txtPassword").Text = "pw1"
                                                    Ctl(info, "txtRepeatPassword").Text = "pw2"
                                                    CType(Ctl(info, "btnSave"), Button).PerformClick()
                                                End Sub)
        Try
            frm.Show()
            CType(Ctl(frm, "vsIndexTab1"), TabControl).SelectedIndex = 2
            Ctl(frm, "CtlTextBox1").Text = "127.0.0.1"
            CType(Ctl(frm, "RadioButton2"), RadioButton).Checked = True
            Ctl(frm, "CtlTextBox2").Text = "velvotro"
            Ctl(frm, "CtlTextBox3").Text = "velvotro"
            CType(Ctl(frm, "Button1"), Button).PerformClick()
            Ctl(frm, "TextBox2").Text = name
            CType(Ctl(frm, "btnCreate"), Button).PerformClick()
            Assert.True(frm.Visible)
            Assert.Equal(2, CType(Ctl(frm, "vsIndexTab1"), TabControl).SelectedIndex)
            Assert.DoesNotContain(name, VelvotroDatabase.StartDesktop().MyComputer.Databases.Cast(Of Database)().Select(Function(d) d.DatabaseName))
        Finally
            t.Dispose()
            frm.Dispose()
            VelvotroDatabase.Drop(name)
        End Try
    End Sub

    ''' <summary>
    ''' CONNECT on the main form, on a desktop of its own: the menus follow the new state and the
    ''' projects show under the database's node.
    ''' </summary>
    <Fact>
    Public Sub ui_ConnectRefreshesMenusAndTree()
        Dim p As Project = f.NewProject(0, "ui projekt")
        Dim app As New ClientMain
        Dim main As Object = app.Form
        Dim t As Timer = Nothing
        Try
            Dim db As NodeLib.INode = Velvotro.Desktop.DefaultInstance.MyComputer.Databases(f.Database.DatabaseGUID)
            t = Answer("frmConnect", AddressOf LogOnAsAdmin)
            main.LocalAction(db, Velvotro.Enums.enmVelvotroFunctions.INTERNET_START_8)
            Assert.True(main._mnuDatabaseNew_0.Enabled)
            Dim tree As TreeView = Ctl(Ctl(main, "ctlFoldersControl"), "ctlTree_Renamed")
            Assert.True(tree.Nodes.Find(db.Key, True)(0).Nodes.ContainsKey(CType(p, NodeLib.INode).Key))
        Finally
            If t IsNot Nothing Then t.Dispose()
            app.Dispose()
        End Try
    End Sub

    ''' <summary>A wrong password on CONNECT leaves the log-on open, so the right one can be given.</summary>
    <Fact>
    Public Sub ui_ConnectRetriesAfterAWrongPassword()
        Dim app As New ClientMain
        Dim main As Object = app.Form
        Dim t As Timer = Nothing
        Dim alert As Timer = Nothing
        Dim logOns As Integer = 0
        Try
            Dim db As NodeLib.INode = Velvotro.Desktop.DefaultInstance.MyComputer.Databases(f.Database.DatabaseGUID)
            ' The first log-on has a wrong password; a timer of its own closes the alert while OK runs.
            t = Answer("frmConnect", Sub(c)
                                         logOns += 1
                                         If logOns > 1 Then LogOnAsAdmin(c) : Return
                                         Ctl(c, "txtUsername").Text = VelvotroDatabase.Admin
                                         Ctl(c, "txtPassword").Text = "forkert"
                                         CType(Ctl(c, "btnOK"), Button).PerformClick()
                                     End Sub)
            alert = Answer("frmMessage", Sub(m) CType(Ctl(m, "btnAbort"), Button).PerformClick())
            main.LocalAction(db, Velvotro.Enums.enmVelvotroFunctions.INTERNET_START_8)
            Assert.True(CType(db, Database).Connected)
        Finally
            If t IsNot Nothing Then t.Dispose()
            If alert IsNot Nothing Then alert.Dispose()
            app.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A database not yet connected offers in its popup to be taken off the list; disconnecting
    ''' on the main form (CONNECT on a connected database, the log-on that follows cancelled) keeps
    ''' the database the current item, turns its menus off and takes its projects off the tree.
    ''' </summary>
    <Fact>
    Public Sub ui_PopupUnregistersAndDisconnectRefreshesMenusAndTree()
        Dim p As Project = f.NewProject(0, "ui projekt")
        Dim app As New ClientMain
        Dim main As Object = app.Form
        Dim t As Timer = Nothing
        Dim logOns As Integer = 0
        Try
            Dim db As NodeLib.INode = Velvotro.Desktop.DefaultInstance.MyComputer.Databases(f.Database.DatabaseGUID)
            ' The first log-on is answered, the one that follows the disconnect is cancelled.
            t = Answer("frmConnect", Sub(c)
                                         logOns += 1
                                         If logOns > 1 Then CType(Ctl(c, "btnCancel"), Button).PerformClick() : Return
                                         LogOnAsAdmin(c)
                                     End Sub)
            ' The popup (frmNewPopup.ShowPopup) asks the node for each of its functions.
            For i As Integer = 0 To 60
                db.QueryFunctionality(i)
            Next
            Assert.Equal(NodeLib.Enums.enmButtonStatus.btnEnabled, db.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.LFID_DBUNREGISTER))
            main.LocalAction(db, Velvotro.Enums.enmVelvotroFunctions.INTERNET_START_8)
            main.LocalAction(db, Velvotro.Enums.enmVelvotroFunctions.OFFLINE_WORK_10)
            Assert.False(CType(db, Database).Connected)
            Assert.Same(db, main.tlbMain.CurrentItem)
            Assert.False(main._mnuDatabaseNew_0.Enabled)
            Dim tree As TreeView = Ctl(Ctl(main, "ctlFoldersControl"), "ctlTree_Renamed")
            Assert.Equal(0, tree.Nodes.Find(db.Key, True)(0).Nodes.Count)
        Finally
            If t IsNot Nothing Then t.Dispose()
            app.Dispose()
        End Try
    End Sub
End Class
