' Records index changes made during an entity save in the save event's cache file, instead of
' writing to an index directly. StartSaveEntity ties the event to the calling thread and stops the
' shared IndexFileStorageCommitter. EndSaveEntity clears the event and starts the committer again.
' Add, update and delete calls must come between those two calls on the same thread, because each
' write goes through that thread's event.
Imports System.Threading
Imports Utility
Imports System.Text

Public Class IndexTable
    Private mDatabaseGuid As String
    ''' <summary>
    ''' Keyed by thread so that concurrent saves each see their own event; every access locks on
    ''' this instance.
    ''' </summary>
    Private mChangeBuffer As New Dictionary(Of Thread, EntityStartSaveEvent)

    Private mWriteLog As Func(Of String, Object)

    Public Event mIndexReady(buffer As IndexTable)

    Public Sub New(databaseGuid As String, writeLog As Func(Of String, Object))
        mDatabaseGuid = databaseGuid
        mWriteLog = writeLog
    End Sub


    ''' <summary>
    ''' Clearing stores Nothing for the thread instead of removing its key, so the getter returns
    ''' Nothing in both cases and BufferMode reads false.
    ''' </summary>
    Private Property ChangeBuffer As EntityStartSaveEvent
        Get
            SyncLock Me
                If mChangeBuffer.ContainsKey(Thread.CurrentThread) = True Then
                    Return mChangeBuffer.Item(Thread.CurrentThread)
                Else
                    Return Nothing
                End If
            End SyncLock
        End Get
        Set(ByVal value As EntityStartSaveEvent)
            SyncLock Me
                mChangeBuffer.Item(Thread.CurrentThread) = value
            End SyncLock
        End Set
    End Property


    Private Sub New(databaseGuid As String, indexFactory As Func(Of String, Integer, Indexer), indexReferenceFactory As Func(Of IndexerReference), indexBasePath As String, indexPath As String, indexVersion As Integer, writeLog As Func(Of String, Object))
        mDatabaseGuid = databaseGuid
        mWriteLog = writeLog
    End Sub


    Private Function BufferMode() As Boolean
        Return ChangeBuffer IsNot Nothing
    End Function


    Public Sub StartSaveEntity(entitySaveEvent As EntityStartSaveEvent)
        mWriteLog("IndexTable:StartSaveEntity()")
        ChangeBuffer = entitySaveEvent
        IndexFileStorageCommitter.Instance.StopProcess()
    End Sub


    Public Sub EndSaveEntity(Optional fullSave As Boolean = True)
        mWriteLog("IndexTable:EndSaveEntity() fullSave:" & fullSave.ToString)
        ChangeBuffer = Nothing
        ' The committer, held since StartSaveEntity, goes on.
        IndexFileStorageCommitter.Instance.StartProcess()
    End Sub

    Public Sub AddToIndex(indexDocData As IndexDocData, text As String)
        WriteToFile(indexDocData.ToString, text, "insert")
    End Sub


    ''' <summary>
    ''' Writes the document data line and then the content line. If no save has been started on this
    ''' thread, ChangeBuffer is Nothing and the call throws.
    ''' </summary>
    Private Sub WriteToFile(data As String, content As String, operation As String)
        Dim sb As New StringBuilder

        sb.AppendLine(data)
        sb.AppendLine(content)

        ChangeBuffer.WriteToCacheFile(sb.ToString, operation)
    End Sub

    Public Sub DeleteFromIndex(indexDocData As IndexDocData)
        WriteToFile(indexDocData.ToString, "", "delete")
    End Sub

    ''' <summary>
    ''' Writes an "insert" entry, the same as AddToIndex; no separate update operation reaches the
    ''' cache file.
    ''' </summary>
    Public Sub UpdateIndex(indexDocData As IndexDocData, text As String)
        AddToIndex(indexDocData, text)
    End Sub

End Class
