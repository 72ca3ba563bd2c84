' Builds SQL over the Entities, EntityProperties, Users and ChildLinks tables and returns the rows
' as data readers. SearchDetails runs one of two searches. The first is a name-based search for
' detail entities linked to a selected child. The second is a property-criteria search that keeps
' only entities meeting every criterion; its rows are copied into a DataTable to report a row
' count. ReadChildEntities and ReadChildEntities2 return one row per property of each child linked
' to a root entity, optionally limited to role types. Each of the three public methods opens its
' own connection through GetConnection, doubles single quotes in values it places in literals, and
' runs its SQL through ReturnDisconnectedSQL. Comma lists become quoted literals through
' p_QuoteValueList and p_UnquoteItem.
Imports log4net

Partial Public Class EntityServices

    ''' -----------------------------------------------------------------------------
    ''' Project	 : KernelData
    ''' Class	 : EntityServices
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Search entities with details.
    ''' </summary>
    '''*****************************************************************************
    Public Function SearchDetails(
                    ByVal strApplication As String, _
                    ByVal strDatabaseGUID As String, _
                    ByVal strProjectGUID As String, _
                    ByVal strUserLogon As String, _
                    ByVal strUserPassword As String, _
                    ByVal strName As String, _
                    ByVal strLanguageCode As String, _
                    ByVal strEntityType As String, _
                    ByVal strSelectedEntityGUID As String, _
                    ByVal vPropSearch As Object, _
                    ByVal strSortPropertyTagCode As String, _
                    ByVal dwCurrPage As Integer, _
                    ByRef dwRecordCount As Object, _
                    ByRef dwPageSize As Object, _
                    Optional ByVal fDescendingSort As Boolean = False, _
                    Optional ByVal fPublicCall As Boolean = False) _
                    As Data.Common.DbDataReader
        ' Everything runs inside Try so that any failure, whether in building the SQL, running the
        ' query or buffering the rows, is logged before being rethrown.
        Try

            Dim k, i As Integer
            Dim strSql As String
            Dim dtbResults As DataTable
            Dim drdResults As Data.Common.DbDataReader
            Dim isMSAccess As String
            Dim strEntityTypeConstraint As String
            Dim strPropertyTagsSelect As String
            Dim strPropertyString As String

            ' Doubling single quotes lets these values sit inside the quoted literals below;
            ' strEntityType is escaped later, where it is used. A % or _ in strName still acts as
            ' a LIKE wildcard in the name filter.
            strProjectGUID = Replace(strProjectGUID, "'", "''")
            strName = Replace(strName, "'", "''")
            strLanguageCode = Replace(strLanguageCode, "'", "''")
            strSelectedEntityGUID = Replace(strSelectedEntityGUID, "'", "''")
            strSortPropertyTagCode = Replace(strSortPropertyTagCode, "'", "''")

            ' Open connection
            ' ***************
            Using AdoDb As Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

                ' A Jet connection string marks an Access database, which gets DISTINCTROW; other
                ' engines get DISTINCT. Only the simple search uses this keyword, and it drops
                ' rows repeated by the cross join with ChildLinks. For example, if two links tie
                ' the same detail to the selected entity, that detail would otherwise come back
                ' twice.
                If InStr(AdoDb.ConnectionString, "Microsoft.Jet") <> 0 Then
                    isMSAccess = "DISTINCTROW"
                Else
                    isMSAccess = "DISTINCT"
                End If

                ' A comma means a list, so "ET_DETAIL, ET_X" becomes In ('ET_DETAIL','ET_X');
                ' otherwise a single equality is used. The simple search also demands
                ' E.EntityType='ET_DETAIL', so it returns rows only when this constraint admits
                ' that type.
                If InStr(strEntityType, ",") > 0 Then
                    strEntityTypeConstraint = "AND E.EntityType In (" & p_QuoteValueList(strEntityType) & ") "
                Else
                    strEntityTypeConstraint = "AND E.EntityType = '" & Replace(strEntityType, "'", "''") & "' "
                End If

                ' If no search properties defined, then make simple search
                ' ********************************************************
                If IsDBNull(vPropSearch) Then

                    ' Both simple queries return entities that are the root of a ChildLinks row
                    ' whose child is the selected entity in the same project. The joins to EP1 and
                    ' EP2 are inner joins, so an entity without both a name and a description in
                    ' the requested language is left out. This branch adds a substring match on
                    ' the name.
                    If Len(strName) > 0 Then
                        strSql = "SELECT " & isMSAccess & " E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, " & _
                                    "E.GuarantyStamp, U1.UserFullname AS CreatedByUser, " & _
                                    "E.ChangedDate, U2.UserFullname AS ChangedByUser, " & _
                                    "EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription " & _
                                    "FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2, ChildLinks CL " & _
                                    "WHERE E.ProjectGUID = '" & strProjectGUID & "' AND " & _
                                            "  U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND " & _
                                            "  EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND " & _
                                                "EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' AND EP1.ValueText Like '%" & strName & "%' AND " & _
                                            "  EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND " & _
                                                "EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' AND " & _
                                            "  CL.RootProjectGUID=E.ProjectGUID AND CL.RootEntityGUID = E.EntityGUID AND " & _
                                                "E.EntityType='ET_DETAIL' AND CL.ChildEntityGUID = '" & strSelectedEntityGUID & "' AND CL.ChildProjectGUID='" & strProjectGUID & "' " & _
                                                strEntityTypeConstraint & _
                                            "ORDER BY EP1.ValueText ASC "
                    Else
                        ' Same query as above, but without the name filter, so every linked detail
                        ' is listed.
                        strSql = "SELECT " & isMSAccess & " E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, " & _
                                    "E.GuarantyStamp, U1.UserFullname AS CreatedByUser, " & _
                                    "E.ChangedDate, U2.UserFullname AS ChangedByUser, " & _
                                    "EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription " & _
                                    "FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2, ChildLinks CL " & _
                                    "WHERE E.ProjectGUID = '" & strProjectGUID & "' AND " & _
                                            "  U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND " & _
                                            "  EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND " & _
                                                "EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' AND " & _
                                            "  EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND " & _
                                                "EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' AND " & _
                                            "  CL.RootProjectGUID=E.ProjectGUID AND CL.RootEntityGUID = E.EntityGUID AND " & _
                                                "E.EntityType='ET_DETAIL' AND CL.ChildEntityGUID = '" & strSelectedEntityGUID & "' AND CL.ChildProjectGUID='" & strProjectGUID & "' " & _
                                                strEntityTypeConstraint & _
                                            "ORDER BY EP1.ValueText ASC "
                    End If
                    ' Both simple queries are ordered ascending by name; fDescendingSort is not
                    ' applied on this path. dwCurrPage is passed through unchanged.
                    drdResults = ReturnDisconnectedSQL(AdoDb, strSql, dwCurrPage, 10, -1)

                Else
                    ' Else make detailled search
                    ' ***************************


                    ' A blank ValueText sorting is replaced by the sort according to name
                    ' *******************************************************************
                    If Len(strSortPropertyTagCode) = 0 Then strSortPropertyTagCode = "PROP_NAME"


                    ' Construct tag/value list
                    ' ************************

                    For k = 1 To UBound(vPropSearch)
                        ' Each criterion is indexed as (1) the field type, (2) the property tag
                        ' code, (3) the comparison code and (4) the value; p_WrapValue takes (1),
                        ' (3) and (4). The tag list gets a trailing comma, which is trimmed after
                        ' the loop.
                        strPropertyTagsSelect = strPropertyTagsSelect & "'" & Replace(CStr(vPropSearch(k)(2)), "'", "''") & "',"
                        ' Each criterion adds "OR (SAPV.PropertyTagCode = 'TAG' AND
                        ' SAPV.SearchValue <test>) ". For example, (type, PROP_NAME, CP_CONTAINS,
                        ' value) yields "OR (SAPV.PropertyTagCode = 'PROP_NAME' AND
                        ' SAPV.SearchValue LIKE " followed by p_WrapValue's text.
                        strPropertyString = strPropertyString & "OR (" & _
                                                                "SAPV.PropertyTagCode = '" & Replace(CStr(vPropSearch(k)(2)), "'", "''") & "' AND " & _
                                                                    "SAPV.SearchValue "
                        ' CP_NOTEMPTY and CP_EMPTY test for null and ignore the criterion's value.
                        ' Every other code appends an operator followed by the text p_WrapValue
                        ' builds from the field type, comparison code and value.
                        Select Case vPropSearch(k)(3)
                            Case "CP_EQUAL"
                                strPropertyString = strPropertyString & "=" & p_WrapValue(vPropSearch(k)(1), vPropSearch(k)(3), vPropSearch(k)(4))
                            Case "CP_CONTAINS"
                                strPropertyString = strPropertyString & "LIKE " & p_WrapValue(vPropSearch(k)(1), vPropSearch(k)(3), vPropSearch(k)(4))
                            Case "CP_NOTEQUAL"
                                strPropertyString = strPropertyString & "<>" & p_WrapValue(vPropSearch(k)(1), vPropSearch(k)(3), vPropSearch(k)(4))
                            Case "CP_LESS"
                                strPropertyString = strPropertyString & "<" & p_WrapValue(vPropSearch(k)(1), vPropSearch(k)(3), vPropSearch(k)(4))
                            Case "CP_EQUALLESS"
                                strPropertyString = strPropertyString & "<=" & p_WrapValue(vPropSearch(k)(1), vPropSearch(k)(3), vPropSearch(k)(4))
                            Case "CP_LARGER"
                                strPropertyString = strPropertyString & ">" & p_WrapValue(vPropSearch(k)(1), vPropSearch(k)(3), vPropSearch(k)(4))
                            Case "CP_EQUALLARGER"
                                strPropertyString = strPropertyString & ">=" & p_WrapValue(vPropSearch(k)(1), vPropSearch(k)(3), vPropSearch(k)(4))
                            Case "CP_NOTEMPTY"
                                strPropertyString = strPropertyString & " IS NOT NULL"
                            Case "CP_EMPTY"
                                strPropertyString = strPropertyString & " IS NULL"
                        End Select
                        strPropertyString = strPropertyString & ") "
                    Next k

                    ' Dropping the first two characters removes the leading "OR": "OR (a) OR (b) "
                    ' becomes " (a) OR (b) ".
                    strPropertyString = Mid(strPropertyString, 3)
                    ' Removes the trailing comma, so "'PROP_A','PROP_B'," becomes
                    ' "'PROP_A','PROP_B'".
                    strPropertyTagsSelect = Left(strPropertyTagsSelect, Len(strPropertyTagsSelect) - 1)

                    ' The array is 1-based, so its upper bound is the number of criteria. It is
                    ' compared with the per-entity match count in the HAVING clause below.
                    i = UBound(vPropSearch)

                    ' The outer query returns the same columns as the simple search, without
                    ' DISTINCT. It is joined to the derived table EFOUND, which holds the GUIDs of
                    ' the entities that met every criterion.
                    strSql = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, U1.UserFullname AS CreatedByUser, " & _
                                               "E.ChangedDate, U2.UserFullname AS ChangedByUser, " & _
                                               "E.GuarantyStamp, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription "

                    strSql = strSql & "FROM Entities E, EntityProperties EP1, EntityProperties EP2, " & _
                                               "Users U1, Users U2,"

                    ' EFOUND is built from the inside out. AEP pairs each entity of the project
                    ' and requested types with the requested tags its type defines, taken from
                    ' EntityPropertyTypes. SAPV adds the stored value of each pair through a LEFT
                    ' JOIN, so a missing property gives a null SearchValue that CP_EMPTY can
                    ' match. EPSORT then attaches the sort property, and grouping counts the
                    ' criteria each entity met.
                    strSql = strSql & "(" & _
                                         "SELECT EPSORT.ValueText AS SortField, SAPV.EntityGUID AS SortEntityGUID, Count(*) " & _
                                         "FROM ( " & _
                                            "SELECT AEP.ProjectGUID, AEP.EntityGUID, AEP.PropertyTagCode, EP.ValueText AS SearchValue " & _
                                            "FROM ( " & _
                                                "SELECT E1.ProjectGUID, E1.EntityGUID, EP1.PropertyTagCode " & _
                                                "FROM Entities AS E1 " & _
                                                "RIGHT JOIN EntityPropertyTypes AS EP1 ON (E1.EntityType=EP1.EntityType) "

                    ' Filtering on E1 columns after the RIGHT JOIN drops property types that no
                    ' entity row matched, so AEP holds only existing entities of this project.
                    strSql = strSql & "WHERE E1.ProjectGUID='" & strProjectGUID & "' "
                    strSql = strSql & "AND   EP1.PropertyTagCode In (" & strPropertyTagsSelect & ") "

                    ' p_QuoteValueList quotes a single type or each type of a comma-separated list.
                    strSql = strSql & "AND   E1.EntityType In (" & p_QuoteValueList(strEntityType) & ") "

                    strSql = strSql & "     ) AS AEP " & _
                                              "LEFT JOIN EntityProperties AS EP ON  (AEP.ProjectGUID = EP.ProjectGUID " & _
                                                                                    "AND AEP.EntityGUID = EP.EntityGUID " & _
                                                                                    "AND AEP.PropertyTagCode = EP.PropertyTagCode) "

                    ' A row survives if the property is absent (null after the LEFT JOIN) or
                    ' stored in the requested language. A property stored only in another language
                    ' drops its row, so that criterion cannot count for the entity.
                    strSql = strSql & "WHERE (EP.LanguageCode Is Null Or EP.LanguageCode='" & strLanguageCode & "') "
                    ' EPSORT joins every property of the entity; the WHERE below narrows it to the
                    ' sort tag, or to null when the entity has no properties.
                    strSql = strSql & "     ) AS SAPV " & _
                                     "LEFT JOIN EntityProperties AS EPSORT ON  (SAPV.ProjectGUID = EPSORT.ProjectGUID AND SAPV.EntityGUID = EPSORT.EntityGUID) "

                    strSql = strSql & "WHERE (EPSORT.LanguageCode IS NULL OR EPSORT.LanguageCode='" & strLanguageCode & "') "

                    ' strSortPropertyTagCode was set to PROP_NAME when blank. Only the sort
                    ' property's value enters the grouping, so each entity forms one group per
                    ' sort value.
                    strSql = strSql & "AND   (EPSORT.PropertyTagCode IS NULL OR  EPSORT.PropertyTagCode='" & strSortPropertyTagCode & "') "

                    ' The criteria are ORed, so a row passes if it meets any one criterion.
                    ' Requiring all of them is left to the HAVING count below.
                    strSql = strSql & "AND (" & strPropertyString & ") "

                    ' An entity passes only when its count of passing rows equals the number of
                    ' criteria. With 3 criteria, an entity that meets 2 has COUNT(*)=2 and is
                    ' dropped; one that meets all 3 is kept.
                    strSql = strSql & "GROUP BY EPSORT.ValueText, SAPV.EntityGUID " & _
                                      "HAVING COUNT(*)=" & CStr(i)
                    strSql = strSql & ") AS EFOUND "

                    ' Each found entity is joined back to its creating and changing users and to
                    ' its name and description in the requested language. As in the simple search,
                    ' these are inner joins, so an entity missing either text is not returned.
                    strSql = strSql & "WHERE EFOUND.SortEntityGUID = E.EntityGUID AND E.ProjectGUID='" & strProjectGUID & "' AND " & _
                                           "  U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND " & _
                                           "  EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND " & _
                                            "EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' AND " & _
                                           "  EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND " & _
                                            "EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' "

                    ' The detailed search is ordered by the entity name column; fDescendingSort
                    ' only chooses the direction.
                    If Not fDescendingSort Then
                        strSql = strSql & " ORDER BY EntityName ASC"
                    Else
                        strSql = strSql & " ORDER BY EntityName DESC"
                    End If

                    ' Same call as the simple search, with the same page and size arguments.
                    drdResults = ReturnDisconnectedSQL(AdoDb, strSql, dwCurrPage, 10, -1)

                End If
                
                ' Prepare results DataTable
                ' *************************
                dtbResults = ReaderToDataTable(drdResults)
                ' The count is the number of rows that came back from ReturnDisconnectedSQL and
                ' were copied into the table, not a total computed in SQL.
                dwRecordCount = dtbResults.Rows.Count
                ' The rows now live in dtbResults, so the reader can be closed. The
                ' DataTableReader returned below reads that table in memory and stays usable after
                ' End Using disposes the connection.
                drdResults.Close()
                ' A fixed page size of 50 is reported to the caller, whatever size was passed to
                ' ReturnDisconnectedSQL.
                dwPageSize = 50

                ' Returning inside Using disposes the connection on the way out; the table reader
                ' does not need it.
                Return New DataTableReader(dtbResults)
            End Using

        Catch ex As Exception
            ' The logger is keyed on the declaring type, and the bare Throw rethrows the original
            ' exception with its stack intact.
            Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
            log.Error(ex)
            Throw
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' Project	 : KernelData
    ''' Class	 : EntityServices
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads all child entities of a given (root-) entity from the database 
    ''' whereof the ChildLink.RoleType matches one in the specified list.
    ''' </summary>
    ''' <param name="strApplication">Path and name of LoupeApp.mdb</param>
    ''' <param name="strDatabaseGUID">GUID of database</param>
    ''' <param name="strUserLogon">User's login</param>
    ''' <param name="strUserPassword">User's password</param>
    ''' <param name="strRootProjectGUID">Project-GUID of the root entity</param>
    ''' <param name="strRootEntityGUID">Entity-GUID of the root entity</param>
    ''' <param name="strRoleKeys">Any of RT_* list or '' for all</param>
    ''' <returns>Read entities as EntityServices_NET.DataReader</returns>
    '''*****************************************************************************
    Public Function ReadChildEntities(ByVal strApplication As String, _
                                    ByVal strDatabaseGUID As String, _
                                    ByVal strUserLogon As String, _
                                    ByVal strUserPassword As String, _
                                    ByVal strRootProjectGUID As String, _
                                    ByVal strRootEntityGUID As String, _
                                    ByVal strRoleKeys As String, _
                                    Optional ByVal fPublicCall As Boolean = False) _
                                As Data.Common.DbDataReader

        Dim drdResults As Data.Common.DbDataReader
        Dim strSql As String

        ' Only the two GUIDs are escaped here; role keys are quoted below. The query yields one
        ' row per property of each child whose link has this root, so a child with five properties
        ' gives five rows. The blob columns and the text that follows them come from
        ' GetBlobFieldFlags for this connection.
        strRootProjectGUID = Replace(strRootProjectGUID, "'", "''")
        strRootEntityGUID = Replace(strRootEntityGUID, "'", "''")

        ' Open connection
        ' ***************
        Using AdoDb = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            ' Create Sql
            ' **********
            strSql = "SELECT E.ProjectGUID, E.EntityGUID, E.EntityType, " & _
                                "E.StatusType, U1.UserFullname As CreatedByUser, E.CreatedDate, " & _
                                "U2.UserFullname As ChangedByUser, E.ChangedDate, E.GuarantyStamp, " & _
                                "P.LanguageCode, P.PropertyTagCode, P.ValueNodeKey, P.ValueLanguageCode, P.ValueProjectGUID, " & _
                                "P.ValueEntityGUID, P.ValueText, P.ValueLong, P.ValueFloat, " & _
                                "P.ValueDateTime, " & GetBlobFieldFlags(AdoDb) & _
                                "FROM  Entities E, ChildLinks C, EntityProperties P, Users U1, Users U2 " & _
                                "WHERE E.ProjectGUID = C.ChildProjectGUID AND E.EntityGUID = C.ChildEntityGUID AND " & _
                                "  U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND " & _
                                "  C.RootProjectGUID = '" & strRootProjectGUID & "' AND " & _
                                        "C.RootEntityGUID ='" & strRootEntityGUID & "' AND " & _
                                "  E.ProjectGUID = P.ProjectGUID AND E.EntityGUID = P.EntityGUID "

            ' An empty strRoleKeys adds no filter, so all roles are read. Without any quote, the
            ' whole string becomes one literal: RT_A becomes 'RT_A', and RT_A,RT_B becomes the
            ' single value 'RT_A,RT_B'. With quotes, it is parsed as a list, so 'RT_A', 'RT_B'
            ' becomes 'RT_A','RT_B'.
            If Len(strRoleKeys) > 0 Then
                If InStr(strRoleKeys, "'") = 0 Then
                    strRoleKeys = "'" & strRoleKeys & "'"
                Else
                    strRoleKeys = p_QuoteValueList(strRoleKeys)
                End If
                strSql = strSql & " AND RoleType In (" & strRoleKeys & ") "
            End If

            ' Ordering by EntityGUID keeps each child's property rows next to each other, so a
            ' caller can group them in one pass.
            strSql = strSql & " ORDER BY E.EntityGUID ASC"

            ' Execute Sql
            ' ***********
            drdResults = ReturnDisconnectedSQL(AdoDb, strSql, 0, 10, -1)

            ' End Using disposes the connection as this Return runs.
            Return drdResults

        End Using

    End Function


    ''' -----------------------------------------------------------------------------
    ''' Project	 : KernelData
    ''' Class	 : EntityServices
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads all child entities of a given (root-) entity as well as their ChildLink.RoleType from the database
    ''' and converts all properties of a given language into the EntityProperty.xx_ValueText form.
    ''' </summary>
    ''' <param name="strApplication">Path and name of LoupeApp.mdb</param>
    ''' <param name="strDatabaseGUID">GUID of database</param>
    ''' <param name="strUserLogon">User's login</param>
    ''' <param name="strUserPassword">User's password</param>
    ''' <param name="strRootProjectGUID">Project-GUID of the root entity</param>
    ''' <param name="strRootEntityGUID">Entity-GUID of the root entity</param>
    ''' <param name="strLanguageCode">Language in which the properties shall be converted</param>
    ''' <param name="strRoleKeys">Any of RT_* list or '' for all</param>
    '''*****************************************************************************
    Public Function ReadChildEntities2(ByVal strApplication As String, _
                                   ByVal strDatabaseGUID As String, _
                                   ByVal strUserLogon As String, _
                                   ByVal strUserPassword As String, _
                                   ByVal strRootProjectGUID As String, _
                                   ByVal strRootEntityGUID As String, _
                                   ByVal strLanguageCode As String, _
                                   ByVal strRoleKeys As String, _
                                   Optional ByVal fPublicCall As Boolean = False) _
                                  As Data.Common.DbDataReader

        Dim drdResults As Data.Common.DbDataReader
        Dim strSql As String

        ' The query matches ReadChildEntities, except that it does not select E.ProjectGUID and
        ' lists ValueTextBlob and ValueByteBlob directly instead of using GetBlobFieldFlags.
        strRootProjectGUID = Replace(strRootProjectGUID, "'", "''")
        strRootEntityGUID = Replace(strRootEntityGUID, "'", "''")

        ' Open connection
        ' ***************
        Using AdoDb = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            ' Create Sql
            ' **********
            strSql = "SELECT E.EntityGUID, E.EntityType, " & _
                                "E.StatusType, E.GuarantyStamp, U1.UserFullname As CreatedByUser, E.CreatedDate, " & _
                                "U2.UserFullname As ChangedByUser, E.ChangedDate, E.GuarantyStamp, " & _
                                "P.LanguageCode, P.PropertyTagCode, P.ValueNodeKey, P.ValueLanguageCode, P.ValueProjectGUID, " & _
                                "P.ValueEntityGUID, P.ValueText, P.ValueLong, P.ValueFloat, " & _
                                "P.ValueDateTime, P.ValueTextBlob, P.ValueByteBlob " & _
                                "FROM  Entities E, ChildLinks C, EntityProperties P, Users U1, Users U2 " & _
                                "WHERE E.ProjectGUID = C.ChildProjectGUID AND E.EntityGUID = C.ChildEntityGUID AND " & _
                                "  U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND " & _
                                "  C.RootProjectGUID = '" & strRootProjectGUID & "' AND " & _
                                        "C.RootEntityGUID ='" & strRootEntityGUID & "' AND " & _
                                "  E.ProjectGUID = P.ProjectGUID AND E.EntityGUID = P.EntityGUID "

            ' Same role-key rule as ReadChildEntities: an empty string means all roles, a string
            ' without quotes becomes one literal, and a string with quotes is parsed as a list.
            If Len(strRoleKeys) > 0 Then
                If InStr(strRoleKeys, "'") = 0 Then
                    strRoleKeys = "'" & strRoleKeys & "'"
                Else
                    strRoleKeys = p_QuoteValueList(strRoleKeys)
                End If
                strSql = strSql & " AND RoleType In (" & strRoleKeys & ") "
            End If

            ' Ordering by EntityGUID groups each child's property rows together.
            strSql = strSql & " ORDER BY E.EntityGUID ASC"

            ' Execute Sql
            ' ***********
            drdResults = ReturnDisconnectedSQL(AdoDb, strSql, 0, 10, -1)

            ' The connection is disposed by End Using as the reader is returned.
            Return drdResults

        End Using

    End Function

    ' Turns a comma-separated list of (optionally quoted) values into a list of SQL string literals.
    Private Shared Function p_QuoteValueList(ByVal strList As String) As String
        ' Split on an empty string gives a single empty item, so the result is '' rather than an
        ' empty list.
        Dim astrItems() As String = Split(strList, ",")
        ' Already-quoted and bare items give the same result. Example: 'a', b ,'it''s' becomes
        ' 'a','b','it''s'.
        For n As Integer = 0 To UBound(astrItems)
            ' Unquoting before escaping keeps already-quoted items from being quoted twice. Inner
            ' quotes are then doubled again for SQL.
            astrItems(n) = "'" & Replace(p_UnquoteItem(astrItems(n)), "'", "''") & "'"
        Next
        ' Items are joined with bare commas; spaces around items were removed by p_UnquoteItem.
        Return Join(astrItems, ",")
    End Function

    ' Trims a list item and, where it is quoted, removes the outer pair of quotes and undoes inner
    ' doubled quotes, as SQL reads them. Requiring at least two characters keeps a lone quote from
    ' being stripped.
    Private Shared Function p_UnquoteItem(ByVal strItem As String) As String
        ' Trimming comes first so that a quoted item with spaces around it, such as "  'x'  ", is
        ' still recognised as quoted.
        strItem = Trim(strItem)
        ' "'it''s'" becomes "it's". A bare item such as b'c is returned unchanged, apart from
        ' trimming.
        If Len(strItem) >= 2 AndAlso Left(strItem, 1) = "'" AndAlso Right(strItem, 1) = "'" Then
            strItem = Replace(Mid(strItem, 2, Len(strItem) - 2), "''", "'")
        End If
        ' The returned text is unescaped; p_QuoteValueList doubles its quotes again before use.
        Return strItem
    End Function


End Class
