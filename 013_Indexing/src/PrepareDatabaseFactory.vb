''' <summary>
''' Holds the connection provider and log callback, so each GetPreparer call returns a new
''' PrepareDatabase for one database guid that shares those delegates.
''' </summary>
Public Class PrepareDatabaseFactory
  Dim mConnectionProvider As Func(Of String, System.Data.Common.DbConnection)
  Dim mWriteLog As Func(Of String, Object)

    Sub New(ByVal connectionProvider As Func(Of String, System.Data.Common.DbConnection), _
            ByVal writeLog As Func(Of String, Object))
    mConnectionProvider = connectionProvider
    mWriteLog = writeLog
  End Sub

  Public Function GetPreparer(ByVal databaseGuid As String) As PrepareDatabase
    Return New PrepareDatabase(databaseGuid, mConnectionProvider, mWriteLog)
  End Function


End Class
