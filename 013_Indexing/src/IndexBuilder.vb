Imports System.Linq
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.IO

Public Class IndexBuilder
    Private mDatabaseGuid As String
    Private mConnectionPRovider As Func(Of String, DbConnection)
    Private mIndexBasePath As String
    Private mWriteLog As Func(Of String, Object)


    Public Sub New(connectionProvider As Func(Of String, DbConnection), databaseGuid As String, indexBasePath As String, writeLog As Func(Of String, Object))
        mDatabaseGuid = databaseGuid
        mConnectionPRovider = connectionProvider
        mIndexBasePath = indexBasePath
        mWriteLog = writeLog
    End Sub


    Private Function GenerateIndexDirectory() As String
        mWriteLog("IndexTable:GenerateIndexDirectory() ")
        ' The ticks suffix gives each build its own folder under base\Xapian\databaseGuid.
        Return Path.Combine(mIndexBasePath, "Xapian", mDatabaseGuid, DateTime.Now.Ticks.ToString)
    End Function

    Public Function BuildIndexer() As Indexer
        mWriteLog("IndexTable:InitiateIndexer()")

        Dim indexDir As String = GenerateIndexDirectory()

        Directory.CreateDirectory(indexDir)

        ' Starting at version 0 means every buffer row with a positive id is read.
        Dim indexer As Indexer = New XapianIndexer(indexDir, 0, mWriteLog)

        UpdateIndex(indexer, 1000)

        Return indexer
    End Function

    ''' <summary>
    ''' Brings the indexer up to date with the buffer rows after its version: NEW rows are added,
    ''' an UPDATE row replaces its key's document, a DELETE row removes it.
    ''' </summary>
    Public Sub UpdateIndex(index As Indexer, maxRowsPrChunk As Integer)
        mWriteLog("IndexTable:UpdateIndex()")

        Using connection As DbConnection = ForLinq(mConnectionPRovider.Invoke(mDatabaseGuid))

            Using db As New DataContext(connection)

                Dim lastIndexedId As Integer

                ' With no row above IndexVersion, Min has no value and the loop below reads nothing.
                lastIndexedId = (From r In db.GetTable(Of BufferTable)() Where r.id > index.IndexVersion Select CType(r.id, Integer?)).Min.GetValueOrDefault()

                ' Only the indexer changes IndexVersion, so the loop ends once it reaches the
                ' highest buffered id.
                While (From r In db.GetTable(Of BufferTable)() Where r.id > index.IndexVersion Select r).Count > 0

                    Dim rowsAfterLastIndexedId

                    mWriteLog("IndexTable:UpdateIndex - GetTable(Of BufferTable)")

                    ' OleDb and MySQL connections read a window bounded by lastIndexedId instead
                    ' of using Take, which LINQ to SQL writes as TOP.
                    If connection.ConnectionString.ToUpper.Contains("OLEDB") OrElse IsMySql(connection) Then
                        ' The window starts at the lowest pending id and grows by
                        ' maxRowsPrChunk each pass.
                        rowsAfterLastIndexedId = (From r In db.GetTable(Of BufferTable)() Where r.id > index.IndexVersion And r.id < lastIndexedId Select r Order By r.id)
                    Else
                        ' Other providers read the next maxRowsPrChunk rows in id order.
                        rowsAfterLastIndexedId = (From r In db.GetTable(Of BufferTable)() Where r.id > index.IndexVersion Select r Order By r.id).Take(maxRowsPrChunk)
                    End If

                    For Each row In rowsAfterLastIndexedId
                        ' The row id is passed on so the indexer can advance IndexVersion.
                        If row.state = "DELETE" Then
                            index.DeleteFromIndex(New IndexDocData(row.docdata), row.id)
                        ElseIf row.state = "UPDATE" Then
                            index.UpdateIndex(New IndexDocData(row.docdata), row.doccontent, row.id)
                        Else
                            index.AddToIndex(New IndexDocData(row.docdata), row.doccontent, row.id)
                        End If
                    Next

                    lastIndexedId += maxRowsPrChunk
                End While
            End Using
        End Using
    End Sub

    Private Shared Function IsMySql(connection As DbConnection) As Boolean
        Return connection.GetType.Name.StartsWith("MySql")
    End Function

    ''' <summary>
    ''' LINQ to SQL writes SQL Server's SQL, with names in brackets; MariaDB reads that in its
    ''' MSSQL mode, set here on the opened connection for the session.
    ''' </summary>
    Public Shared Function ForLinq(connection As DbConnection) As DbConnection
        If IsMySql(connection) Then
            If connection.State <> ConnectionState.Open Then connection.Open()
            Using command = connection.CreateCommand
                command.CommandText = "SET SESSION sql_mode = 'MSSQL'"
                command.ExecuteNonQuery()
            End Using
        End If
        Return connection
    End Function
End Class
