''' <summary>
''' Routes entity save, create, update and delete events to a per-database IndexTable, and answers
''' searches from a separate per-database Indexer map. Databases enter the IndexTable map through
''' RegisterDatabaseByGuid after an availability check, and leave both maps through
''' UnRegisterDatabaseByGuid. An alarm built in the constructor calls UpdateIndexes. UpdateIndexes
''' rebuilds an Indexer for every guid already in the Indexer map, swaps the whole map in one
''' assignment, and then disposes the old indexers. Search reads whichever map is current when it
''' starts and filters each hit through the project-exclusion callback.
''' </summary>
Public Class IndexManagerImpl
    Implements IndexManager

#Region "local variables"
    ''' <summary>
    ''' keeps track of index and database
    ''' </summary>
    ''' <remarks></remarks>
    Dim indexMap As New Dictionary(Of String, Indexer)
    ''' <summary>
    ''' Per-database IndexTable that receives entity events, keyed by the same database guid as
    ''' indexMap but filled independently of it, so a guid can be in one map and not the other.
    ''' </summary>
    Dim mIndexTableMap As New Dictionary(Of String, IndexTable)
    Protected mEventManager As EventManager
    ''' <summary>
    ''' Called as (mIndexBasePath, databaseGuid) to create the IndexTable for a newly registered
    ''' database.
    ''' </summary>
    Protected mIndexTableFactory As Func(Of String, String, IndexTable)
    Protected mIndexBasePath As String
    Protected mConnectionProvider As Func(Of String, System.Data.Common.DbConnection)
    ''' <summary>
    ''' Called with (project guid of a hit, database guid); True drops that hit from search results.
    ''' </summary>
    Dim mExcludeProject As Func(Of String, String, Boolean)
    Dim mTextExtractor As TextExtractor
    ''' <summary>
    ''' Gate for create, update and delete events; False leaves the IndexTable untouched for that
    ''' event.
    ''' </summary>
    Dim mShouldValueBeIndexed As Func(Of IndexDocData, Boolean)
    Dim mAlarm As Utility.Alarm
    Protected mWriteLog As Func(Of String, Object)

#End Region

    Sub New(ByVal eventManager As EventManager, _
            ByVal IndexTableFactory As Func(Of String, String, IndexTable), _
            ByVal indexBasePath As String, _
            ByVal connectionProvider As Func(Of String, System.Data.Common.DbConnection), _
            ByVal excludeProject As Func(Of String, String, Boolean), _
            ByVal textExtractor As TextExtractor, _
            ByVal shouldValueBeIndexed As Func(Of IndexDocData, Boolean), _
            ByVal writeLog As Func(Of String, Object))
        mEventManager = eventManager
        mIndexTableFactory = IndexTableFactory
        mIndexBasePath = indexBasePath
        mConnectionProvider = connectionProvider
        mExcludeProject = excludeProject
        mTextExtractor = textExtractor
        mShouldValueBeIndexed = shouldValueBeIndexed
        mWriteLog = writeLog

        ' The alarm is the only caller of UpdateIndexes, so rebuilds run from the alarm rather
        ' than from the event methods.
        mAlarm = New Utility.Alarm(1, AddressOf UpdateIndexes)
    End Sub

