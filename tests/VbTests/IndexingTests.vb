' Tests of 013_Indexing: entity saves queued, committed to the database's BufferTable and built
' into a search index, the way the indexer part (009 DatabaseManager) joins them.
Imports System.Data.Common
Imports System.IO
Imports System.Linq
Imports System.Threading
Imports Indexing
Imports MySqlConnector
Imports Xunit
Imports ZennoLio

Public Class IndexingTests
    ''' <summary>
    ''' A server login with no database named; Connect appends the test database for each connection
    ''' it hands out.
    ''' </summary>
    Private Const Server As String = "Server=127.0.0.1;User ID=velvotro;Password=velvotro"
    Private Const TestDatabase As String = "ix_test_indexing"
    ''' <summary>
    ''' The only guid the connection provider accepts; every event, builder and registration in
    ''' these tests uses it.
    ''' </summary>
    Private Const DatabaseGuid As String = "{5A0C3E1B-7D24-4F69-8B1E-2C9D0A4F6E37}"

    ''' <summary>
    ''' Log callback given to each component; it discards every message and returns Nothing.
    ''' </summary>
    Private Shared Function Log(text As String) As Object
        Return Nothing
    End Function

    ''' <summary>The connection provider: only the test database's guid has a database here.</summary>
    Private Shared Function Connect(databaseGuid As String) As DbConnection
        ' Any other guid throws at once, so a component asking for a database not set up here
        ' fails visibly.
        If databaseGuid <> IndexingTests.DatabaseGuid Then Throw New ArgumentException("Unknown database " & databaseGuid)
        Return New MySqlConnection(Server & ";Database=" & TestDatabase)
    End Function

    Private Shared Sub Run(connection As DbConnection, sql As String)
        Using command = connection.CreateCommand
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A new test database holding BufferTable as the base schema creates it for MySQL.</summary>
    Private Shared Sub CreateDatabase()
        Dim root = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up from the output folder until it finds a directory that holds 015_Velvotro; past
        ' the drive root Parent is Nothing, and the loop then throws.
        Do Until Directory.Exists(Path.Combine(root.FullName, "015_Velvotro"))
            root = root.Parent
        Loop
        Dim schema = File.ReadAllText(Path.Combine(root.FullName, "015_Velvotro", "src", "Resources", "createSQL7.sql"))
        Using connection As New MySqlConnection(Server)
            connection.Open()
            Run(connection, "DROP DATABASE IF EXISTS " & TestDatabase)
            Run(connection, "CREATE DATABASE " & TestDatabase)
            Run(connection, "USE " & TestDatabase)
            ' Splitting the script on semicolons yields single statements; only the BufferTable
            ' one runs, with SQL Server's ntext replaced by MySQL's longtext.
            Run(connection, schema.Split(";"c).First(Function(s) s.Contains("CREATE TABLE BufferTable")).Replace("ntext", "longtext"))
        End Using
    End Sub

    Private Shared Function BufferRows() As Long
        Using connection = Connect(DatabaseGuid)
            connection.Open()
            Using command = connection.CreateCommand
                ' A deleted document keeps a row, marked DELETE, for the live index to read.
                command.CommandText = "SELECT COUNT(*) FROM BufferTable WHERE state <> 'DELETE'"
                Return CLng(command.ExecuteScalar)
            End Using
        End Using
    End Function

    Private Shared Sub WaitForBufferRows(count As Long)
        Dim waited = 0
        ' Polls every 200 ms for up to 30 seconds, because the rows reach BufferTable after Save
        ' returns; on timeout the assertion reports the count actually found.
        Do While BufferRows() <> count AndAlso waited < 30000
            Thread.Sleep(200)
            waited += 200
        Loop
        Assert.Equal(count, BufferRows())
    End Sub

    Private Shared Function DocData(entityGuid As String) As IndexDocData
        ' Only the entity guid changes between documents; it is the field Found reads back from
        ' search hits.
        Return New IndexDocData("project", "root", "Room", "status", "name", "description", "creator", "created", "changer", "changed", "stamp", "Text", entityGuid, "Description", "projectname")
    End Function

    Private Shared Function Found(indexer As Indexing.Indexer, words As String) As String()
        Return indexer.Search(words).Select(Function(d) d.EntityGUID).ToArray
    End Function

    Private Shared Sub Save(manager As IndexManagerImpl, change As Action)
        ' The change is made between a start-save and an end-save event for the test database, as
        ' an entity save brackets its writes.
        manager.StartEntitySave(New EntityStartSaveEvent(DatabaseGuid, Nothing, Nothing))
        change()
        manager.EndEntitySave(New EntityEndSaveEvent(DatabaseGuid))
    End Sub

    <Fact>
    Public Sub SavedTextIsFoundByItsStemUntilDeleted()
        CreateDatabase()
        Dim basePath = Path.Combine(Path.GetTempPath(), TestDatabase)
        ' A new database's empty buffer table still gives an index, with nothing in it.
        Dim emptyIndexer = New IndexBuilder(AddressOf Connect, DatabaseGuid, basePath, AddressOf Log).BuildIndexer
        Assert.Empty(Found(emptyIndexer, "huset"))
        emptyIndexer.Dispose()
        Dim manager As New IndexManagerImpl(Nothing, Function(p, g) New IndexTable(g, AddressOf Log), basePath, AddressOf Connect,
                                            Function(p, d) False, New TextExtractor, Function(d) True, AddressOf Log)
        ' Registering the guid must give a non-Nothing result before saves for this database are
        ' handed to the manager.
        Assert.NotNull(manager.RegisterDatabaseByGuid(DatabaseGuid))
        ' The shared committer is set up with the same connection provider and log before the
        ' first save reaches it.
        IndexFileStorageCommitter.Instance.Setup(AddressOf Connect, AddressOf Log)

        ' One RTF text and one plain text; the searches below find them by inflected forms,
        ' "husene" for "Huset" and "bil" for "Bilerne".
        Save(manager, Sub() manager.AddToIndex(New EntityCreatedEvent(DocData("house"), DatabaseGuid, "{\rtf1\ansi Huset ved s\'f8en er r\'f8dt.\par}")))
        Save(manager, Sub() manager.AddToIndex(New EntityCreatedEvent(DocData("car"), DatabaseGuid, "Bilerne kører hurtigt.")))
        WaitForBufferRows(2)
        Dim indexer = New IndexBuilder(AddressOf Connect, DatabaseGuid, basePath, AddressOf Log).BuildIndexer
        Try
            Assert.Equal({"house"}, Found(indexer, "husene"))
            Assert.Equal({"car"}, Found(indexer, "bil"))
            Assert.Empty(Found(indexer, "toget"))
        Finally
            indexer.Dispose()
        End Try

        Save(manager, Sub() manager.DeleteFromIndex(New EntityDeletedEvent(DocData("house"), DatabaseGuid)))
        ' After the delete, the house's row is marked DELETE and the query skips it, so the wait
        ' is for one row, the car's.
        WaitForBufferRows(1)
        ' A new indexer is built from the current buffer table, because the earlier one was
        ' disposed.
        indexer = New IndexBuilder(AddressOf Connect, DatabaseGuid, basePath, AddressOf Log).BuildIndexer
        Try
            Assert.Empty(Found(indexer, "husene"))
            Assert.Equal({"car"}, Found(indexer, "bil"))
        Finally
            indexer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub IndexExistsCountsTheBufferRows()
        CreateDatabase()
        Dim preparer = New PrepareDatabaseFactory(AddressOf Connect, AddressOf Log).GetPreparer(DatabaseGuid)
        Using connection = IndexBuilder.ForLinq(Connect(DatabaseGuid)), db As New System.Data.Linq.DataContext(connection)
            ' An empty BufferTable counts as no index; the single inserted row makes IndexExists
            ' true.
            Assert.False(CBool(preparer.IndexExists(db)))
            Run(connection, "INSERT INTO BufferTable (docdata, doccontent, state) VALUES ('doc', 'text', 'NEW')")
            Assert.True(CBool(preparer.IndexExists(db)))
        End Using
    End Sub

    ''' <summary>The search machine, indexing the entity texts, lists the terms of the one document asked for.</summary>
    <Fact>
    Public Sub SearchMachineListsTheTermsOfOneDocument()
        CreateDatabase()
        Using connection = IndexBuilder.ForLinq(Connect(DatabaseGuid)), db As New System.Data.Linq.DataContext(connection), machine As New XapianDemo.SearchMachine
            Run(connection, "CREATE TABLE EntityProperties (EntityGUID varchar(50), PropertyTagCode varchar(50), ValueTextBlob longtext)")
            ' Backslashes are doubled because MySQL treats a backslash in a string literal as an
            ' escape, so the stored text begins with {\rtf1.
            Run(connection, "INSERT INTO EntityProperties VALUES ('house', 'PROP_TEXT', '{\\rtf1 Huset har et tag\\par}'), ('car', 'PROP_TEXT', '{\\rtf1 Bilen holder\\par}')")
            machine.IndexFile(Nothing, Nothing, db)
            ' The argument 2 picks the second indexed document; with the rows inserted in this
            ' order, the car's terms are expected and the house's are not.
            Dim terms = machine.GetIndexedTerms(2)
            Assert.Contains("bilen", terms)
            Assert.DoesNotContain("huset", terms)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateReplacesTheDocumentAndDeleteRemovesIt()
        ' A new, randomly named index folder, so no document from an earlier run can be found.
        Dim indexer As New XapianIndexer(Path.Combine(Path.GetTempPath(), "ix_test_xapian_" & Guid.NewGuid.ToString("N")), 0, AddressOf Log)
        Try
            indexer.AddToIndex(DocData("house"), "Huset har et stråtag", 1)
            indexer.AddToIndex(DocData("car"), "Bilen kører", 2)
            ' The update replaces the house's text: its dropped word is no longer found, while its
            ' kept and new words are.
            indexer.UpdateIndex(DocData("house"), "Huset har et tegltag", 3)
            Assert.Empty(Found(indexer, "stråtag"))
            Assert.Equal({"house"}, Found(indexer, "huset"))
            Assert.Equal({"house"}, Found(indexer, "tegltag"))

            indexer.DeleteFromIndex(DocData("house"), 4)
            Assert.Empty(Found(indexer, "huset"))
            Assert.Equal({"car"}, Found(indexer, "bilen"))
            ' The index version follows the number passed with the latest change, here the
            ' delete's 4.
            Assert.Equal(4, indexer.IndexVersion)
        Finally
            indexer.Dispose()
        End Try
    End Sub
End Class
