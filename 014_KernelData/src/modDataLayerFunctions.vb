Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Data.SqlClient
Imports CoreLab.MySql
Imports System.Data.Linq.Mapping


''' <summary>
''' Helpers that open provider-specific connections, build provider-specific SQL and run queries
''' either through live readers or through readers over tables already filled in memory.
''' </summary>
Public Module modDataLayerFunctions

    Public Const CONST_CHUNKSIZE As Short = 2048
    Public Const RECORDSET_PAGESIZE As Integer = 50

    Friend Function SqlParameterMarker(ByVal refConn As DbConnection, ByVal strName As String) As String
        If TypeOf refConn Is OleDb.OleDbConnection Then
            Return "?"
        ElseIf MACRO_ISMYSQL(refConn) Then
            Return "@" & strName
        End If
        Return "@" & strName
    End Function

    ''' <summary>
    ''' Fills a DataTable through an adapter whose select command carries the given parameters, then
    ''' hands back a reader over that table, so the caller reads rows without holding the connection
    ''' busy.
    ''' </summary>
    Friend Function ReturnDisconnectedParameterSQL(ByVal refConn As DbConnection, ByVal strSql As String, ByVal strNames() As String, ByVal strValues() As String) As DbDataReader
        Using oDA As DbDataAdapter = GetDataAdapter(strSql, refConn)
            AddSqlParameters(oDA.SelectCommand, strNames, strValues)
            Dim table = New DataTable
            Try
                oDA.Fill(table)
                Return DisconnectRecordset(table)
            Finally
                If (Not table Is Nothing) Then
                    table.Dispose()
                End If
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Looks up a user by logon and password and fills the ByRef outputs; it throws instead of
    ''' returning False when the user is deleted or not matched, so a normal return is always True.
    ''' </summary>
    Public Function ReadProjectUserInfo(ByVal refConn As DbConnection, ByRef strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByRef strUserGUID As String, ByRef strUserStamp As String, ByRef dwProjectSecurity As Integer, ByRef dwDatabaseSecurity As Integer, ByRef strFullName As String) As Boolean

        Dim strSql As String
        ' An empty project GUID skips the ProjectUsers join, so any matching user is accepted and
        ' gets no project security level.
        If Len(strProjectGUID) = 0 Then
            strSql = "SELECT UserGUID, UserDeleted, UserGuarantyStamp, UserSecurityLevel, UserFullname FROM Users WHERE UserLogon=" & SqlParameterMarker(refConn, "UserLogon") & " AND " & "  UserPassword=" & SqlParameterMarker(refConn, "UserPassword")
            Using rsUsers = ReturnDisconnectedParameterSQL(refConn, strSql, New String() {"UserLogon", "UserPassword"}, New String() {strUserLogon, strUserPassword})
                ' Only the first matching row is read; further matches are ignored.
                If rsUsers.Read() Then
                    If rsUsers.Item("UserDeleted") Then
                        Throw New Exception("Bruger er slettet")
                    End If
                    strUserGUID = CStr(rsUsers.Item("UserGUID"))
                    ' Concatenating with "" turns a database Null into an empty string before
                    ' CStr, which would otherwise fail on DBNull.
                    strUserStamp = CStr(rsUsers.Item("UserGuarantyStamp") & "")
                    ' Prefixing "0" makes a Null or empty level parse as 0, while a value such as
                    ' "5" becomes "05" and still parses as 5.
                    dwDatabaseSecurity = CInt("0" & rsUsers.Item("UserSecurityLevel"))
                    dwProjectSecurity = 0  'No project security level if no projectGUID was found
                    strFullName = CStr(rsUsers.Item("UserFullname") & "")
                Else
                    Throw New Exception("Bruger ej fundet, eller fejl adgangskode")
                End If
            End Using

        Else
            ' The join means a user who exists but is not listed for this project is reported as
            ' not found, the same as a wrong password.
            strSql = "SELECT Users.UserGUID, Users.UserDeleted, Users.UserGuarantyStamp, Users.UserSecurityLevel, ProjectUsers.SecurityLevel, Users.UserFullname" & " FROM Users, ProjectUsers" & " WHERE Users.UserGUID = ProjectUsers.UserGUID" & " AND Users.UserLogon=" & SqlParameterMarker(refConn, "UserLogon") & " AND Users.UserPassword=" & SqlParameterMarker(refConn, "UserPassword") & " AND ProjectUsers.ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID")
            Using rsUsers = ReturnDisconnectedParameterSQL(refConn, strSql, New String() {"UserLogon", "UserPassword", "ProjectGUID"}, New String() {strUserLogon, strUserPassword, strProjectGUID})
                If rsUsers.Read() Then
                    If rsUsers.Item("UserDeleted") Then
                        Throw New Exception("Bruger er slettet")
                    End If
                    strUserGUID = CStr(rsUsers.Item("UserGUID"))
                    strUserStamp = CStr(rsUsers.Item("UserGuarantyStamp") & "")
                    dwProjectSecurity = CInt("0" & rsUsers.Item("SecurityLevel"))
                    dwDatabaseSecurity = CInt("0" & rsUsers.Item("UserSecurityLevel"))
                    strFullName = CStr(rsUsers.Item("UserFullname") & "")
                Else
                    Throw New Exception("Bruger ej fundet, eller fejl adgangskode")

                End If
            End Using
        End If
        ReadProjectUserInfo = True
    End Function

    ''' <summary>
    ''' Logs the requested class string and the caller's stack trace at Debug level, then creates
    ''' the COM object by late binding.
    ''' </summary>
    Public Function CreateDataObject(ByVal strComponentCLSID As String) As stdole.IUnknown
        Dim st = New System.Diagnostics.StackTrace
        LogCallback.DefaultInstance.Log("CreateDataObject(" & strComponentCLSID & ")", Enums.enmLogGroup.Debug)
        LogCallback.DefaultInstance.Log(st.ToString, Enums.enmLogGroup.Debug)
        CreateDataObject = CType(CreateObject(strComponentCLSID), stdole.IUnknown)
    End Function


    ''' <summary>
    ''' Opens and returns a live connection whose provider is picked from the database type; the
    ''' caller owns it and must close it.
    ''' </summary>
    Public Function GetConnection(Optional ByVal strApplication As String = "", Optional ByVal strDatabaseGUID As String = "", Optional ByVal strFileName As String = "", Optional ByVal strServerName As String = "", Optional ByVal strDatabaseName As String = "", Optional ByVal fUseShapeProvider As Boolean = False, Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "", Optional ByVal dwTimeOut As Integer = -1, Optional ByVal strDatabaseType As String = "", Optional ByVal fPublicCall As Boolean = False) As DbConnection

        ' When a database GUID is given, every connection detail passed in is replaced by the
        ' trimmed value looked up for that GUID, with Null turned into an empty string.
        If Len(strDatabaseGUID) > 0 Then
            strDatabaseType = Trim$(GetDatabaseInfo(strApplication, strDatabaseGUID, "DatabaseType", fPublicCall) & "")
            strServerName = Trim$(GetDatabaseInfo(strApplication, strDatabaseGUID, "ServerName", fPublicCall) & "")
            strDatabaseName = Trim$(GetDatabaseInfo(strApplication, strDatabaseGUID, "DatabaseName", fPublicCall) & "")
            strFileName = Trim$(GetDatabaseInfo(strApplication, strDatabaseGUID, "FileName", fPublicCall) & "")
            strUID = Trim$(GetDatabaseInfo(strApplication, strDatabaseGUID, "UID", fPublicCall) & "")
            strPWD = Trim$(GetDatabaseInfo(strApplication, strDatabaseGUID, "PWD", fPublicCall) & "")
        End If

        Dim mConn As DbConnection = Nothing
        ' An unrecognised or empty type matches no case, so the function returns Nothing without
        ' opening anything.
        Select Case strDatabaseType
            Case "JET4"
                Dim oleDBconn As New OleDb.OleDbConnection

                ' Define my connection string
                oleDBconn.ConnectionString = _
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFileName

                ' Open my connection
                oleDBconn.Open()
                mConn = oleDBconn
            Case "SQL7"
                Dim oleDBConn As New SqlClient.SqlConnection
                ' Define my connection string
                If strUID Is Nothing Or (strUID = "") Then
                    oleDBConn.ConnectionString = "Data Source=" & strServerName & ";Network Library=DBMSSOCN;Connect Timeout=90;Initial Catalog=" & strDatabaseName & ";Trusted_Connection=Yes;MultipleActiveResultSets=True"
                Else
                    oleDBConn.ConnectionString = "Data Source=" & strServerName & ";Network Library=DBMSSOCN;Connect Timeout=90;Initial Catalog=" & strDatabaseName & ";User ID=" & strUID & ";Password=" & strPWD & ";MultipleActiveResultSets=True"
                End If

                oleDBConn.Open()

                mConn = oleDBConn
                LogCallback.DefaultInstance.Log("Creating mConn is nothing " & CStr(mConn Is Nothing), Enums.enmLogGroup.Debug)
            Case "MYSQL"
                Dim oleDBConn As New CoreLab.MySql.MySqlConnection
                ' Define my connection string
                oleDBConn.ConnectionString = "Data Source=" & strServerName & ";User ID=" & strUID & ";Password=" & strPWD & ";Database=" & strDatabaseName
                oleDBConn.Open()

                mConn = oleDBConn
        End Select
        GetConnection = mConn

    End Function

    ''' <summary>
    ''' Runs the query as a reader and reports whether it produced at least one row, without reading
    ''' any of them.
    ''' </summary>
    Function Exists(ByVal refConn As DbConnection, ByVal strSelectSQL As String, Optional ByVal strNames() As String = Nothing, Optional ByVal strValues() As String = Nothing) As Boolean
        Using rs As DbDataReader = ExecuteSQL(refConn, strSelectSQL, True, strNames, strValues)
            Return rs.HasRows()
        End Using
    End Function

    ''' <summary>
    ''' Wraps an in-memory table in a reader and reports its row count through the ByRef argument,
    ''' so callers get both from one call.
    ''' </summary>
    Function DisconnectRecordset(ByRef oRs As DataTable, Optional ByRef count As Integer = -1) As DbDataReader
        count = oRs.Rows.Count
        Return New DataTableReader(oRs)
    End Function

    ''' <summary>
    ''' Fills a table from unparameterised SQL and returns a reader over it, passing the row count
    ''' back through count.
    ''' </summary>
    Public Function ReturnDisconnectedSQL(ByRef oConn As DbConnection, ByVal strSql As String, Optional ByVal Page As Integer = 0, Optional ByVal PAGESIZE As Integer = 10, Optional ByRef count As Integer = -1) As DbDataReader

        Using oDA As DbDataAdapter = GetDataAdapter(strSql, oConn)
            With oDA
                Dim table = New DataTable
                Try
                    .Fill(table)
                    Return DisconnectRecordset(table, count)
                Finally
                    If (Not table Is Nothing) Then
                        table.Dispose()
                    End If
                End Try
            End With
        End Using
    End Function

    ''' <summary>
    ''' Adds the values, in order, as the parameters that the command's markers name.
    ''' </summary>
    Friend Sub AddSqlParameters(ByVal cmd As DbCommand, ByVal strNames() As String, ByVal strValues() As String)
        ' The names array drives the loop, so the values array must have at least as many entries,
        ' matched by position.
        For i As Integer = 0 To strNames.Length - 1
            Dim oParam As DbParameter = cmd.CreateParameter()
            ' SqlClient parameters need the "@" prefix in their name to bind to "@name" markers;
            ' other providers get the bare name.
            If TypeOf cmd Is SqlCommand Then
                oParam.ParameterName = "@" & strNames(i)
            Else
                oParam.ParameterName = strNames(i)
            End If
            ' A Nothing value is sent as an empty string rather than as a database Null.
            oParam.Value = If(strValues(i), "")
            cmd.Parameters.Add(oParam)
        Next
    End Sub

    ''' <summary>
    ''' Runs SQL on a live connection inside any current transaction scope; a query returns the open
    ''' reader, while a non-query runs the statement and returns Nothing.
    ''' </summary>
    Public Function ExecuteSQL(ByRef refConn As DbConnection, ByVal strSql As String, ByVal isQuery As Boolean, Optional ByVal strNames() As String = Nothing, Optional ByVal strValues() As String = Nothing) As DbDataReader
        Using cmd As DbCommand = refConn.CreateCommand
            TransactionScope.Enlist(cmd)
            cmd.CommandText = strSql
            If Not strNames Is Nothing Then AddSqlParameters(cmd, strNames, strValues)

            ' The flag becomes True only after execution succeeds, so the Finally block logs the
            ' elapsed time only for failures; the exception itself still propagates to the caller.
            Dim logEntry As Boolean
            Dim timer As New Utility.Watch
            logEntry = False
            Try
                If isQuery Then
                    ExecuteSQL = cmd.ExecuteReader
                Else
                    cmd.ExecuteNonQuery()
                    ExecuteSQL = Nothing
                End If
                logEntry = True
            Finally
                If Not logEntry Then
                    LogCallback.DefaultInstance.Log("Failed query to the server, used time before failing " & timer.ElapsedTime.ToString, Enums.enmLogGroup.Error)
                End If
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns a select-list fragment with two flag columns telling whether each blob column holds
    ''' data, written in the syntax each engine accepts.
    ''' </summary>
    Function GetBlobFieldFlags(ByRef refConn As DbConnection) As String
        Dim strResult As String
        ' Jet is recognised from its provider name in the connection string rather than from the
        ' connection type.
        If InStr(refConn.ConnectionString, ".Jet.OLEDB.", CompareMethod.Binary) > 0 Then
            strResult = "NOT ValueTextBlob IS NULL AS TextBlobExists, NOT ValueByteBlob IS NULL AS ByteBlobExists "
        ElseIf MACRO_ISMYSQL(refConn) Then
            strResult = "NOT(ValueTextBlob IS NULL) AS TextBlobExists, NOT(ValueByteBlob IS NULL) AS ByteBlobExists "
        Else
            ' This form gives -1 for a present blob and 0 for Null, matching the True value that
            ' Jet's boolean expressions yield.
            strResult = "TextBlobExists = CASE WHEN ValueTextBlob IS NULL THEN 0 ELSE -1 END,ByteBlobExists = CASE WHEN ValueByteBlob IS NULL THEN 0 ELSE -1 END "
        End If
        Return strResult
    End Function

    Delegate Sub SqlUpdate(ByVal statement As String)

    ''' <summary>
    ''' Adapts a provider row-update event into a single text message for an SqlUpdate listener.
    ''' </summary>
    Private Class SqlUpdateHandler
        Private mListener As SqlUpdate

        Sub New(ByVal listener As SqlUpdate)
            mListener = listener
        End Sub

        Public Sub RowUpdater(ByVal sender As Object, ByVal args As OleDb.OleDbRowUpdatingEventArgs)
            If args.Command IsNot Nothing Then
                ' The command text is reported when the event carries a command; otherwise only
                ' the kind of statement is given.
                mListener.Invoke("Row updated event:" & args.Command.CommandText)
            Else
                mListener.Invoke("Row updated event:" & args.StatementType.ToString)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Creates a command for the SQL, enlists it in the current transaction scope and wraps it in
    ''' the adapter matching the connection type, pairing each adapter with a command builder for
    ''' that provider.
    ''' </summary>
    Public Function GetDataAdapter(sql As String, connection As DbConnection, Optional ByVal updateListener As SqlUpdate = Nothing) As DbDataAdapter
        Dim command As DbCommand = connection.CreateCommand
        command.CommandText = sql
        TransactionScope.Enlist(command)

        ' Each type test assigns the return value separately; a connection of any other type
        ' leaves the result as Nothing.
        If TypeOf connection Is OleDb.OleDbConnection Then
            GetDataAdapter = New OleDb.OleDbDataAdapter(DirectCast(command, OleDb.OleDbCommand))
            Dim oleDbBuilder As DbCommandBuilder = New OleDb.OleDbCommandBuilder(DirectCast(GetDataAdapter, OleDb.OleDbDataAdapter))
            If updateListener IsNot Nothing Then
            End If
        End If

        If TypeOf connection Is SqlConnection Then
            GetDataAdapter = New SqlDataAdapter(DirectCast(command, SqlCommand))
            Dim sqlbuilder As DbCommandBuilder = New SqlCommandBuilder(DirectCast(GetDataAdapter, SqlDataAdapter))
        End If

        If TypeOf connection Is MySqlConnection Then
            GetDataAdapter = New MySqlDataAdapter(DirectCast(command, MySqlCommand))
            Dim mysqlBuilder As DbCommandBuilder = New MySqlCommandBuilder(DirectCast(GetDataAdapter, MySqlDataAdapter))
        End If

    End Function


End Module
