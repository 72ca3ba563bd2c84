' The client's full-text search during a session: the indexing as MainStart joins it (frmMain's
' constructor) finds what is saved and changed after the start.
Imports System.IO
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports Velvotro
Imports VelvotroIndexer
Imports Xunit

<Collection("SearchTests")>
Public Class SearchDuringSessionTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly

    ''' <summary>The names of the entities found, once the search finds what is expected or 30 s have passed.</summary>
    Private Shared Function Found(search As SearchManager, words As String, expected As String()) As String()
        Dim names As String() = Nothing
        For waited = 0 To 30000 Step 200
            names = search.Search(words).Cast(Of IEntity).Select(Function(e) e.EntityName).ToArray
            If names.SequenceEqual(expected) Then Exit For
            Thread.Sleep(200)
        Next
        Return names
    End Function

    ''' <summary>A new database of that name, logged on, holding the saved project Skolen.</summary>
    Private Shared Function NewProject(name As String, ByRef database As Database) As Project
        database = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", "ssadmin", "sspass", "sspass", name, "velvotro", "velvotro", "MYSQL")
        If Not database.Connected Then database.Connect("ssadmin", "sspass")
        Dim project As Project = database.CreateProject(ZennoLio.enmProjectType.ptProject)
        CType(project, IEntity).EntityName = "Skolen"
        Assert.True(CType(project, IEntity).Save())
        Return project
    End Function

    <Fact>
    Public Sub ChangedTextIsFoundByItsNewWordOnlyAndDeletedNotAtAll()
        Dim name As String = "ss_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim app As New ClientMain
        Dim main As Form = app.Form
        Dim database As Database = Nothing
        Try
            Dim search = CType(CallByName(main, "SearchManager", CallType.Get), SearchManager)
            Dim project As Project = NewProject(name, database)
            Dim roof As IEntity = project.CreateRootEntity("ET_BUILDINGPART")
            roof.Properties.Item("PROP_NAME").Value = "Tag"
            Dim chapter As IEntity = roof("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER").ChildEntity
            chapter.Properties.Item("PROP_CHAPTERTEXT").Value = "Taget dækkes med skifer."
            Assert.True(roof.Save())
            Assert.Equal({"Tag"}, Found(search, "skifer", {"Tag"}))

            chapter.Properties.Item("PROP_CHAPTERTEXT").Value = "Taget dækkes med tegl."
            Assert.True(roof.Save())
            Assert.Equal({"Tag"}, Found(search, "tegl", {"Tag"}))
            Assert.Empty(Found(search, "skifer", {}))

            roof.Delete()
            Assert.Empty(Found(search, "tegl", {}))
        Finally
            app.Dispose()
            VelvotroDatabase.Drop(name, database)
        End Try
    End Sub

    ''' <summary>
    ''' An entity open in its window keeps its unsaved edits while the main window searches
    ''' (frmMain's Søg).
    ''' </summary>
    <Fact>
    Public Sub RenameInAnOpenWindowSurvivesTheMainWindowsSearch()
        Dim name As String = "ss_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim app As New ClientMain
        Dim database As Database = Nothing
        Dim window As Object = Nothing
        Try
            Dim search = CType(CallByName(app.Form, "SearchManager", CallType.Get), SearchManager)
            Dim project As Project = NewProject(name, database)
            Dim room As IEntity = project.CreateRootEntity("ET_ROOM")
            room.EntityName = "Kælderrum"
            Assert.True(room.Save())
            ' The index holds the room before the project's list is read.
            Assert.Equal({"Kælderrum"}, Found(search, "Kælderrum", {"Kælderrum"}))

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
            VelvotroDatabase.Drop(name, database)
        End Try
    End Sub
End Class
