Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Velvotro
Imports VelvotroIndexer
Imports Xunit

''' <summary>
''' An entity open in its window keeps its unsaved edits while the main window searches, as the
''' client joins the search (frmMain's Søg, MainStart's search manager).
''' </summary>
<Collection("SearchTests")>
Public Class UnsavedEditSearchTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly

    <Fact>
    Public Sub ue_RenameInAnOpenWindowSurvivesTheMainWindowsSearch()
        Dim name As String = "ue_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim app As New ClientMain
        Dim database As Database = Nothing
        Dim window As Object = Nothing
        Try
            Dim search = CType(CallByName(app.Form, "SearchManager", CallType.Get), SearchManager)
            database = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", "ueadmin", "uepass", "uepass", name, "velvotro", "velvotro", "MYSQL")
            If Not database.Connected Then database.Connect("ueadmin", "uepass")
            Dim project As Project = database.CreateProject(ZennoLio.enmProjectType.ptProject)
            CType(project, IEntity).EntityName = "Skolen"
            Assert.True(CType(project, IEntity).Save())
            Dim room As IEntity = project.CreateRootEntity("ET_ROOM")
            room.EntityName = "Kælderrum"
            Assert.True(room.Save())
            ' The index holds the room before the project's list is read.
            Dim hits As Integer
            For waited = 0 To 30000 Step 200
                hits = search.Search("Kælderrum").Count
                If hits = 1 Then Exit For
                Thread.Sleep(200)
            Next
            Assert.Equal(1, hits)

            ' Listed as the project panel lists it, opened in its window by a double-click, renamed there.
            Dim listed As IEntity = VelvotroDatabase.Find(project, "Kælderrum").Item(1)
            Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {listed, CType(listed, NodeLib.INode).DefaultAction})
            Dim forms As IEnumerable = Client.GetType("ObvaFen.frmShowEntity").GetField("EntityForms").GetValue(Nothing)
            window = forms.Cast(Of Object)().First(Function(x) x.CurrentItem Is listed)
            CType(window, Form).Controls.Find("ctlEntityName", True)(0).Text = "Fyrrum"

            ' Søg's click (PerformClick clicks only a button on a shown form).
            app.Form.Controls.Find("SearchField", False)(0).Text = "Kælderrum"
            GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app.Form.Controls.Find("Button1", False)(0), New Object() {EventArgs.Empty})
            Assert.Equal("Fyrrum", listed.EntityName)
            Assert.True(listed.IsDirty)
        Finally
            If window IsNot Nothing Then window.FormHide()
            app.Dispose()
            VelvotroDatabase.Drop(name)
            If database IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree("Software\Velvotro\Databases\" & database.DatabaseGUID, False)
        End Try
    End Sub
End Class

''' <summary>A status mark from the list's popup, as the main window hands it to GlobalAction.</summary>
<Collection("VelvotroDatabase")>
Public Class UnsavedEditStatusTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>Markér som færdigbehandlet is stored at once.</summary>
    <Fact>
    Public Sub ue_StatusMarkFromTheListPopupIsStored()
        Dim p As Project = f.NewProject(0, "ue status")
        Dim e As IEntity = p.CreateRootEntity("ET_ROOM")
        e.EntityName = "ue rum"
        Assert.True(e.Save())
        Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {e, CInt(Velvotro.Enums.enmVelvotroFunctions.LFID_STATUS)})
        f.Reconnect()
        Assert.Equal("STATUS_OK", VelvotroDatabase.Find(f.FindProject("ue status"), "ue rum").Item(1).StatusType.Key)
    End Sub
End Class
