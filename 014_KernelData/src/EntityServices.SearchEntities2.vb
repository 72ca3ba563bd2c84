Imports System.Data.Common
Imports System.Runtime.InteropServices

Imports KernelRegistry.EntityServicesHelper
Imports KernelRegistry.LinkServicesHelper
Imports KernelRegistry.DocServicesHelper

Partial Public Class EntityServices

    ''' <summary>
    ''' Finds project entities whose status is OK or draft and returns one page of them as a data
    ''' reader, building a single SQL string by hand from the arguments. When vPropSearch is DBNull,
    ''' the search is by work link, SFB class or name fragment, checked in that order. Otherwise it
    ''' is a property search in which an entity must satisfy every row of vPropSearch. Both paths
    ''' join each entity to its name and description in strLanguageCode and to the full names of its
    ''' creator and last changer. Jet and non-Jet connections get different SQL text, and the
    ''' finished string goes to ReturnDisconnectedSQL with dwCurrPage.
    ''' </summary>
    Public Function SearchEntities2(ByVal strApplication As String, _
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
                                    Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader

        Try
            ' objTimer and objData are both released by their Using blocks on every exit,
            ' including the Return at the end and a rethrown exception.
            Using objTimer As New Utility.NodeTimer()

                Dim lNdx As Integer, rsItem As DbDataReader

                Dim strEntityTypeFilter As String
                Dim strSearchFor As String
                Dim strDistinct As String
                Dim cmSQL As String
                Dim dwUBound As Integer
                Dim strJoinCriteria As String
                Dim strAdditionalFilter As String

                ' objData is disposed as soon as the Return below runs, so rsItem must stay usable
                ' without objData remaining open.
                Using objData = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)
                    ' Each value spliced into a quoted SQL literal has its single quotes doubled
                    ' first, so a name such as O'Brien becomes O''Brien and the literal keeps its
                    ' closing delimiter.
                    strProjectGUID = Replace(strProjectGUID, "'", "''")
                    strLanguageCode = Replace(strLanguageCode, "'", "''")
                    strName = Replace(strName, "'", "''")
                    strSFB = Replace(strSFB, "'", "''")
                    strWorkGUID = Replace(strWorkGUID, "'", "''")
                    strSortPropertyTagCode = Replace(strSortPropertyTagCode, "'", "''")

                    ' Only OK and draft entities are returned. The two property-search queries
                    ' repeat this same condition inline instead of using this variable.
                    strAdditionalFilter = "AND E.StatusType IN ('STATUS_OK','STATUS_DRAFT') "

                    ' InStr returns a position, so any nonzero result counts as True. Jet
                    ' connections get DISTINCTROW and others standard DISTINCT; only the two
                    ' work-link queries use the keyword.
                    If InStr(objData.ConnectionString, "Microsoft.Jet") Then
                        strDistinct = "DISTINCTROW"
                    Else
                        strDistinct = "DISTINCT"
                    End If

                    ' A comma means a list of types, e.g. "TYPE_A,TYPE_B", which p_QuoteValueList
                    ' turns into the contents of an IN list; a single type becomes an equality
                    ' test.
                    If InStr(strEntityType, ",") > 0 Then
                        strEntityTypeFilter = "AND E.EntityType In (" & p_QuoteValueList(strEntityType) & ") "
                    Else
                        ' A single value that already contains a quote is also handed to
                        ' p_QuoteValueList instead of being wrapped in quotes here.
                        If InStr(strEntityType, "'") Then
                            strEntityTypeFilter = "AND E.EntityType = " & p_QuoteValueList(strEntityType) & " "
                        Else
                            strEntityTypeFilter = "AND E.EntityType = '" & strEntityType & "' "
                        End If
                    End If

                    ' DBNull selects the fixed searches; any other value is read below as an array
                    ' of criteria rows.
                    If IsDBNull(vPropSearch) Then
                        ' With a work GUID, an entity qualifies only if a ChildLinks row leads
                        ' from it to a child whose PROP_WORKTYPE property references that work
                        ' entity; strName plays no part on this path.
                        If Len(strWorkGUID) > 0 Then
                            If Len(strSFB) > 0 Then
                                ' Both work-link queries also read the SFB class node key (EP3)
                                ' and revision number (EP4) and sort by class, then revision. An
                                ' entity with no PROP_SFBCLASS or PROP_SFBREVISIONNO row in this
                                ' language therefore drops out of the join. DISTINCT collapses the
                                ' identical rows that would appear once per matching child link.
                                cmSQL = "SELECT " & strDistinct & " E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription, EP3.ValueNodeKey, EP4.ValueLong " & _
                                        "FROM Entities E, EntityProperties EP1, EntityProperties EP2, EntityProperties EP3, EntityProperties EP4, Users U1, Users U2, ChildLinks C1, EntityProperties EP5 " & _
                                        "WHERE E.ProjectGUID = '" & strProjectGUID & "' " & strAdditionalFilter & _
                                        "AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP5.ProjectGUID = E.ProjectGUID AND EP5.ValueEntityGUID = '" & strWorkGUID & "' AND EP5.LanguageCode='" & strLanguageCode & "' AND EP5.PropertyTagCode='PROP_WORKTYPE' " & _
                                        "AND   C1.RootProjectGUID='" & strProjectGUID & "' AND C1.RootEntityGUID=E.EntityGUID AND C1.ChildProjectGUID='" & strProjectGUID & "' AND C1.ChildEntityGUID = EP5.EntityGUID AND C1.ChildProjectGUID= EP5.ProjectGUID " & _
                                        "AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' " & _
                                        "AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' " & _
                                        "AND   EP3.ProjectGUID = E.ProjectGUID AND EP3.EntityGUID = E.EntityGUID AND EP3.LanguageCode='" & strLanguageCode & "' AND EP3.PropertyTagCode='PROP_SFBCLASS' AND EP3.ValueNodeKey = '" & strSFB & "' " & _
                                        "AND   EP4.ProjectGUID = E.ProjectGUID AND EP4.EntityGUID = E.EntityGUID AND EP4.LanguageCode='" & strLanguageCode & "' AND EP4.PropertyTagCode='PROP_SFBREVISIONNO' " & strEntityTypeFilter & _
                                        "ORDER BY EP3.ValueNodeKey ASC, EP4.ValueLong ASC "
                            Else
                                ' Same query without the EP3.ValueNodeKey test, so entities of
                                ' every SFB class are returned.
                                cmSQL = "SELECT " & strDistinct & " E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription, EP3.ValueNodeKey, EP4.ValueLong " & _
                                        "FROM Entities E, EntityProperties EP1, EntityProperties EP2, EntityProperties EP3, EntityProperties EP4, Users U1, Users U2, ChildLinks C1, EntityProperties EP5 " & _
                                        "WHERE E.ProjectGUID = '" & strProjectGUID & "' " & strAdditionalFilter & _
                                        "AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP5.ProjectGUID = E.ProjectGUID AND EP5.ValueEntityGUID = '" & strWorkGUID & "' AND EP5.LanguageCode='" & strLanguageCode & "' AND EP5.PropertyTagCode='PROP_WORKTYPE' " & _
                                        "AND   C1.RootProjectGUID='" & strProjectGUID & "' AND C1.RootEntityGUID=E.EntityGUID AND C1.ChildProjectGUID='" & strProjectGUID & "' AND C1.ChildEntityGUID = EP5.EntityGUID AND C1.ChildProjectGUID= EP5.ProjectGUID " & _
                                        "AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' " & _
                                        "AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' " & _
                                        "AND   EP3.ProjectGUID = E.ProjectGUID AND EP3.EntityGUID = E.EntityGUID AND EP3.LanguageCode='" & strLanguageCode & "' AND EP3.PropertyTagCode='PROP_SFBCLASS' " & _
                                        "AND   EP4.ProjectGUID = E.ProjectGUID AND EP4.EntityGUID = E.EntityGUID AND EP4.LanguageCode='" & strLanguageCode & "' AND EP4.PropertyTagCode='PROP_SFBREVISIONNO' " & strEntityTypeFilter & _
                                        "ORDER BY EP3.ValueNodeKey ASC, EP4.ValueLong ASC "
                            End If
                        Else
                            ' Without a work GUID, the SFB class is matched exactly and results
                            ' are sorted by name; the class column itself is not selected here.
                            If Len(strSFB) > 0 Then
                                cmSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription " & _
                                        "FROM Entities E, EntityProperties EP1, EntityProperties EP2, EntityProperties EP3, Users U1, Users U2 " & _
                                        "WHERE E.ProjectGUID = '" & strProjectGUID & "' " & strAdditionalFilter & _
                                        "AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy " & _
                                        "AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' " & _
                                        "AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' " & _
                                        "AND   EP3.ProjectGUID = E.ProjectGUID AND EP3.EntityGUID = E.EntityGUID AND EP3.LanguageCode='" & strLanguageCode & "' AND EP3.PropertyTagCode='PROP_SFBCLASS' AND EP3.ValueNodeKey = '" & strSFB & "' " & strEntityTypeFilter & _
                                        "ORDER BY EP1.ValueText ASC "
                            Else
                                ' The name is matched as a substring through LIKE '%...%', so
                                ' "pump" matches "Feed pump 2"; any wildcard characters inside
                                ' strName keep their pattern meaning.
                                If Len(strName) > 0 Then
                                    cmSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription " & _
                                            "FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2 " & _
                                            "WHERE E.ProjectGUID = '" & strProjectGUID & "' " & strAdditionalFilter & _
                                            "AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy " & _
                                            "AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' AND EP1.ValueText Like '%" & strName & "%' " & _
                                            "AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' " & strEntityTypeFilter & _
                                            "ORDER BY EP1.ValueText ASC "
                                Else
                                    ' With no work GUID, SFB class or name, every OK or draft
                                    ' entity of the requested types is listed by name.
                                    cmSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription " & _
                                            "FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2 " & _
                                            "WHERE E.ProjectGUID = '" & strProjectGUID & "' " & strAdditionalFilter & _
                                            "AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy " & _
                                            "AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' " & _
                                            "AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' " & strEntityTypeFilter & _
                                            "ORDER BY EP1.ValueText ASC "
                                End If
                            End If
                        End If

                        ' This call passes -1 in the slot where the property search passes
                        ' dwRecordCount, so dwRecordCount is not handed on from this path.
                        rsItem = ReturnDisconnectedSQL(objData, cmSQL, dwCurrPage, 10, -1)
                    Else
                        ' An empty sort tag falls back to sorting by the entity name.
                        If Len(strSortPropertyTagCode) = 0 Then strSortPropertyTagCode = "PROP_NAME"

                        ' Rows are read from index 1 to UBound, so element 0 is never looked at.
                        ' In each row, (1) is the value, (2) the property tag code, (3) the
                        ' comparison code, and (4) is passed along with them to p_WrapValue.
                        For lNdx = 1 To UBound(vPropSearch)
                            Dim strTagCode As String = Replace(vPropSearch(lNdx)(2), "'", "''")
                            ' strSearchFor collects the quoted tag codes for an IN list, e.g.
                            ' 'PROP_NAME','PROP_X', and its trailing comma is removed after the
                            ' loop.
                            strSearchFor = strSearchFor & "'" & strTagCode & "',"
                            ' Each criterion becomes one OR-ed, parenthesised test of a tag code
                            ' against a value. The Jet query compares against the SearchValue
                            ' column of its derived table SAPV; the other provider compares
                            ' against EP.ValueText directly.
                            If InStr(objData.ConnectionString, "Jet") Then
                                strJoinCriteria = strJoinCriteria & "OR (SAPV.PropertyTagCode = '" & strTagCode & "' AND SAPV.SearchValue "
                            Else
                                strJoinCriteria = strJoinCriteria & "OR (EPT.PropertyTagCode = '" & strTagCode & "' AND EP.ValueText "
                            End If
                            ' The comparison code picks the SQL operator, and p_WrapValue supplies
                            ' the right-hand operand.
                            If vPropSearch(lNdx)(3) = "CP_EQUAL" Then
                                strJoinCriteria = strJoinCriteria & "=" & p_WrapValue(vPropSearch(lNdx)(1), vPropSearch(lNdx)(3), vPropSearch(lNdx)(4))
                            ElseIf vPropSearch(lNdx)(3) = "CP_CONTAINS" Then
                                strJoinCriteria = strJoinCriteria & "LIKE " & p_WrapValue(vPropSearch(lNdx)(1), vPropSearch(lNdx)(3), vPropSearch(lNdx)(4))
                            ElseIf vPropSearch(lNdx)(3) = "CP_NOTEQUAL" Then
                                strJoinCriteria = strJoinCriteria & "<>" & p_WrapValue(vPropSearch(lNdx)(1), vPropSearch(lNdx)(3), vPropSearch(lNdx)(4))
                            ElseIf vPropSearch(lNdx)(3) = "CP_LESS" Then
                                strJoinCriteria = strJoinCriteria & "<" & p_WrapValue(vPropSearch(lNdx)(1), vPropSearch(lNdx)(3), vPropSearch(lNdx)(4))
                            ElseIf vPropSearch(lNdx)(3) = "CP_EQUALLESS" Then
                                strJoinCriteria = strJoinCriteria & "<=" & p_WrapValue(vPropSearch(lNdx)(1), vPropSearch(lNdx)(3), vPropSearch(lNdx)(4))
                            ElseIf vPropSearch(lNdx)(3) = "CP_LARGER" Then
                                strJoinCriteria = strJoinCriteria & ">" & p_WrapValue(vPropSearch(lNdx)(1), vPropSearch(lNdx)(3), vPropSearch(lNdx)(4))
                            ElseIf vPropSearch(lNdx)(3) = "CP_EQUALLARGER" Then
                                strJoinCriteria = strJoinCriteria & ">=" & p_WrapValue(vPropSearch(lNdx)(1), vPropSearch(lNdx)(3), vPropSearch(lNdx)(4))
                            ElseIf vPropSearch(lNdx)(3) = "CP_NOTEMPTY" Then
                                ' The two emptiness tests need no operand. Because values are
                                ' outer joined, an entity with no stored row for the tag has a
                                ' null value and satisfies CP_EMPTY.
                                strJoinCriteria = strJoinCriteria & " IS NOT NULL"
                            ElseIf vPropSearch(lNdx)(3) = "CP_EMPTY" Then
                                strJoinCriteria = strJoinCriteria & " IS NULL"
                            End If
                            ' For example, criteria PROP_NAME with CP_CONTAINS and PROP_X with
                            ' CP_EQUAL build "OR (... LIKE ...) OR (... = ...) ".
                            strJoinCriteria = strJoinCriteria & ") "
                        Next
                        ' Mid$ from position 3 drops the leading "OR", leaving a harmless space
                        ' before the first parenthesis.
                        strJoinCriteria = Mid$(strJoinCriteria, 3)
                        ' If vPropSearch has no row above index 0, strSearchFor is empty and Left
                        ' receives -1 and raises an exception, which is logged and rethrown below.
                        strSearchFor = Left(strSearchFor, Len(strSearchFor) - 1)
                        ' Because the criteria are OR-ed, a joined row passes if it meets any one
                        ' of them. Requiring the grouped row count to equal this bound (e.g. 2 for
                        ' two criteria) keeps only entities that produced a passing row for each
                        ' criterion.
                        dwUBound = UBound(vPropSearch)

                        ' For Jet, AEP pairs each entity of the requested types with each searched
                        ' tag code, SAPV attaches the stored value in the requested language or
                        ' null, and EPSORT adds the sort property. Grouping by sort value and
                        ' entity then yields one row per matching entity.
                        If InStr(objData.ConnectionString, "Jet") Then
                            cmSQL = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription "

                            cmSQL = cmSQL & "FROM Entities E, EntityProperties EP1, EntityProperties EP2, Users U1, Users U2,"
                            cmSQL = cmSQL & "("
                            cmSQL = cmSQL & "SELECT EPSORT.ValueText, SAPV.EntityGUID, Count(*) "
                            cmSQL = cmSQL & "FROM ( "
                            cmSQL = cmSQL & "SELECT AEP.ProjectGUID, AEP.EntityGUID, AEP.PropertyTagCode, EP.ValueText AS SearchValue "
                            cmSQL = cmSQL & "FROM ( "
                            cmSQL = cmSQL & "SELECT E1.ProjectGUID, E1.EntityGUID, EP1.PropertyTagCode "
                            cmSQL = cmSQL & "FROM Entities AS E1 "
                            ' The RIGHT JOIN from the tag definitions pairs each entity with each
                            ' searched tag its type defines, so a tag yields a row even when no
                            ' value is stored for it.
                            cmSQL = cmSQL & "RIGHT JOIN EntityPropertyTypes AS EP1 ON (E1.EntityType=EP1.EntityType) "
                            cmSQL = cmSQL & "WHERE E1.ProjectGUID='" & strProjectGUID & "' "
                            cmSQL = cmSQL & "AND   EP1.PropertyTagCode In (" & strSearchFor & ") "
                            cmSQL = cmSQL & "AND   E1.EntityType In (" & p_QuoteValueList(strEntityType) & ") "
                            cmSQL = cmSQL & "     ) AS AEP "
                            cmSQL = cmSQL & "LEFT JOIN EntityProperties AS EP ON  (AEP.ProjectGUID = EP.ProjectGUID "
                            cmSQL = cmSQL & "AND AEP.EntityGUID = EP.EntityGUID "
                            cmSQL = cmSQL & "AND AEP.PropertyTagCode = EP.PropertyTagCode) "
                            ' The null test keeps tags for which the entity has no value row, so
                            ' emptiness criteria can match them.
                            cmSQL = cmSQL & "WHERE (EP.LanguageCode Is Null Or EP.LanguageCode='" & strLanguageCode & "') "
                            cmSQL = cmSQL & "     ) AS SAPV "
                            cmSQL = cmSQL & "LEFT JOIN EntityProperties AS EPSORT ON  (SAPV.ProjectGUID = EPSORT.ProjectGUID AND SAPV.EntityGUID = EPSORT.EntityGUID) "
                            ' EPSORT may be null when the entity lacks the sort property; such
                            ' entities still qualify and sort on a null value.
                            cmSQL = cmSQL & "WHERE (EPSORT.LanguageCode IS NULL OR EPSORT.LanguageCode='" & strLanguageCode & "') "
                            cmSQL = cmSQL & "AND   (EPSORT.PropertyTagCode IS NULL OR  EPSORT.PropertyTagCode='" & strSortPropertyTagCode & "') "
                            cmSQL = cmSQL & "AND (" & strJoinCriteria & ") "
                            ' Grouping on EPSORT.ValueText as well as EntityGUID makes the sort
                            ' value available to the outer ORDER BY.
                            cmSQL = cmSQL & "GROUP BY EPSORT.ValueText, SAPV.EntityGUID "
                            cmSQL = cmSQL & "HAVING COUNT(*)=" & dwUBound
                            cmSQL = cmSQL & ") "
                            cmSQL = cmSQL & "WHERE SAPV.EntityGUID = E.EntityGUID AND E.ProjectGUID='" & strProjectGUID & "' AND   E.StatusType IN ('STATUS_OK','STATUS_DRAFT') AND   U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy AND   EP1.ProjectGUID = E.ProjectGUID AND EP1.EntityGUID = E.EntityGUID AND EP1.LanguageCode='" & strLanguageCode & "' AND EP1.PropertyTagCode='PROP_NAME' AND   EP2.ProjectGUID = E.ProjectGUID AND EP2.EntityGUID = E.EntityGUID AND EP2.LanguageCode='" & strLanguageCode & "' AND EP2.PropertyTagCode='PROP_DESCRIPTION' "

                            ' EntityGUID is a second sort key, so entities with equal sort values
                            ' keep the same relative order on every page.
                            If Not fDescendingSort Then
                                cmSQL = cmSQL & " ORDER BY EPSORT.ValueText ASC, SAPV.EntityGUID ASC "
                            Else
                                cmSQL = cmSQL & " ORDER BY EPSORT.ValueText DESC, SAPV.EntityGUID ASC "
                            End If
                        Else
                            ' The non-Jet query does the whole match in one grouped derived table,
                            ' FOUNDITEM, with the tag filter and language inside the join
                            ' conditions. It then adds the display columns with explicit INNER
                            ' JOINs.
                            cmSQL = ""
                            cmSQL = cmSQL & "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname As CreatedByUser, "
                            cmSQL = cmSQL & "E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription "
                            cmSQL = cmSQL & "FROM  ( "
                            cmSQL = cmSQL & "   SELECT E1.ProjectGUID, E1.EntityGUID "
                            cmSQL = cmSQL & "   FROM Entities AS E1 "
                            ' Putting the language test in the LEFT JOIN condition rather than in
                            ' WHERE keeps entities that lack the property, with a null
                            ' EP.ValueText.
                            cmSQL = cmSQL & "   RIGHT JOIN EntityPropertyTypes AS EPT ON (E1.EntityType=EPT.EntityType AND EPT.PropertyTagCode IN (" & strSearchFor & ")) "
                            cmSQL = cmSQL & "   LEFT  JOIN EntityProperties AS EP ON  (E1.ProjectGUID = EP.ProjectGUID AND E1.EntityGUID = EP.EntityGUID AND EPT.PropertyTagCode = EP.PropertyTagCode AND EP.LanguageCode='" & strLanguageCode & "') "
                            cmSQL = cmSQL & "   WHERE E1.ProjectGUID='" & strProjectGUID & "' "
                            cmSQL = cmSQL & "   AND   E1.EntityType In (" & p_QuoteValueList(strEntityType) & ") "
                            cmSQL = cmSQL & "   AND (" & strJoinCriteria & ") "
                            cmSQL = cmSQL & "   GROUP BY E1.ProjectGUID, E1.EntityGUID "
                            cmSQL = cmSQL & "   HAVING Count(*)=" & dwUBound & ") AS FOUNDITEM "
                            cmSQL = cmSQL & "INNER JOIN Entities E ON (FOUNDITEM.EntityGUID = E.EntityGUID) AND (FOUNDITEM.ProjectGUID = E.ProjectGUID) "
                            ' The INNER JOINs to the name and description rows in this language
                            ' drop any matched entity that has either one missing.
                            cmSQL = cmSQL & "INNER JOIN EntityProperties EP1 ON (E.ProjectGUID = EP1.ProjectGUID AND E.EntityGUID = EP1.EntityGUID AND EP1.PropertyTagCode='PROP_NAME' AND EP1.LanguageCode='" & strLanguageCode & "') "
                            cmSQL = cmSQL & "INNER JOIN EntityProperties EP2 ON (E.ProjectGUID = EP2.ProjectGUID AND E.EntityGUID = EP2.EntityGUID AND EP2.PropertyTagCode='PROP_DESCRIPTION' AND EP2.LanguageCode='" & strLanguageCode & "') "
                            cmSQL = cmSQL & "INNER JOIN Users U1 ON (E.CreatedBy = U1.UserGUID) "
                            cmSQL = cmSQL & "INNER JOIN Users U2 ON (E.ChangedBy = U2.UserGUID) "
                            ' The sort property is left joined, so entities without it still
                            ' appear; where they fall relative to other values depends on how the
                            ' database orders nulls.
                            cmSQL = cmSQL & "LEFT JOIN EntityProperties EP3 ON (E.ProjectGUID = EP3.ProjectGUID AND E.EntityGUID = EP3.EntityGUID AND EP3.PropertyTagCode='" & strSortPropertyTagCode & "' AND EP3.LanguageCode='" & strLanguageCode & "') "
                            cmSQL = cmSQL & "WHERE E.StatusType IN ('STATUS_OK','STATUS_DRAFT') "
                            cmSQL = cmSQL & "ORDER BY EP3.ValueText " & If(fDescendingSort, "DESC ", "ASC ")
                        End If
                        ' Unlike the fixed-search path, this call passes dwRecordCount through to
                        ' ReturnDisconnectedSQL, again with dwCurrPage and the literal 10.
                        rsItem = ReturnDisconnectedSQL(objData, cmSQL, dwCurrPage, 10, dwRecordCount)

                    End If
                    Return rsItem
                End Using
            End Using
        Catch ex As Exception
            ' The logger is named after the declaring class. Throw without an argument rethrows
            ' the same exception with its original stack trace, so callers still see the failure.
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType)
            log.Error(ex)
            Throw
        End Try
    End Function

End Class
