''' <summary>
''' Checks whether a database can be reached. IsDatabaseAvailable returns True once the provider
''' yields a connection and a DataContext is built on it, returns False on any exception, and the
''' Using block disposes the connection either way. IndexExists reports whether BufferTable holds
''' any rows.
''' </summary>
Public Class PrepareDatabase
  Dim mWriteLog As Func(Of String, Object)
  Dim mDatabaseGuid As String
  Dim mConnectionProvider As Func(Of String, System.Data.Common.DbConnection)

  Sub New(ByVal databaseGuid As String, _
          ByVal connectionProvider As Func(Of String, System.Data.Common.DbConnection), _
          ByVal writeLog As Func(Of String, Object))
    mDatabaseGuid = databaseGuid
    mConnectionProvider = connectionProvider
    mWriteLog = writeLog
  End Sub

  Public Function IsDatabaseAvailable() As Boolean
    mWriteLog("PrepareDatabase:IsDatabaseAvailable()" + mDatabaseGuid)

    Try
      Using connection As System.Data.Common.DbConnection = mConnectionProvider(mDatabaseGuid)
        Dim dataContext = New System.Data.Linq.DataContext(connection)
        Return True
      End Using
    Catch ex As Exception

    End Try
    Return False

  End Function

  Public Overridable Function IndexExists(ByVal dataContext As System.Data.Linq.DataContext)
    mWriteLog("PrepareDatabase:IndexExists()")
    Return dataContext.GetTable(Of BufferTable).Count > 0
  End Function


End Class
