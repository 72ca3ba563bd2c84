Imports System.Data.Common
Imports System.Data.Linq
Imports System.IO

''' <summary>
''' Moves the index changes that entity saves queue as files (EntityStartSaveEvent.WriteToCacheFile:
''' one folder per database guid, files named ticks-counter.operation holding the doc data line
''' and the content) into the database's BufferTable, from which IndexBuilder builds the index.
''' Once set up it looks for files every few seconds; StopProcess holds it while a save writes
''' files and StartProcess lets it go on.
''' </summary>
Public Class IndexFileStorageCommitter
    Private Shared ReadOnly mInstance As New IndexFileStorageCommitter
    Private mConnectionProvider As Func(Of String, DbConnection)
    Private mWriteLog As Func(Of String, Object)
    Private mTimer As Timers.Timer
    Private mStopped As Boolean

    ''' <summary>
    ''' A database's queued files are in its BufferTable.
    ''' </summary>
    Public Event Committed(ByVal databaseGuid As String)

    Public Shared ReadOnly Property Instance As IndexFileStorageCommitter
        Get
            Return mInstance
        End Get
    End Property

    Public Sub Setup(connectionProvider As Func(Of String, DbConnection), writeLog As Func(Of String, Object))
        SyncLock Me
            mConnectionProvider = connectionProvider
            mWriteLog = writeLog
            If mTimer Is Nothing Then
                mTimer = New Timers.Timer(2000)
                AddHandler mTimer.Elapsed, AddressOf CommitQueuedFiles
                mTimer.Start()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Waits for a commit under way to end, then holds the committer.
    ''' </summary>
    Public Sub StopProcess()
        SyncLock Me
            mStopped = True
        End SyncLock
    End Sub

    Public Sub StartProcess()
        SyncLock Me
            mStopped = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Commits the files of each database folder, oldest first: "insert" writes the content of
    ''' the doc data (state NEW, or UPDATE in place of the row of the document's key), "delete"
    ''' puts a DELETE row in place of the key's row.
    ''' A file is deleted once committed; a database that fails keeps its files for the next round.
    ''' </summary>
    Private Sub CommitQueuedFiles()
        SyncLock Me
            Dim queueFolder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "/velvotro/indexingQueue"
            If mStopped OrElse Not Directory.Exists(queueFolder) Then Return
            For Each folder In Directory.GetDirectories(queueFolder)
                Dim files = Directory.GetFiles(folder).OrderBy(Function(f) Path.GetFileName(f), StringComparer.Ordinal).ToArray
                If files.Length = 0 Then Continue For
                Try
                    Using connection = IndexBuilder.ForLinq(mConnectionProvider(Path.GetFileName(folder)))
                        Using db As New DataContext(connection)
                            Dim table = db.GetTable(Of BufferTableWriter)()
                            For Each file In files
                                Dim text = IO.File.ReadAllText(file)
                                Dim lineEnd = text.IndexOf(vbLf)
                                Dim docdata = text.Substring(0, lineEnd).TrimEnd(vbCr)
                                Dim content = text.Substring(lineEnd + 1)
                                If content.EndsWith(Environment.NewLine) Then content = content.Substring(0, content.Length - Environment.NewLine.Length)
                                ' The row of the document's key (its data also holds the root's
                                ' changed date, which differs on every save) gives way to a row
                                ' with a new id, which the live index reads after its version.
                                Dim doc As New IndexDocData(docdata)
                                Dim row = table.Where(Function(r) r.docdata.Contains(doc.EntityGUID)).ToList.FirstOrDefault(Function(r) doc.IsEqualTo(New IndexDocData(r.docdata)))
                                If row IsNot Nothing Then
                                    table.DeleteOnSubmit(row)
                                    db.SubmitChanges()
                                End If
                                If Path.GetExtension(file) = ".delete" Then
                                    If row IsNot Nothing Then table.InsertOnSubmit(New BufferTableWriter With {.docdata = docdata, .doccontent = "", .state = "DELETE"})
                                Else
                                    table.InsertOnSubmit(New BufferTableWriter With {.docdata = docdata, .doccontent = content, .state = If(row Is Nothing, "NEW", "UPDATE")})
                                End If
                                db.SubmitChanges()
                                IO.File.Delete(file)
                            Next
                        End Using
                    End Using
                    RaiseEvent Committed(Path.GetFileName(folder))
                Catch ex As Exception
                    mWriteLog(ex.ToString)
                End Try
            Next
        End SyncLock
    End Sub
End Class
