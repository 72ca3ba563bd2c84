Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit
Imports Velvotro

''' <summary>
''' Users copied from one database into another through the client's import dialog (Database >
''' Sikkerhed > Importer), and Deleksport in a project's popup. Each database is made through My
''' Computer on the local MariaDB, dropped and unregistered afterwards.
''' </summary>
Public Class UserImportTests
    Implements IDisposable

    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly mNames As String() = {"ui_src_" & Guid.NewGuid().ToString("N").Substring(0, 12), "ui_dst_" & Guid.NewGuid().ToString("N").Substring(0, 12)}
    Private ReadOnly mDatabases As New List(Of Database)

    Private Function NewDatabase(ByVal name As String, ByVal admin As String) As Database
        Dim db As Database = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", admin, "pw", "pw", name, "velvotro", "velvotro", "MYSQL")
        mDatabases.Add(db)
        db.Disconnect()
        db.Connect(admin, "pw")
        Return db
    End Function

    ''' <summary>
    ''' Hent brugere, then Kopier as Bruger: the user is stored in the target database with that
    ''' level and logs on there with the password it had.
    ''' </summary>
    <Fact>
    Public Sub CopiedUserLogsOnToTheTargetWithTheChosenLevel()
        Dim source As Database = NewDatabase(mNames(0), "srcadmin")
        Dim target As Database = NewDatabase(mNames(1), "dstadmin")
        Dim user As User = source.GetUser("")
        user.UserLogon = "kopieret"
        user.Fullname = "Kopieret Bruger"
        user.Save("kpw")

        Dim frm As Object = Activator.CreateInstance(Client.GetType("ObvaFen.frmUserImport"), True)
        ' An error shown on the way is closed, so the test ends on its asserts.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each m As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If m.Visible AndAlso m.Name = "frmMessage" Then CType(m.Controls.Find("btnAbort", True)(0), Button).PerformClick()
                               Next
                           End Sub
        Try
            t.Start()
            frm.SetDestination(target)
            CType(frm, Form).Show()
            frm.cmbDatabases.SelectedItem = source
            frm.btnImport.PerformClick()
            For Each item As ListViewItem In frm.lstBrugere.Items
                item.Checked = (item.Text = "kopieret")
            Next
            frm.cmbLevels.SelectedIndex = 1
            frm.btnCopy.PerformClick()
        Finally
            t.Dispose()
            CType(frm, Form).Dispose()
        End Try

        target.Disconnect()
        Assert.True(target.Connect("kopieret", "kpw"))
        Assert.Equal(1, target.UserSecurityLevel)
        Assert.Equal("Kopieret Bruger", target.UserFullname)
    End Sub

    ''' <summary>Checking a row enables Kopier; unchecking the last checked row disables it again.</summary>
    <Fact>
    Public Sub CopyFollowsTheCheckedRows()
        VelvotroDatabase.StartDesktop()
        Dim frm As Object = Activator.CreateInstance(Client.GetType("ObvaFen.frmUserImport"), True)
        Try
            CType(frm, Form).Show()
            frm.lstBrugere.CheckBoxes = True
            Dim item As ListViewItem = frm.lstBrugere.Items.Add("bruger")
            item.Checked = True
            Assert.True(frm.btnCopy.Enabled)
            item.Checked = False
            Assert.False(frm.btnCopy.Enabled)
        Finally
            CType(frm, Form).Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' frmNewPopup.ShowPopup shows Deleksport where the item answers it enabled. A project is not
    ''' printed (GUI.CanPrint, the toolbar's Eksport), so its popup does not offer it; a building
    ''' part's does.
    ''' </summary>
    <Fact>
    Public Sub ProjectPopupOffersNoDeleksport()
        Dim p As Project = NewDatabase(mNames(0), "admin").CreateProject(0)
        CType(p, IEntity).EntityName = "Deleksport"
        Assert.True(CType(p, IEntity).Save())
        Dim bp As IEntity = p.CreateRootEntity("ET_BUILDINGPART")
        bp.EntityName = "Ydervæg"
        Assert.True(bp.Save())
        Dim preview As Integer = Velvotro.Enums.enmVelvotroFunctions.PRINT_PREVIEW_GUI_49
        Assert.Equal(0, CType(p, NodeLib.INode).QueryFunctionality(preview) And NodeLib.Enums.enmButtonStatus.Enabled)
        Assert.NotEqual(0, CType(bp, NodeLib.INode).QueryFunctionality(preview) And NodeLib.Enums.enmButtonStatus.Enabled)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each db As Database In mDatabases
            Registry.CurrentUser.DeleteSubKeyTree("Software\Velvotro\Databases\" & db.DatabaseGUID, False)
        Next
        For Each name As String In mNames
            VelvotroDatabase.Drop(name)
        Next
    End Sub
End Class
