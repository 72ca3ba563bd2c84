' The buffer table's rule: a document's row is found by the document's key, not by its whole doc
' data, which holds the root's changed date and so differs on every save; dates keep their "/".
Imports System.IO
Imports Indexing
Imports Xunit
Imports ZennoLio

Partial Public Class IndexingTests
    <Fact>
    Public Sub DeleteWithNewerDocDataRemovesTheDocumentOfItsKey()
        CreateDatabase()
        Dim basePath = Path.Combine(Path.GetTempPath(), TestDatabase)
        Dim manager As New IndexManagerImpl(Nothing, Function(p, g) New IndexTable(g, AddressOf Log), basePath, AddressOf Connect,
                                            Function(p, d) False, New TextExtractor, Function(d) True, AddressOf Log)
        Assert.NotNull(manager.RegisterDatabaseByGuid(DatabaseGuid))
        IndexFileStorageCommitter.Instance.Setup(AddressOf Connect, AddressOf Log)
        Dim saved = DocData("house")
        saved.RootChangedDate = "15/12/2026 10:30:00"
        Dim car = DocData("car")
        car.RootChangedDate = "15/12/2026 10:31:00"
        Save(manager, Sub() manager.AddToIndex(New EntityCreatedEvent(saved, DatabaseGuid, "Huset har et stråtag")))
        Save(manager, Sub() manager.AddToIndex(New EntityCreatedEvent(car, DatabaseGuid, "Bilen kører")))
        WaitForBufferRows(2)

        Dim deleted = DocData("house")
        deleted.RootChangedDate = "16/12/2026 09:15:00"
        Save(manager, Sub() manager.DeleteFromIndex(New EntityDeletedEvent(deleted, DatabaseGuid)))
        WaitForBufferRows(1)
        Dim indexer = New IndexBuilder(AddressOf Connect, DatabaseGuid, basePath, AddressOf Log).BuildIndexer
        Try
            Assert.Empty(Found(indexer, "huset"))
            Assert.Equal("15/12/2026 10:31:00", indexer.Search("bilen").Single.RootChangedDate)
        Finally
            indexer.Dispose()
        End Try
    End Sub
End Class