#Region "index generation"
    ''' <summary>
    ''' creating a new index and exchange every iteration
    ''' </summary>
    ''' <remarks></remarks>
    Private Function UpdateIndexes()
        mWriteLog("creating new indexes invoked by alarm")
        ' Built indexers go into a fresh map so that searches keep using the old one until the
        ' swap below.
        Dim newIndexMap As New Dictionary(Of String, Indexer)
        Dim OldIndexMap As New Dictionary(Of String, Indexer)
        Try
            For Each databaseGuid In indexMap.Keys
                Dim builder As New IndexBuilder(mConnectionProvider, databaseGuid, mIndexBasePath, mWriteLog)
                newIndexMap(databaseGuid) = builder.BuildIndexer
            Next
            OldIndexMap = indexMap
            ' A single reference assignment replaces the map, so the old indexers are no longer
            ' reachable through indexMap and can be disposed.
            indexMap = newIndexMap
            ' dispose the unused indexes
            For Each databaseGuid In OldIndexMap.Keys
                OldIndexMap(databaseGuid).Dispose()
            Next
        Catch ex As Exception
            mWriteLog(ex.ToString)
            ' If the failure happened before the swap, the partly filled new map is discarded and
            ' its indexers disposed, leaving the previous map in use. After the swap, the new
            ' indexers are live and are kept.
            If indexMap IsNot newIndexMap Then
                For Each builtIndexer In newIndexMap.Values
                    builtIndexer.Dispose()
                Next
            End If
        End Try
    End Function
#End Region


#Region "get the book for the database"
    Private Function GetIndexPath(ByVal databaseGuid As String) As String
        mWriteLog("IndexManagerImpl:GetIndexPath()")

        ' With base path C:\idx and guid abc the result is C:\idx\Xapian\abc.
        Return mIndexBasePath + "\Xapian\" + databaseGuid
    End Function
#End Region


#Region "DB checks"
    Public Function RegisterDatabaseByGuid(ByVal databaseGuid As String) As IndexTable Implements IndexManager.RegisterDatabaseByGuid
        mWriteLog("IndexManagerImpl:RegisterDatabaseByGuid()")

        ' check whether the database is available
        mWriteLog("IndexManagerImpl:RegisterDatabaseByGuid() - PrepareDatabaseFactory(mConnectionProvider, mWriteLog).GetPreparer(databaseGuid)")
        Dim prepareDatabaseFactory As New PrepareDatabaseFactory(mConnectionProvider, mWriteLog)
        Dim preparer As PrepareDatabase = prepareDatabaseFactory.GetPreparer(databaseGuid)
        ' An unreachable database returns Nothing and is not added to the map, so its later events
        ' are ignored.
        If Not preparer.IsDatabaseAvailable Then
            Return Nothing
        End If

        mWriteLog("IndexManagerImpl:RegisterDatabaseByGuid() - mIndexTableFactory(mIndexBasePath, databaseGuid)")
        Dim indexTable = mIndexTableFactory(mIndexBasePath, databaseGuid)
        ' Add throws if the guid is already registered, so registering twice without unregistering
        ' in between fails.
        mIndexTableMap.Add(databaseGuid, indexTable)
        Return mIndexTableMap(databaseGuid)

    End Function

    Private Sub CreateIndex(ByVal databaseGuid As String)
        Dim builder As New IndexBuilder(mConnectionProvider, databaseGuid, mIndexBasePath, mWriteLog)
        Dim indx = builder.BuildIndexer
        indexMap.Add(databaseGuid, indx)
    End Sub


    Public Sub UnRegisterDatabaseByGuid(ByVal databaseGuid As String) Implements IndexManager.UnRegisterDatabaseByGuid
        mWriteLog("IndexManagerImpl:UnRegisterDatabaseByGuid() ")

        Dim removedIndexer As Indexer = Nothing
        ' The indexer is disposed before it is dropped. Remove on a guid that is not present does
        ' nothing, so unregistering an unknown guid has no effect.
        If indexMap.TryGetValue(databaseGuid, removedIndexer) Then
            removedIndexer.Dispose()
        End If
        indexMap.Remove(databaseGuid)
        mIndexTableMap.Remove(databaseGuid)

    End Sub

#End Region

