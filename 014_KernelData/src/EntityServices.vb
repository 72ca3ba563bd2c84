Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Imports CoreLab.MySql
Imports KernelData.KernelDataLayer
Imports KernelData.ExceptionManagement
Imports KernelData.ExceptionHelper
Imports System.Web

Imports Utility

<ProgId("EntityServices_NET.EntityServices")>
Partial Public Class EntityServices


    ''' <summary>
    ''' Declares the kernel32 GetTempPathA export, which writes the temp folder path into the given
    ''' ANSI string buffer and returns the length of that path.
    ''' </summary>
    Private Declare Function GetTempPathA Lib "kernel32" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer

    ' Doubles backslashes and single quotes so that a value can be placed inside a quoted SQL literal
    Private Shared Function SqlEscape(ByVal value As String) As String
        ' Backslashes are doubled before quotes, and doubling a quote adds no backslash, so each
        ' character is escaped exactly once: a'b\c becomes a''b\\c.
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Returns the EntityProperties rows (one per property value and language) of the listed
    ''' entities and of the entities tied to them through ChildLinks.
    ''' </summary>
    Public Function CollectData(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal entitiesToCollect() As String, Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim strSQLEntities As String
        Dim refConn
        Dim dbEntities As String = ""
        ' Builds the quoted, comma-separated list used by both IN clauses: {"A1","B2"} gives
        ' 'A1','B2'.
        For Each flagEntity As String In entitiesToCollect
            ' With Option Strict Off the Integer length converts to Boolean, so any nonzero length
            ' adds a comma before the next item.
            If dbEntities.Length Then dbEntities &= ","
            dbEntities &= "'" & SqlEscape(flagEntity) & "'"
        Next
        ' An empty array would leave IN (), which SQL rejects; IN (NULL) is valid and matches no
        ' row, so the query simply returns nothing.
        If dbEntities.Length = 0 Then dbEntities = "NULL"

        ' Every method here opens its connection the same way; only the application, database GUID
        ' and public-call flag vary between calls.
        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' The second IN adds every entity named as ChildEntityGUID in a ChildLinks row whose
            ' RootEntityGUID is in the list, so children come back together with their listed
            ' roots.
            strSQLEntities = "SELECT ProjectGUID, EntityGUID, PropertyTagCode, LanguageCode, ValueTextBlob FROM EntityProperties E WHERE " & "E.EntityGUID IN (" & dbEntities & ") OR E.EntityGUID IN (SELECT ChildEntityGUID From ChildLinks Where RootEntityGUID IN (" & dbEntities & "))"
            ' The result is assigned before End Using disposes the connection, so the caller reads
            ' the returned reader after that connection has been disposed.
            CollectData = ReturnDisconnectedSQL(refConn, strSQLEntities, 0, 10, -1)
        End Using

    End Function

    'DACOMP-OBS
    Public Function RemoveUser(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strUserGUID As String, Optional ByVal fPublicCall As Boolean = False) As Boolean

        Dim refConn As Object

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' The scope is built on the same connection the two deletes run on, so both statements
            ' belong to one unit of work.
            Using transaction As New TransactionScope(refConn)
                ' Project memberships are removed before the user row, so no ProjectUsers row is
                ' left naming a UserGUID that Users no longer holds.
                ExecuteSQL(refConn, "DELETE FROM ProjectUsers WHERE UserGUID='" & SqlEscape(strUserGUID) & "'", False)
                ExecuteSQL(refConn, "DELETE FROM Users WHERE UserGUID='" & SqlEscape(strUserGUID) & "'", False)
                ' complete is reached only when both deletes ran; an exception from either one
                ' skips it and leaves the scope uncompleted when it is disposed.
                transaction.complete()
                ' No path sets False: the function either returns True or ends in an exception.
                RemoveUser = True
            End Using
        End Using

    End Function

    'DACOMP-OBS
    Public Function CreateRegistryNode(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal NodeKey As String, ByVal Parent As String, ByVal NodeText As String, ByVal fPublicCall As Boolean) As Object

        Dim refConn As Object
        Dim NodeNumber As Integer

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            Using Transaction As New TransactionScope(refConn)
                ' The row count is taken inside the same scope and before the insert, so with 12
                ' nodes stored the new node gets 12.
                NodeNumber = GetRegistrySize(refConn, strApplication, strDatabaseGUID, fPublicCall)
                ' The count lands in NodeSortOrder, the seventh column. The NodeNumber column
                ' itself is written as NULL, NodeTypeKey and NodeExtraData are NULL, and both
                ' flags are 0.
                ExecuteSQL(refConn, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ( '" & SqlEscape(NodeKey) & "','" & SqlEscape(Parent) & "' , NULL, NULL, 0, 0," & NodeNumber & ", NULL)", False)
                ' The node text is stored only under language code DK, with a NULL short text and
                ' an empty description.
                ExecuteSQL(refConn, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('" & SqlEscape(NodeKey) & "','DK','" & SqlEscape(NodeText) & "',NULL,'')", False)
                Transaction.complete()
            End Using
        End Using

        ' The function always returns Nothing, so callers learn of a failure only through an
        ' exception.
        CreateRegistryNode = Nothing

    End Function

    ' Checks whether an entity with the given name and type exists
    'DACOMP-OBS
    Public Function EntityExists(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityType As String, ByVal strEntityName As String, ByVal publiccall As Boolean) As Boolean
        Dim refConn As Object
        Dim strSQL As String
        Dim rs As Object

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", publiccall)

        Using refConn
            ' An entity counts only if a PROP_NAME value equals the name exactly and its status is
            ' OK or draft. Name rows in any language match, and entities of any other status are
            ' ignored.
            strSQL = "SELECT * FROM Entities as e , EntityProperties as ep WHERE e.ProjectGUID = '" & SqlEscape(strProjectGUID) & "' and e.entityguid = ep.entityguid and e.projectguid = ep.projectguid and e.entitytype = '" & SqlEscape(strEntityType) & "' and ep.PropertyTagCode = 'PROP_NAME' and ep.ValueText = '" & SqlEscape(strEntityName) & "' and e.StatusType in ( 'STATUS_OK' , 'STATUS_DRAFT' ) "
            rs = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)
            Using rs
                ' True when the query gave at least one row; the number of matches is never read.
                EntityExists = CBool(rs.Read())
            End Using
        End Using

    End Function


    'DACOMP-OBS
    ' Checks whether an entity with the given entity GUID exists
    Public Function EntityExists(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, Optional ByVal fPublicCall As Boolean = False) As Object
        Dim refConn As Object
        Dim strSQL As String
        Dim rs As Object

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn

            ' The row is found by project and GUID together, with no status filter, so deleted
            ' entities are found too.
            strSQL = "SELECT ChangedDate FROM Entities WHERE ProjectGUID = '" & SqlEscape(strProjectGUID) & "' AND EntityGUID='" & SqlEscape(strEntityGUID) & "'"

            rs = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)

            Using rs
                ' Gives the entity's ChangedDate when it is stored and DBNull.Value otherwise, so
                ' callers test the result with IsDBNull rather than for False.
                If rs.Read() Then
                    EntityExists = rs.Item("ChangedDate")
                Else
                    EntityExists = DBNull.Value
                End If
            End Using
        End Using

    End Function


    '******************************************************
    'Returns the number of nodes in the registry
    'Used by the CreateRegistryNode function.
    '******************************************************
    Public Function GetRegistrySize(ByVal refConn As DbConnection, ByVal strApplication As String, ByVal strDatabaseGUID As String, Optional ByVal fPublicCall As Boolean = False) As Integer

        Dim rs As Object
        Dim strSQL As String

        strSQL = "SELECT Count(*) as countit FROM Registry"
        ' Runs on the connection the caller passes in, which lets CreateRegistryNode count inside
        ' its open transaction scope.
        rs = ExecuteSQL(refConn, strSQL, True)

        Using rs

            ' Count(*) without GROUP BY yields exactly one row, even for an empty table, so a
            ' single Read positions on it.
            rs.Read()
            GetRegistrySize = rs.Item("countit")
        End Using

    End Function

    Public Function ExistsSfbRevision(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strSfbRegistryKey As String, ByVal strSfbRevisionNo As String, Optional ByVal fPublicCall As Boolean = False) As Boolean
        ' refConn and rs are declared as Object, so the reader's Read and default item are bound
        ' at run time.
        Dim refConn, rs As Object
        Dim strSQL As String

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Counts other entities in the project that are not deleted and carry both a
            ' PROP_SFBCLASS node key equal to strSfbRegistryKey and a PROP_SFBREVISIONNO text
            ' equal to strSfbRevisionNo. Excluding strEntityGUID keeps an entity from clashing
            ' with its own stored number.
            strSQL = "SELECT Count(*) as countit FROM Entities ent, EntityProperties ep1, EntityProperties ep2 WHERE ent.EntityGUID = ep1.EntityGUID AND ent.ProjectGUID = ep1.ProjectGUID AND ep1.PropertyTagCode = 'PROP_SFBCLASS' AND ent.EntityGUID = ep2.EntityGUID AND ent.ProjectGUID = ep2.ProjectGUID AND ep2.PropertyTagCode = 'PROP_SFBREVISIONNO' AND ep1.ValueNodeKey = '" & SqlEscape(strSfbRegistryKey) & "' AND ep2.ValueText = '" & SqlEscape(strSfbRevisionNo) & "' AND ent.StatusType <> 'STATUS_DELETED' AND ent.EntityGUID <> '" & SqlEscape(strEntityGUID) & "'AND ent.ProjectGUID = '" & SqlEscape(strProjectGUID) & "'"
            rs = ExecuteSQL(refConn, strSQL, True)
            Using rs
                rs.Read()
                ' Any count above zero means the revision number is already held by another entity
                ' of that class.
                If rs("countit") = 0 Then
                    ExistsSfbRevision = False
                Else
                    ExistsSfbRevision = True
                End If
            End Using
        End Using

    End Function

    Public Function GetNewSfbRevision(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strSfbRegistryKey As String, ByVal dwStartValue As Integer, Optional ByVal fPublicCall As Boolean = False, Optional ByVal statusType As String = "") As Integer
        Dim refConn, rs As Object
        Dim strSQL As String

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Takes the highest PROP_SFBREVISIONNO, read from ValueLong, among the project's
            ' entities whose PROP_SFBCLASS is the given node. There is no status filter, so
            ' deleted entities still hold their numbers.
            strSQL = "SELECT max(ep1.ValueLong) AS MaxRevision FROM EntityProperties ep1, EntityProperties ep2 WHERE ep1.ProjectGUID = '" & SqlEscape(strProjectGUID) & "'" & " AND ep1.ProjectGUID = ep2.ProjectGUID" & " AND ep1.EntityGUID = ep2.EntityGUID" & " AND ep1.PropertyTagCode='PROP_SFBREVISIONNO' " & " AND ep2.PropertyTagCode='PROP_SFBCLASS'" & " AND ep2.ValueNodeKey='" & SqlEscape(strSfbRegistryKey) & "' "
            rs = ExecuteSQL(refConn, strSQL, True)
            Using rs
                rs.Read()
                ' MAX over no rows gives one row holding NULL, so the first entity of a class gets
                ' dwStartValue.
                If IsDBNull(rs.Item("MaxRevision")) Then
                    GetNewSfbRevision = dwStartValue

                ElseIf statusType = "STATUS_REVISION" Or statusType = "STATUS_REVISION_DRAFT" Then
                    GetNewSfbRevision = rs.Item("MaxRevision")
                Else
                    GetNewSfbRevision = rs.Item("MaxRevision") + 1
                End If
            End Using
        End Using

    End Function

    Public Function GetWorkTypes(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String, Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim refConn As Object
        Dim strSQL As String

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Inner joins on both users and on the name and description rows in strLanguageCode
            ' drop any work entity that lacks one of them. The aliases CreatedByUser,
            ' ChangedByUser and EntityName are the columns Entity.p_ReadHeader and
            ' x_InitFromRecordset2 look up.
            strSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2 WHERE E.ProjectGUID = '" & SqlEscape(strProjectGUID) & "' AND E.EntityType = 'ET_WORK' And E.StatusType IN ('STATUS_DRAFT', 'STATUS_OK')AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP1.PropertyTagCode='PROP_NAME' AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP2.PropertyTagCode='PROP_DESCRIPTION' ORDER BY EP1.ValueText ASC "
            GetWorkTypes = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)
        End Using

    End Function
    Public Function GetWorkAndTenderlistTypes(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String, Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim refConn As Object
        Dim strSQL As String

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Same columns, joins and ordering as GetWorkTypes, widened to three entity types.
            strSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2 WHERE E.ProjectGUID = '" & SqlEscape(strProjectGUID) & "' AND (E.EntityType = 'ET_WORK' or E.EntityType = 'ET_TILLAEGFRADRAG' or E.EntityType = 'ET_VARIABLEYDELSER') And E.StatusType IN ('STATUS_DRAFT', 'STATUS_OK')AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP1.PropertyTagCode='PROP_NAME' AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP2.PropertyTagCode='PROP_DESCRIPTION' ORDER BY EP1.ValueText ASC "
            GetWorkAndTenderlistTypes = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)
        End Using

    End Function

    Public Function GetWorkAndDocumentTypes(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String, Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim refConn As DbConnection
        Dim strSQL As String

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Same columns and filters as GetWorkTypes, for work and document entities.
            strSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2 WHERE E.ProjectGUID = '" & SqlEscape(strProjectGUID) & "' AND E.EntityType  IN ('ET_WORK','ET_DOCUMENT') And E.StatusType IN ('STATUS_DRAFT', 'STATUS_OK')AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP1.PropertyTagCode='PROP_NAME' AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP2.PropertyTagCode='PROP_DESCRIPTION' ORDER BY EP1.ValueText ASC "
            GetWorkAndDocumentTypes = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)
        End Using

    End Function


    Public Function GetProjectSubFolder(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String, Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim refConn As DbConnection
        Dim strSQL As String


        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Same listing shape as GetWorkTypes, limited to folder entities of the project.
            strSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2 WHERE E.ProjectGUID = '" & SqlEscape(strProjectGUID) & "' AND E.EntityType = 'ET_FOLDER' And E.StatusType IN ('STATUS_DRAFT', 'STATUS_OK')AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP1.PropertyTagCode='PROP_NAME' AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP2.PropertyTagCode='PROP_DESCRIPTION' ORDER BY EP1.ValueText ASC "
            GetProjectSubFolder = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)
        End Using

    End Function

    Public Function SearchFilesByType(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strLanguageCode As String, ByVal strProjectGUID As String, ByVal strFileExt As String, ByRef dwRecordCount As Object, ByRef dwPageSize As Object, ByVal dwCurrPage As Integer, Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim refConn As Object
        Dim strSQL As String
        Dim dt As DataTable

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Files are found by their PROP_DESCRIPTION text equalling strFileExt. Unlike the
            ' listings above, there is no status or entity type filter.
            strSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2 WHERE E.ProjectGUID = '" & SqlEscape(strProjectGUID) & "'" & " AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP1.PropertyTagCode='PROP_NAME' AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & SqlEscape(strLanguageCode) & "'" & " AND EP2.PropertyTagCode='PROP_DESCRIPTION' AND EP2.ValueText='" & SqlEscape(strFileExt) & "' ORDER BY EP1.ValueText ASC "
            ' dwCurrPage is passed where the other methods pass 0.
            Dim dr As DbDataReader = ReturnDisconnectedSQL(refConn, strSQL, dwCurrPage, 10, -1)
            Using dr
                ' Copying into a DataTable lets the method count the rows and still return a
                ' reader over the in-memory table after dr and the connection are disposed.
                dt = ReaderToDataTable(dr)
                ' The count covers only the rows this call returned: seven rows read gives 7.
                dwRecordCount = dt.Rows.Count
                ' The page size reported to the caller comes from RECORDSET_PAGESIZE, not from the
                ' 10 passed to ReturnDisconnectedSQL.
                dwPageSize = RECORDSET_PAGESIZE

                SearchFilesByType = New DataTableReader(dt)
            End Using
        End Using

    End Function


    Public Function GetFileTypeCount(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim refConn As DbConnection
        Dim strSQL As String
        Dim os As DbDataReader
        Dim retDr As DbDataReader

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Groups the PROP_DESCRIPTION values of ET_FILE rows: three files described as PDF and
            ' one as DOC give (PDF,3) and (DOC,1).
            strSQL = "SELECT ValueText As FileTypeKey, Count(*) As FileCount FROM EntityProperties " & _
            "WHERE PropertyTagCode='PROP_DESCRIPTION' AND EntityType='ET_FILE' AND ProjectGUID='" & _
            SqlEscape(strProjectGUID) & "' GROUP BY ValueText"

            os = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)
            retDr = os
        End Using

        ' retDr is set inside the Using block and returned after the connection has been disposed.
        Return retDr
    End Function

    Public Function CheckEntityExists(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, Optional ByVal fPublicCall As Boolean = False) As Object
        Dim refConn As Object
        Dim strSQL As String
        Dim rs As Object

        refConn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

        Using refConn
            ' Same query and result as the GUID overload of EntityExists: ChangedDate for a stored
            ' entity, DBNull.Value when there is none.
            strSQL = "SELECT ChangedDate FROM Entities Where ProjectGUID='" & SqlEscape(strProjectGUID) & "' AND EntityGUID='" & SqlEscape(strEntityGUID) & "'"
            rs = ReturnDisconnectedSQL(refConn, strSQL, 0, 10, -1)
            Using rs
                If Not rs.Read() Then
                    CheckEntityExists = DBNull.Value
                Else
                    CheckEntityExists = rs("ChangedDate")
                End If
            End Using
        End Using

    End Function
End Class
