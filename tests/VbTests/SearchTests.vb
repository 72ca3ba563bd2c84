' Tests of 009_VelvotroIndexer: entity saves reach the database's index table, the indexing at the
' program's start builds the search index, and SearchManager finds the entities by their texts.
Imports System.Data.Common
Imports System.IO
Imports System.Linq
Imports System.Threading
Imports Indexing
Imports Velvotro
Imports VelvotroIndexer
Imports Xunit
Imports ZennoLio

' The saves of other tests must not run while this one subscribes to the shared event manager.
<CollectionDefinition("SearchTests", DisableParallelization:=True)>
Public Class SearchTestsCollection
End Class

<Collection("SearchTests")>
Public Class SearchTests
    Implements IDisposable

    Private ReadOnly mName As String = "sr_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Private ReadOnly mIndexPath As String = Path.Combine(Path.GetTempPath(), mName)
    Private mDatabase As Database

    Private Shared Function Log(text As String) As Object
        Return Nothing
    End Function

    ''' <summary>As the client's DatabaseFactory: one index table a database.</summary>
    Private Shared Function DatabaseFactory(path As String, databaseGuid As String) As IndexTable
        Return New IndexTable(databaseGuid, AddressOf Log)
    End Function

    Private Shared ReadOnly Connections As New KernelData.DBConnectionProvider(False)

    ''' <summary>
    ''' The indexing as the program's start joins it: a DatabaseManager on the event manager that the
    ''' saves raise on, and the database registered with it.
    ''' </summary>
    Private Function StartIndexing(searchManager As SearchManager) As DatabaseManager
        Dim events As EventManager = EventManager.DefaultInstance
        Dim manager As New DatabaseManager(events, AddressOf DatabaseFactory, mIndexPath, AddressOf Connections.GetConnection, searchManager, Function(d) True, AddressOf Log)
        events.Subscribe(Of EntityStartSaveEvent)(AddressOf manager.StartEntitySave)
        events.Subscribe(Of EntityEndSaveEvent)(AddressOf manager.EndEntitySave)
        events.Subscribe(Of EntityCreatedEvent)(AddressOf manager.AddToIndex)
        events.Subscribe(Of EntityUpdatedEvent)(AddressOf manager.UpdateIndex)
        events.Subscribe(Of EntityDeletedEvent)(AddressOf manager.DeleteFromIndex)
        manager.RegisterDatabase(New DatabaseRegistered(mDatabase))
        If Not mDatabase.Connected Then mDatabase.Connect("sradmin", "srpass")
        Return manager
    End Function

    ''' <summary>Where the saves queue the database's index changes for the committer.</summary>
    Private Function QueueFolder() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "velvotro", "indexingQueue", mDatabase.DatabaseGUID)
    End Function

    Private Function SaveBuildingPart(project As Project, name As String, text As String) As IEntity
        Dim bp As IEntity = project.CreateRootEntity("ET_BUILDINGPART")
        bp.Properties.Item("PROP_NAME").Value = name
        Dim workDescr As IEntity = bp("RL_WORKDESCR").Item(1).ChildEntity
        workDescr.CreateChild("RL_CHAPTER").ChildEntity.Properties.Item("PROP_CHAPTERTEXT").Value = text
        Assert.True(bp.Save())
        Return bp
    End Function

    Private Shared Function Found(searchManager As SearchManager, words As String) As String()
        Return searchManager.Search(words).Cast(Of IEntity).Select(Function(e) e.EntityName).OrderBy(Function(n) n).ToArray
    End Function

    <Fact>
    Public Sub SavedPartsAreFoundByTheirTextsUntilDeleted()
        mDatabase = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", "sradmin", "srpass", "srpass", mName, "velvotro", "velvotro", "MYSQL")
        StartIndexing(New SearchManager)

        Dim project As Project = mDatabase.CreateProject(enmProjectType.ptProject)
        CType(project, IEntity).EntityName = "Skolen"
        Assert.True(CType(project, IEntity).Save())
        Dim wall = SaveBuildingPart(project, "Ydervæg", "Huset har mure af gule sten.")
        SaveBuildingPart(project, "Tag", "Taget dækkes med skifer og sten.")
        ' The saves queue their texts as files, which the committer moves into the index table.
        Dim queue = QueueFolder()
        Dim waited = 0
        Do While Directory.GetFiles(queue).Length > 0 AndAlso waited < 30000
            Thread.Sleep(200)
            waited += 200
        Loop
        Assert.Empty(Directory.GetFiles(queue))

        ' The next start builds the search index from what the saves left.
        Dim search As New SearchManager
        StartIndexing(search)
        waited = 0
        Do While Found(search, "skifer").Length = 0 AndAlso waited < 30000
            Thread.Sleep(200)
            waited += 200
        Loop
        Assert.Equal({"Tag"}, Found(search, "skifer"))
        Assert.Equal({"Ydervæg"}, Found(search, "husene"))
        Assert.Equal({"Tag", "Ydervæg"}, Found(search, "sten"))
        Assert.Empty(Found(search, "vinduer"))

        wall.Delete()
        Assert.Equal({"Tag"}, Found(search, "sten"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        VelvotroDatabase.Drop(mName, mDatabase)
        If mDatabase IsNot Nothing Then
            If Directory.Exists(QueueFolder()) Then Directory.Delete(QueueFolder(), True)
        End If
        If Directory.Exists(mIndexPath) Then Directory.Delete(mIndexPath, True)
    End Sub
End Class