#Region "entity handling"
    Public Sub StartEntitySave(ByVal entitySaveEvent As EntityStartSaveEvent) Implements Indexing.IndexManager.StartEntitySave
        mWriteLog("IndexManagerImpl:StartEntitySave() ")

        ' Events for databases that are not registered are ignored.
        If mIndexTableMap.ContainsKey(entitySaveEvent.DatabaseGuid) Then
            mIndexTableMap(entitySaveEvent.DatabaseGuid).StartSaveEntity(entitySaveEvent)
        End If

    End Sub

    Public Sub EndEntitySave(ByVal entitySaveEvent As EntityEndSaveEvent) Implements Indexing.IndexManager.EndEntitySave
        mWriteLog("IndexManagerImpl:EndEntitySave() ")
        ' update the Index
        If mIndexTableMap.ContainsKey(entitySaveEvent.DatabaseGuid) Then
            mIndexTableMap(entitySaveEvent.DatabaseGuid).EndSaveEntity(True)
        End If
    End Sub


    Public Sub AddToIndex(ByVal entityCreatedEvent As EntityCreatedEvent) Implements Indexing.IndexManager.AddToIndex
        ' The filter runs only for registered guids because AndAlso short-circuits. The text
        ' passes through the extractor first, so rich text reaches the IndexTable as plain text.
        If mIndexTableMap.ContainsKey(entityCreatedEvent.DatabaseGuid) AndAlso mShouldValueBeIndexed(entityCreatedEvent.IndexDocData) Then
            mIndexTableMap(entityCreatedEvent.DatabaseGuid).AddToIndex(entityCreatedEvent.IndexDocData, mTextExtractor.ExtractText(entityCreatedEvent.Text))
        End If
    End Sub

    Public Sub UpdateIndex(ByVal entityUpdatedEvent As EntityUpdatedEvent) Implements Indexing.IndexManager.UpdateIndex
        If mIndexTableMap.ContainsKey(entityUpdatedEvent.DatabaseGuid) AndAlso mShouldValueBeIndexed(entityUpdatedEvent.IndexDocData) Then
            mIndexTableMap(entityUpdatedEvent.DatabaseGuid).UpdateIndex(entityUpdatedEvent.IndexDocData, mTextExtractor.ExtractText(entityUpdatedEvent.Text))
        End If
    End Sub

    Public Sub DeleteFromIndex(ByVal entityDeletedEvent As EntityDeletedEvent) Implements Indexing.IndexManager.DeleteFromIndex
        ' Deletions pass through the same registration check and filter as adds and updates.
        If mIndexTableMap.ContainsKey(entityDeletedEvent.DatabaseGuid) AndAlso mShouldValueBeIndexed(entityDeletedEvent.IndexDocData) Then
            mIndexTableMap(entityDeletedEvent.DatabaseGuid).DeleteFromIndex(entityDeletedEvent.IndexDocData)
        End If
    End Sub

#End Region

#Region "Search"
    Public Function Search(ByVal term As String) As System.Collections.Generic.IDictionary(Of String, IndexDocData()) Implements Indexing.IndexManager.Search
        mWriteLog("IndexManagerImpl:DeleteFromIndex() ")

        Dim projectResults As New Dictionary(Of String, IndexDocData())
        ' Iterates indexMap, not mIndexTableMap, so only databases with a built Indexer are
        ' searched.
        For Each tempIndexer In indexMap
            mWriteLog("IndexManagerImpl:Search()- For Each indexer In indexMap")
            Dim currentIndexer = tempIndexer

            mWriteLog("IndexManagerImpl:Search()- tempIndexer.Value.Search(term)")
            Dim searchHits = currentIndexer.Value.Search(term)
            Dim searchHitsResult As New List(Of IndexDocData)
            Dim hit As IndexDocData
            For Each hit In searchHits
                mWriteLog("IndexManagerImpl:Search()-  For Each hit In searchHits")

                Dim projectExcluded As Boolean = mExcludeProject(hit.ProjectGUID, currentIndexer.Key)
                ' add if project is not excluded
                If Not projectExcluded Then
                    searchHitsResult.Add(hit)
                End If

            Next
            ' Every searched database gets an entry, with an empty array when there are no hits or
            ' every hit is excluded.
            projectResults.Add(currentIndexer.Key, searchHitsResult.ToArray)
        Next
        Return projectResults

    End Function
#End Region

End Class
