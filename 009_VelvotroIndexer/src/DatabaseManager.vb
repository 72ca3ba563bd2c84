Imports System.Data.Common
Imports Indexing
Imports Velvotro
Imports System.Linq
Imports System.Threading

''' <summary>
''' Keeps one IndexTable per registered database and builds each search index on the thread pool.
''' </summary>
Public Class DatabaseManager
    Inherits IndexManagerImpl

    ''' <summary>
    ''' Mapping db objects to index tables
    ''' </summary>
    ''' <remarks></remarks>
    Private mSearchManager As SearchManager
    Private mIndexTableMap As Dictionary(Of Database, IndexTable)
    'a version of the current indexversion on disc. for the same extractor. this avoids reindexing everything.
    Private mIndexVersionOnDisc As Integer

    ''' <summary>
    ''' Empties the directory
    ''' </summary>
    ''' <param name="base"></param>
    ''' <remarks></remarks>
    Private Sub CleanDirectory(ByVal base As String)
        'write to log
        mWriteLog.Invoke("DatabaseManager:CleanDirectory()")

        ' Subdirectories are emptied first, then files, then base itself. Directory.Delete without
        ' the recursive flag fails on a non-empty directory. The base folder itself is removed as
        ' well.
        For Each dir As String In System.IO.Directory.GetDirectories(base)
            'write to log
            mWriteLog.Invoke("DatabaseManager:CleanDirectory() - CleanDirectory(Dir)")

            CleanDirectory(dir)
        Next
        For Each file As String In System.IO.Directory.GetFiles(base)
            'write to log
            mWriteLog.Invoke("DatabaseManager:CleanDirectory() - For Each file As String In System.IO.Directory.GetFiles(base)")

            'delete current file
            System.IO.File.Delete(file)
        Next
        'delete the current base
        System.IO.Directory.Delete(base)
    End Sub


    Public Sub New(ByVal eventManager As EventManager, ByVal IndexTableFactory As Func(Of String, String, IndexTable), ByVal indexBasePath As String, ByVal connectionProvider As Func(Of String, DbConnection), ByVal searchManager As SearchManager, ByVal shouldValueBeIndexed As Func(Of IndexDocData, Boolean), ByVal writeLog As Func(Of String, Object))

        ' The fifth argument is a function that always returns False, and a new TextExtractor is
        ' passed for this manager.
        MyBase.New(eventManager, IndexTableFactory, indexBasePath, connectionProvider, Function(s1, s2) False, New TextExtractor(), shouldValueBeIndexed, writeLog)

        mIndexTableMap = New Dictionary(Of Database, IndexTable)
        mSearchManager = searchManager
        mWriteLog = writeLog
        ' What the saves commit to a database's buffer table reaches its search index at once.
        AddHandler IndexFileStorageCommitter.Instance.Committed, AddressOf UpdateSearchIndex

        ' Every construction wipes the whole index base path. Any failure, such as the folder not
        ' existing, is only logged, so construction still succeeds.
        Try
            CleanDirectory(indexBasePath)
        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
            'write to logg
            mWriteLog.Invoke(ex.Message)
            mWriteLog.Invoke(ex.StackTrace.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Is called when a new database has been registred.
    ''' </summary>
    ''' <param name="eventObject"></param>
    ''' <remarks></remarks>
    Public Sub RegisterDatabase(ByVal eventObject As DatabaseRegistered)
        Dim RegisteredAlready As Boolean

        Dim dbPrep As PrepareDatabase = New PrepareDatabaseFactory(mConnectionProvider, mWriteLog).GetPreparer(eventObject.Database.DatabaseGUID)

        ' An unreachable database raises an AlertEvent carrying a user-facing message and is
        ' skipped. Nothing is mapped or queued for it.
        If (Not dbPrep.IsDatabaseAvailable) Then
            Dim msgAlert As New System.Text.StringBuilder
            msgAlert.Append("Indeksering af databasen:").AppendLine _
                    .AppendLine _
                    .Append(eventObject.Database.FileName).AppendLine _
                    .AppendLine _
                    .Append("blev sprunget over på grund af følgende fejl:").AppendLine _
                    .AppendLine _
                    .Append("Databasen blev ikke fundet")

            'Raises the alert event
            mEventManager.Raise(Of AlertEvent)(New AlertEvent(msgAlert.ToString))

            Exit Sub
        End If

        ' A database on a server matching IsMsSQl200OAndSmaller raises DatabaseCannotBeIndexed
        ' instead and is also skipped.
        If eventObject.Database.Location.IsMsSQl200OAndSmaller(eventObject.Database, mWriteLog) Then
            'Write log
            mWriteLog.Invoke("DatabaseManager:RegisterDatabase() -  mEventManager.Raise(New DatabaseCannotBeIndexed(eventObject.Database))")

            'Raise the event
            mEventManager.Raise(Of DatabaseCannotBeIndexed)(New DatabaseCannotBeIndexed(eventObject.Database))
            Exit Sub
        End If

        RegisteredAlready = False

        Dim registered As Boolean = False

        Dim userFound As Indexing.Users = Nothing

        Try
            Using dbConnection As DbConnection = mConnectionProvider(eventObject.Database.DatabaseGUID)
                Dim dataContext As New System.Data.Linq.DataContext(IndexBuilder.ForLinq(dbConnection))

                ' AdminUser returns Nothing when no user has security level 2.
                userFound = Me.AdminUser(dataContext)
                If userFound Is Nothing Then Exit Sub

                RegisteredAlready = True

                ' A database that was not registered is registered only for this call. The
                ' registered flag makes the Finally block unregister it again, restoring its prior
                ' state.
                If eventObject.Database.Registered = False Then
                    eventObject.Database.Register(userFound.userLogon, userFound.userPassword)
                    registered = True
                End If

                If RegisteredAlready Then
                    eventObject.Database.Connect(userFound.userLogon, userFound.userPassword)
                End If
                Dim IndexTable As IndexTable = RegisterDatabaseByGuid(eventObject.Database.DatabaseGUID)
                ' Dictionary.Add throws if the same Database instance is registered twice.
                mIndexTableMap.Add(eventObject.Database, IndexTable)

                ' Index building runs on the thread pool, so this method returns before the index
                ' exists. CreateIndex catches everything because an unhandled exception on a pool
                ' thread ends the process.
                ThreadPool.QueueUserWorkItem(AddressOf CreateIndex, eventObject.Database.DatabaseGUID)
            End Using
        Finally
            ' Runs even when the steps above throw. It disconnects first and then undoes the
            ' temporary registration.
            If RegisteredAlready And eventObject.Database.Connected Then
                eventObject.Database.Disconnect()
            End If
            If registered Then
                eventObject.Database.Unregister()
            End If
        End Try

        'Setup the IndexFileStorageCommitter now that we know we only work with databases with userData
        IndexFileStorageCommitter.Instance.Setup(mConnectionProvider, mWriteLog)
    End Sub

    Private Sub CreateIndex(ByVal databaseGuid As String)
        Try
            mWriteLog.Invoke("creating index for db" & databaseGuid)
            Dim indexer As New IndexBuilder(mConnectionProvider, databaseGuid, mIndexBasePath, mWriteLog)
            mSearchManager.AddIndexer(databaseGuid, indexer.BuildIndexer())
            mWriteLog.Invoke("index created for db " & databaseGuid)
        Catch ex As Exception
            mWriteLog.Invoke("Failed to create index for database " & databaseGuid)
            mWriteLog.Invoke(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the buffer rows committed since the database's search index was built or last
    ''' updated; catches everything, as it runs on the committer's timer thread.
    ''' </summary>
    Private Sub UpdateSearchIndex(ByVal databaseGuid As String)
        Try
            Dim builder As New IndexBuilder(mConnectionProvider, databaseGuid, mIndexBasePath, mWriteLog)
            mSearchManager.UpdateIndexer(databaseGuid, Sub(indexer) builder.UpdateIndex(indexer, 1000))
        Catch ex As Exception
            mWriteLog.Invoke("Failed to update index for database " & databaseGuid)
            mWriteLog.Invoke(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Is called when a database is unregistered
    ''' </summary>
    ''' <param name="eventObject"></param>
    ''' <remarks></remarks>
    Public Sub UnregisterDatabase(ByVal eventObject As DatabaseDeleted)
        ' The search indexer is removed first, then the map entry, then the registration. A
        ' database missing from the map is tolerated.
        mSearchManager.RemoveIndexer(eventObject.Database.DatabaseGUID)
        'remove IndexTable to database
        If mIndexTableMap.ContainsKey(eventObject.Database) Then mIndexTableMap.Remove(eventObject.Database)
        'remove database
        UnRegisterDatabaseByGuid(eventObject.Database.DatabaseGUID)
    End Sub

    ''' <summary>
    ''' Scans the whole Users table and returns the first user whose userSecurityLevel is 2, or
    ''' Nothing if there is none.
    ''' </summary>
    Private Function AdminUser(ByVal dataContext As System.Data.Linq.DataContext) As Indexing.Users

        'write to logg
        mWriteLog.Invoke("DatabaseManager:AdminUser()")
        For Each userEntity In dataContext.GetTable(Of Indexing.Users)()
            'write to logg
            mWriteLog.Invoke("dataContext.GetTable(Of Users)")
            If CInt(userEntity.userSecurityLevel) = User.enmSecurityLevel.Admin Then
                Return userEntity
            End If
        Next

        Return Nothing

    End Function
    Public ReadOnly Property SearchManager() As SearchManager
        Get
            Return mSearchManager
        End Get
    End Property

End Class
