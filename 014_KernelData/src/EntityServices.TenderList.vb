' Builds and runs read-only SQL queries for a tender list of building parts and details in one
' project. SearchTenderList returns a page of summary rows, GetTenderListProperties returns one
' entity's priced properties plus its enterprise name, and GetTenderListPropScopeAndLocation
' returns that entity's scope-and-location text. Each method opens its own connection through
' GetConnection and builds its SQL by concatenating caller values with single quotes doubled. It
' then hands the text to ReturnDisconnectedSQL with a page size of 10. All three start from the
' entity's RL_WORKDESCR child link, so the search's optional ScopeAndLocation column and the
' scope-and-location call read the same chapter text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports COH = KernelData.CacheObjectHandling
Imports log4net

Partial Public Class EntityServices

#Region " =====> Public Methods for manipulating entities in the database <===== "

    ''' <summary>
    ''' Returns one page of tender rows for strProjectGUID, restricted to ET_BUILDINGPART and
    ''' ET_DETAIL entities whose status is in strStatusType. With the default empty strStatusType
    ''' the IN list is just '', so the caller must pass statuses to get rows. The page is dwCurrPage
    ''' with a fixed size of 10, and dwRecordCount is passed by reference to ReturnDisconnectedSQL.
    ''' </summary>
    Public Function SearchTenderList( _
                                        ByVal strApplication As String, _
                                        ByVal strDatabaseGUID As String, _
                                        ByVal strProjectGUID As String, _
                                        ByVal strUserLogon As String, _
                                        ByVal strUserPassword As String, _
                                        ByVal strName As String, _
                                        ByVal strSFB As String, _
                                        ByVal strLanguageCode As String, _
                                        ByVal strEntityType As String, _
                                        ByVal vPropSearch As Object, _
                                        ByVal strSortPropertyTagCode As String, _
                                        ByVal dwCurrPage As Integer, _
                                        ByRef dwRecordCount As Object, _
                                        ByRef dwPageSize As Object, _
                                        Optional ByVal fDescendingSort As Boolean = False, _
                                        Optional ByVal strWorkGUID As String = "", _
                                        Optional ByVal strStatusType As String = "", _
                                        Optional ByVal fPublicCall As Boolean = False, _
                                        Optional ByVal bIncludeScopeAndLocation As Boolean = False) As System.Data.Common.DbDataReader

        ' Any failure while connecting, building or running the query is logged and rethrown, so
        ' callers still see the original exception.
        Try

            ' fPublicCall is the only optional GetConnection argument supplied. The Using block
            ' disposes the connection when the block exits, whether normally or through the Catch.
            Using objConnection = KernelData.modDataLayerFunctions.GetConnection(strApplication, strDatabaseGUID, , , , , , , , , fPublicCall)

                Dim strSQL As String
                Dim strSubTable As String
                Dim strSelect As String
                '
                If bIncludeScopeAndLocation Then
                    ' The fragment joins from the work description child CL to its own children
                    ' CL2, and an inner join keeps only those with a DT_CP_EXTENT node.
                    ' PROP_CHAPTERTEXT is then left-joined from such a child. The fragment is
                    ' built the same way whether or not the flag is set, so a tender without such
                    ' a child is dropped either way, and one with several such children appears
                    ' once per child. The trailing INNER JOIN links the fragment to the Registry
                    ' join appended after it.
                    strSubTable = "ChildLinks CL2 On (CL2.RootProjectGUID = CL.ChildProjectGuid) AND (CL2.RootEntityGUID = CL.ChildEntityGuid)" & _
                                  " INNER JOIN EntityProperties EP11 on (EP11.ProjectGUID = CL2.ChildProjectGUID)" & _
                                  " AND (EP11.EntityGUID = CL2.ChildEntityGUID) AND (EP11.ValueNodeKey = 'DT_CP_EXTENT')" & _
                                  " LEFT JOIN EntityProperties EP12 on (EP12.ProjectGUID = CL2.ChildProjectGUID)" & _
                                  " AND (EP12.EntityGUID = CL2.ChildEntityGUID) AND (EP12.PropertyTagCode = 'PROP_CHAPTERTEXT')" & _
                                  " INNER JOIN "
                    ' The flag only decides whether EP12's chapter text is returned as a
                    ' ScopeAndLocation column. The leading comma lets it follow the last fixed
                    ' column directly.
                    strSelect = ", EP12.ValueTextBlob AS 'ScopeAndLocation' "
                Else
                    strSubTable = "ChildLinks CL2 On (CL2.RootProjectGUID = CL.ChildProjectGuid) AND (CL2.RootEntityGUID = CL.ChildEntityGuid)" & _
                                  " INNER JOIN EntityProperties EP11 on (EP11.ProjectGUID = CL2.ChildProjectGUID)" & _
                                  " AND (EP11.EntityGUID = CL2.ChildEntityGUID) AND (EP11.ValueNodeKey = 'DT_CP_EXTENT')" & _
                                  " LEFT JOIN EntityProperties EP12 on (EP12.ProjectGUID = CL2.ChildProjectGUID)" & _
                                  " AND (EP12.EntityGUID = CL2.ChildEntityGUID) AND (EP12.PropertyTagCode = 'PROP_CHAPTERTEXT')" & _
                                  " INNER JOIN "
                    strSelect = ""
                End If
                '
                If InStr(objConnection.ConnectionString, "Microsoft.Jet") = 0 Then
                    ' InStr returns 0 when the connection string does not mention Microsoft.Jet,
                    ' so every other provider gets this fuller query. Name and description are
                    ' inner joins, so an entity lacking either in strLanguageCode is excluded.
                    ' Each priced or SFB property is a separate LEFT JOIN on its tag and comes
                    ' back null when absent.
                    strSQL = "         SELECT  E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS 'CreatedByUser', E.ChangedDate," & _
                                 "                  U2.UserFullname AS 'ChangedByUser', EP7.ValueText AS 'SfbNo', EP7A.ValueText AS 'SfbRevNo', EP1.ValueText AS 'EntityName'," & _
                                 "                  EP2.ValueText AS 'EntityDescription', EP8.ValueText as 'Amount', EP3.ValueText AS 'VSPrice', EP4.ValueText AS 'UnitPrice', EP4A.ValueText AS 'Unit'," & _
                                 "                  EP5.ValueText AS 'ExpPrice1', EP6.ValueText AS 'ExpPrice2', EP9A.ValueText as 'WorkDesc_Name', RL.NodeText as 'Entreprise_Name' " & strSelect & _
                                 "         FROM    Entities E INNER JOIN" & _
                                 "                  Users U1 ON E.CreatedBy = U1.UserGUID INNER JOIN" & _
                                 "                  Users U2 ON E.ChangedBy = U2.UserGUID INNER JOIN" & _
                                 "                  EntityProperties EP1 ON E.ProjectGUID = EP1.ProjectGUID AND E.EntityGUID = EP1.EntityGUID INNER JOIN" & _
                                 "                  EntityProperties EP2 ON E.ProjectGUID = EP2.ProjectGUID AND E.EntityGUID = EP2.EntityGUID LEFT JOIN" & _
                                 "                  EntityProperties EP3 ON E.ProjectGUID = EP3.ProjectGUID AND E.EntityGUID = EP3.EntityGUID AND (EP3.PropertyTagCode = 'PROP_VSPRICE') LEFT JOIN" & _
                                 "                  EntityProperties EP4 ON E.ProjectGUID = EP4.ProjectGUID AND E.EntityGUID = EP4.EntityGUID AND (EP4.PropertyTagCode = 'PROP_UNITPRICE') LEFT JOIN" & _
                                 "                  EntityProperties EP4A ON E.ProjectGUID = EP4A.ProjectGUID AND E.EntityGUID = EP4A.EntityGUID AND (EP4A.PropertyTagCode = 'PROP_QTYUNIT') LEFT JOIN" & _
                                 "                  EntityProperties EP5 ON E.ProjectGUID = EP5.ProjectGUID AND E.EntityGUID = EP5.EntityGUID AND (EP5.PropertyTagCode = 'PROP_EXPPRICEA') LEFT JOIN" & _
                                 "                  EntityProperties EP6 ON E.ProjectGUID = EP6.ProjectGUID AND E.EntityGUID = EP6.EntityGUID AND (EP6.PropertyTagCode = 'PROP_EXPPRICEB') LEFT JOIN" & _
                                 "                  EntityProperties EP7 ON E.ProjectGUID = EP7.ProjectGUID AND E.EntityGUID = EP7.EntityGUID AND (EP7.PropertyTagCode = 'PROP_SFBCLASS') LEFT JOIN" & _
                                 "                  EntityProperties EP7A ON E.ProjectGUID = EP7A.ProjectGUID AND E.EntityGUID = EP7A.EntityGUID AND (EP7A.PropertyTagCode = 'PROP_SFBREVISIONNO') LEFT JOIN" & _
                                 "                  EntityProperties EP8 ON E.ProjectGUID = EP8.ProjectGUID AND E.EntityGUID = EP8.EntityGUID AND (EP8.PropertyTagCode = 'PROP_UNITQUANTITY') INNER JOIN" & _
                                 "                  ChildLinks CL ON E.ProjectGUID = CL.RootProjectGUID AND E.EntityGUID = CL.RootEntityGUID AND CL.RoleType = 'RL_WORKDESCR' INNER JOIN "
                    ' From the work description, EP9 finds the PROP_WORKTYPE reference and EP10
                    ' finds the referenced entity's PROP_ENTERPRISE node. RL translates that node
                    ' into strLanguageCode. E2 is the referenced entity itself, and EP9A's name is
                    ' only joined when E2 is not STATUS_DELETED, so WorkDesc_Name is null for a
                    ' deleted work type. Entreprise_Name is null when the node has no text in the
                    ' requested language.
                    strSQL = strSQL & strSubTable & _
                                 "        Registry R ON E.EntityType = R.NodeKey LEFT OUTER JOIN" & _
                                 "                  EntityProperties EP9 ON CL.ChildProjectGUID = EP9.ProjectGUID AND CL.ChildEntityGUID = EP9.EntityGUID AND EP9.PropertyTagCode = 'PROP_WORKTYPE' LEFT JOIN" & _
                                 "                  EntityProperties EP10 ON EP9.ValueProjectGUID = EP10.ProjectGUID AND EP9.ValueEntityGUID = EP10.EntityGUID AND EP10.PropertyTagCode = 'PROP_ENTERPRISE' LEFT join" & _
                                 "                  Entities E2 ON EP9.ValueProjectGUID = E2.ProjectGUID AND EP9.ValueEntityGUID = E2.EntityGUID LEFT OUTER JOIN" & _
                                 "                  EntityProperties EP9A ON EP9.ValueProjectGUID = EP9A.ProjectGUID AND EP9.ValueEntityGUID = EP9A.EntityGUID AND " & _
                                 "                  EP9A.PropertyTagCode = 'PROP_NAME' and (E2.StatusType <> 'STATUS_DELETED' OR E2.StatusType IS NULL) LEFT OUTER JOIN" & _
                                 "                  RegistryLanguage RL ON EP10.ValueNodeKey = RL.NodeKey AND RL.LanguageCode = '" & VB.Replace(strLanguageCode, "'", "''") & "'" & _
                                 "          WHERE   (E.ProjectGUID = '" & VB.Replace(strProjectGUID, "'", "''") & "') AND (E.StatusType IN (" & QuoteTenderStatusList(strStatusType) & ")) AND" & _
                                 "                  (EP1.LanguageCode = '" & VB.Replace(strLanguageCode, "'", "''") & "') AND (EP1.PropertyTagCode = 'PROP_NAME') AND (EP2.LanguageCode = '" & VB.Replace(strLanguageCode, "'", "''") & "') AND" & _
                                 "                  (EP2.PropertyTagCode = 'PROP_DESCRIPTION') AND (E.EntityType IN ('ET_BUILDINGPART', 'ET_DETAIL'))" & _
                                 "                  "
                    ' Rows are ordered by enterprise key descending, then by the registry sort
                    ' order of the entity type. Ties are broken by the work type text, then the
                    ' description and then the name.
                    strSQL = strSQL & _
                                 "                                  ORDER BY EP10.ValueNodeKey desc, R.NodeSortOrder, EP9.ValueText, EP2.ValueText, EP1.ValueText "

                Else
                    ' The Jet query returns only identity, audit, name and description columns,
                    ' with no prices, work description, enterprise or scope data. It uses comma
                    ' joins with every condition in the WHERE clause, and the name and description
                    ' rows are matched on language code 'DK'.
                    strSQL = "SELECT E.ProjectGUID, E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser," & _
                             " E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription" & _
                             " FROM Entities AS E, EntityProperties AS EP1, EntityProperties AS EP2, Users AS U1, Users AS U2, Registry AS R" & _
                             " WHERE E.ProjectGUID = '" & VB.Replace(strProjectGUID, "'", "''") & "' AND E.StatusType IN (" & QuoteTenderStatusList(strStatusType) & ") AND" & _
                             "       U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND" & _
                             "       EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='DK' AND EP1.PropertyTagCode='PROP_NAME' AND" & _
                             "       EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='DK' AND EP2.PropertyTagCode='PROP_DESCRIPTION' AND" & _
                             "       E.EntityType = R.NodeKey AND E.EntityType In ('ET_BUILDINGPART','ET_DETAIL')" & _
                             " ORDER BY R.NodeSortOrder, EP2.ValueText, EP1.ValueText "
                End If
                '
                SearchTenderList = ReturnDisconnectedSQL(objConnection, strSQL, dwCurrPage, 10, dwRecordCount)
            End Using

        Catch ex As Exception
            ' The logger is keyed to the declaring type of the running method, so entries are
            ' grouped under this class.
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
            log.Error(ex)
            ' A bare Throw rethrows the same exception with its original stack trace.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns the properties of one entity as rows of PropertyTagCode and value columns, so the
    ''' caller reads each value by its tag rather than by column. Unlike the search, it has no Try
    ''' block, so failures reach the caller without being logged here.
    ''' </summary>
    Public Function GetTenderListProperties(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strEntityGUID As String,
                                                strLanguageCode As String, strUserLogon As String, strUserPassword As String, strSortPropertyTagCode As String,
                                                ByRef dwRecordCount As Object, Optional fDescendingSort As Boolean = False,
                                                Optional fPublicCall As Boolean = False) As System.Data.Common.DbDataReader

        Using objConnection = KernelData.modDataLayerFunctions.GetConnection(strApplication, strDatabaseGUID, , , , , , , , , fPublicCall)
            ' currentPage is never assigned, so page 0 is what goes to ReturnDisconnectedSQL.
            Dim currentPage As Integer

            ' The first SELECT returns the ten listed property tags in strLanguageCode, but only
            ' while the entity is not STATUS_DELETED. The second SELECT adds a synthetic row
            ' tagged Entreprise_Name, reached through the same RL_WORKDESCR, PROP_WORKTYPE and
            ' PROP_ENTERPRISE chain as the search. Its translated text goes in the ValueText
            ' column and an empty string goes in ValueTextBlob. Column names come from the first
            ' SELECT, and UNION drops exact duplicate rows.
            Dim strSQL = "Select PropertyTagCode, ValueText, ValueTextBlob, ValueProjectGUID, ValueEntityGUID From EntityProperties EP " &
                        "inner join entities e on e.projectguid = EP.ProjectGUID and e.entityguid =  EP.EntityGUID " &
                        "Where " &
                        "EP.ProjectGUID = '" & VB.Replace(strProjectGUID, "'", "''") & "' AND EP.EntityGUID = '" & VB.Replace(strEntityGUID, "'", "''") & "' " &
                        " AND EP.LanguageCode = '" & VB.Replace(strLanguageCode, "'", "''") & "' AND " &
                        "      EP.PropertyTagCode in ('PROP_NAME', 'PROP_DESCRIPTION', 'PROP_VSPRICE', 'PROP_UNITPRICE', 'PROP_EXPPRICEA', 'PROP_EXPPRICEB', 'PROP_SFBCLASS', 'PROP_SFBREVISIONNO', 'PROP_UNITQUANTITY', 'PROP_QTYUNIT') " &
                        " and e.statustype <> 'STATUS_DELETED' " &
                        "UNION " &
                        "Select 'Entreprise_Name' as PropertyTagCode, RL.NodeText as EnterpriseName, '', EP1.ValueProjectGUID, EP1.ValueEntityGUID From ChildLinks CL, " &
                        " EntityProperties EP1, EntityProperties EP2, RegistryLanguage RL Where " &
                        "      (CL.RootProjectGUID = '" & VB.Replace(strProjectGUID, "'", "''") & "') AND (CL.RootEntityGUID = '" & VB.Replace(strEntityGUID, "'", "''") & "') AND (CL.RoleType = 'RL_WORKDESCR') AND " &
                        "      (CL.ChildProjectGUID = EP1.ProjectGUID) AND (CL.ChildEntityGUID = EP1.EntityGUID) AND (EP1.PropertyTagCode = 'PROP_WORKTYPE') AND " &
                        "      (EP1.ValueProjectGUID = EP2.ProjectGUID) AND (EP1.ValueEntityGUID = EP2.EntityGUID) AND (EP2.PropertyTagCode = 'PROP_ENTERPRISE') AND " &
                        "      (RL.NodeKey = EP2.ValueNodeKey) AND (RL.LanguageCode = '" & VB.Replace(strLanguageCode, "'", "''") & "') "

            Return ReturnDisconnectedSQL(objConnection, strSQL, currentPage, 10, dwRecordCount)

        End Using

    End Function
    'tenderlist scope and location
    Public Function GetTenderListPropScopeAndLocation(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strEntityGUID As String,
                                                strLanguageCode As String, strUserLogon As String, strUserPassword As String, strSortPropertyTagCode As String,
                                                ByRef dwRecordCount As Object, Optional fDescendingSort As Boolean = False,
                                                Optional fPublicCall As Boolean = False) As System.Data.Common.DbDataReader

        ' Returns rows tagged ScopeAndLocation holding the PROP_CHAPTERTEXT text and blob of each
        ' DT_CP_EXTENT child under the entity's work description. This is the same chain the
        ' search joins when bIncludeScopeAndLocation is set.
        Using objConnection = KernelData.modDataLayerFunctions.GetConnection(strApplication, strDatabaseGUID, , , , , , , , , fPublicCall)
            Dim currentPage As Integer

            ' All joins here are inner, so a DT_CP_EXTENT child without chapter text yields no
            ' row. The search, by contrast, still lists the tender and leaves ScopeAndLocation
            ' null.
            Dim strSQL = "Select 'ScopeAndLocation' as 'PropertyTagCode', EP2.ValueText, EP2.ValueTextBlob " &
                        "From ChildLinks CL, ChildLinks CL2, EntityProperties EP1, EntityProperties EP2 " &
                        "Where " &
                        "      (CL.RootProjectGUID = '" & VB.Replace(strProjectGUID, "'", "''") & "') AND (CL.RootEntityGUID = '" & VB.Replace(strEntityGUID, "'", "''") & "') AND (CL.RoleType = 'RL_WORKDESCR') AND " &
                        "      (CL.ChildProjectGUID = CL2.RootProjectGUID) AND (CL.ChildEntityGUID = CL2.RootEntityGUID) AND " &
                        "      (CL2.ChildProjectGUID = EP1.ProjectGUID) AND (CL2.ChildEntityGUID = EP1.EntityGUID) AND (EP1.ValueNodeKey = 'DT_CP_EXTENT') AND " &
                        "      (CL2.ChildProjectGUID = EP2.ProjectGUID) AND (CL2.ChildEntityGUID = EP2.EntityGUID) AND (EP2.PropertyTagCode = 'PROP_CHAPTERTEXT') "

            ' As in GetTenderListProperties, the unassigned currentPage sends page 0 with a page
            ' size of 10.
            Return ReturnDisconnectedSQL(objConnection, strSQL, currentPage, 10, dwRecordCount)

        End Using

    End Function
#End Region  'Methods Public

    ''' <summary>
    ''' Turns a comma-separated status list into quoted SQL literals for an IN clause. For example,
    ''' "STATUS_A, 'STATUS_B'" becomes "'STATUS_A','STATUS_B'". Null, empty or all-blank input
    ''' becomes '', which matches no status.
    ''' </summary>
    Private Shared Function QuoteTenderStatusList(ByVal strList As String) As String
        ' OrElse short-circuits, so Trim is never called on Nothing.
        If String.IsNullOrEmpty(strList) OrElse strList.Trim().Length = 0 Then Return "''"
        ' Items are split on every comma, with no special handling for commas inside quotes. An
        ' empty item survives as a literal, so "A,,B" becomes "'A','','B'".
        Dim arrParts As String() = strList.Split(","c)
        For i As Integer = 0 To arrParts.Length - 1
            Dim strItem As String = arrParts(i).Trim()
            If strItem.Length >= 2 AndAlso strItem.StartsWith("'") AndAlso strItem.EndsWith("'") Then
                strItem = strItem.Substring(1, strItem.Length - 2).Replace("''", "'")
            End If
            ' Doubling any remaining single quote keeps each item inside its own SQL literal when
            ' it is concatenated into the IN clause.
            arrParts(i) = "'" & strItem.Replace("'", "''") & "'"
        Next
        Return String.Join(",", arrParts)
    End Function

End Class       'EntityServices
