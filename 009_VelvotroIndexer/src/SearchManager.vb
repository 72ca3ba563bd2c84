Imports Velvotro

''' <summary>
''' The full-text search over the databases' indexes. DatabaseManager hands it the indexer it builds
''' for each registered database; Search looks the words up in every index and lists the root
''' entities that hold them, read through the MAIN query of their connected projects, so an entity
''' deleted since it was indexed is not listed.
''' </summary>
Public Class SearchManager
    Private mIndexers As New Dictionary(Of String, Indexing.Indexer)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' A database's new indexer takes the place of its earlier one, which is disposed.
    ''' </summary>
    Public Sub AddIndexer(ByVal databaseGuid As String, ByVal indexer As Indexing.Indexer)
        SyncLock mIndexers
            If mIndexers.ContainsKey(databaseGuid) Then mIndexers(databaseGuid).Dispose()
            mIndexers(databaseGuid) = indexer
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs update on the database's indexer, if it has one, while no search reads it.
    ''' </summary>
    Public Sub UpdateIndexer(ByVal databaseGuid As String, ByVal update As Action(Of Indexing.Indexer))
        SyncLock mIndexers
            If mIndexers.ContainsKey(databaseGuid) Then update(mIndexers(databaseGuid))
        End SyncLock
    End Sub

    Public Sub RemoveIndexer(ByVal databaseGuid As String)
        SyncLock mIndexers
            If mIndexers.ContainsKey(databaseGuid) Then
                mIndexers(databaseGuid).Dispose()
                mIndexers.Remove(databaseGuid)
            End If
        End SyncLock
    End Sub

    Public Function Search(ByVal searchTerm As String) As Entities
        ' The guids of the root entities hit, by database and project.
        Dim hits As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        SyncLock mIndexers
            For Each indexer In mIndexers
                For Each hit As IndexDocData In indexer.Value.Search(searchTerm)
                    Dim key As String = indexer.Key & "/" & hit.ProjectGUID
                    If Not hits.ContainsKey(key) Then hits.Add(key, New List(Of String))
                    hits(key).Add(hit.RootEntityGUID)
                Next
            Next
        End SyncLock

        Dim result As New Entities(Desktop.DefaultInstance, EventManager.DefaultInstance)
        For Each refProject As Project In Desktop.DefaultInstance.ConnectedProjects
            Dim key As String = refProject.DataBase.DatabaseGUID & "/" & refProject.ProjectGUID
            If hits.ContainsKey(key) Then
                ' The query lists the project's entities of every type a page at a time; its own
                ' state is put back afterwards.
                Dim refQuery As Query = refProject.QueryObject("MAIN")
                refQuery.PushState()
                Try
                    refQuery.Initialize(False, True, Nothing, False)
                    refQuery.EntityType = Nothing
                    refQuery.Search()
                    Do
                        For Each refEntity As IEntity In refQuery.ResultEntities
                            If hits(key).Contains(refEntity.EntityGUID) AndAlso Not result.Contains(refEntity.Key) Then result.Add(refEntity)
                        Next
                        If refQuery.CurrentPage >= refQuery.PageCount Then Exit Do
                        refQuery.NextPage()
                    Loop
                Finally
                    refQuery.PopState()
                End Try
            End If
        Next
        Return result
    End Function
End Class
