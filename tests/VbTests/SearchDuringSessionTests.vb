' The client's full-text search during a session: the indexing as MainStart joins it (frmMain's
' constructor) finds what is saved and changed after the start.
Imports System.IO
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Velvotro
Imports VelvotroIndexer
Imports Xunit

<Collection("SearchTests")>
Public Class SearchDuringSessionTests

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

    <Fact>
    Public Sub ChangedTextIsFoundByItsNewWordOnlyAndDeletedNotAtAll()
        Dim name As String = "ss_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim app As New ClientMain
        Dim main As Form = app.Form
        Dim database As Database = Nothing
        Try
            Dim search = CType(CallByName(main, "SearchManager", CallType.Get), SearchManager)
            database = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", "ssadmin", "sspass", "sspass", name, "velvotro", "velvotro", "MYSQL")
            If Not database.Connected Then database.Connect("ssadmin", "sspass")
            Dim project As Project = database.CreateProject(ZennoLio.enmProjectType.ptProject)
            CType(project, IEntity).EntityName = "Skolen"
            Assert.True(CType(project, IEntity).Save())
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
            VelvotroDatabase.Drop(name)
            If database IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree("Software\Velvotro\Databases\" & database.DatabaseGUID, False)
        End Try
    End Sub
End Class
