Imports System.Data.Common
Imports System.Reflection
Imports CoreLab.MySql
Imports KernelData.Global
Imports Utility

Imports log4net


Partial Public Class EntityServices

    ''' <summary>
    ''' Removes an entity together with its properties and links, and lists the entities recorded as
    ''' revisions of a given entity. DeleteEntityHard opens a connection from GetConnection and runs
    ''' every delete inside one TransactionScope: first property rows that point to the entity or
    ''' belong to it, then ChildLinks rows where it is root or child, and last the Entities row.
    ''' SearchRevisedEntities builds one join query from escaped literals and the helper condition
    ''' builders. It runs the query through ReturnDisconnectedSQL, copies at most 50 rows into a
    ''' DataTable and returns a reader over that table, reporting count and page size through its
    ''' ByRef arguments. Both public methods log any exception with log4net and rethrow it.
    ''' </summary>
    Public Function DeleteEntityHard(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String, strProjectGUID As String, strEntityGUID As String, Optional fPublicCall As Boolean = False) As Boolean
        Try
            Dim snWorkingSet As Boolean = True
            Dim strQuery As String
            Dim snSet As Object
            Dim snSet1 As Object
            'replace quotes for use in sqls
            strProjectGUID = p_EscapeLiteral(strProjectGUID)
            strEntityGUID = p_EscapeLiteral(strEntityGUID)
            ' The connection is late-bound (Object), and the Using block disposes it even when a
            ' delete throws.
            Using cn As Object = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)
                ' Complete is reached only after every delete has succeeded, so an exception
                ' leaves the scope uncompleted.
                Using scope As New TransactionScope(cn)
                    ' Property rows of other entities whose value references this entity are
                    ' removed first; the next statement removes the entity's own properties.
                    strQuery = "DELETE FROM EntityProperties WHERE ValueProjectGUID='" & strProjectGUID & "' AND ValueEntityGUID='" & strEntityGUID & "'"

                    ExecuteSQL(cn, strQuery, False)
                    strQuery = "DELETE FROM EntityProperties WHERE ProjectGUID='" & strProjectGUID & "' AND EntityGUID='" & strEntityGUID & "'"

                    ExecuteSQL(cn, strQuery, False)
                    ' Each pass reads the matching link GUIDs and deletes them, and the flag is
                    ' raised only when at least one row was deleted. For example, a first pass
                    ' that finds 3 links deletes them and repeats, and a second pass that finds 0
                    ' ends the loop.
                    While snWorkingSet = True
                        snWorkingSet = False
                        ' Passing True makes ExecuteSQL return a reader that is walked with Read,
                        ' while False runs a statement without a result.
                        snSet = ExecuteSQL(cn, "SELECT LinkGUID FROM ChildLinks WHERE RootProjectGUID='" & strProjectGUID & "' AND RootEntityGUID='" & strEntityGUID & "'", True)
                        ' The links are read first: the connection runs no other command while a reader is open.
                        Dim colLinks As New Collection
                        Using snSet
                            While snSet.Read
                                colLinks.Add(snSet.Item("LinkGUID"))
                            End While
                        End Using
                        For Each vLinkGUID As Object In colLinks
                            ' The delete is keyed on LinkGUID plus ProjectGUID, so it removes the
                            ' link row however its root columns are set.
                            ExecuteSQL(cn, "DELETE FROM ChildLinks WHERE LinkGUID='" & vLinkGUID & "' AND ProjectGUID='" & strProjectGUID & "'", False)
                            snWorkingSet = True
                        Next
                    End While

                    ' The flag is reset so the child-side loop always runs at least one pass.
                    snWorkingSet = True
                    While snWorkingSet = True
                        snWorkingSet = False
                        ' Same repeat-until-empty scheme as above, this time for links in which
                        ' the entity is the child.
                        snSet1 = ExecuteSQL(cn, "SELECT LinkGUID FROM ChildLinks WHERE ChildProjectGUID='" & strProjectGUID & "' AND ChildEntityGUID='" & strEntityGUID & "'", True)

                        ' The links are read first: the connection runs no other command while a reader is open.
                        Dim colLinks As New Collection
                        Using snSet1
                            While snSet1.Read
                                colLinks.Add(snSet1.Item("LinkGUID"))
                            End While
                        End Using
                        For Each vLinkGUID As Object In colLinks
                            ExecuteSQL(cn, "DELETE FROM ChildLinks WHERE LinkGUID='" & vLinkGUID & "' AND ProjectGUID='" & strProjectGUID & "'", False)
                            snWorkingSet = True
                        Next
                    End While

                    ' The entity row goes last, after every property and link that refers to it.
                    strQuery = "DELETE FROM Entities WHERE ProjectGUID='" & strProjectGUID & "' AND EntityGUID='" & strEntityGUID & "'"

                    ExecuteSQL(cn, strQuery, False)
                    ' Commits the scope; True is the only value returned, because failures leave
                    ' through the rethrow below.
                    scope.Complete()
                    Return True
                End Using
            End Using
        Catch ex As Exception
            ' The logger is named after the declaring class, and Throw rethrows the original
            ' exception with its stack intact.
            Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType)

            log.[Error](ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Backslashes are doubled and single quotes are doubled, so a value cannot end the quoted SQL
    ''' literal it is placed in; for example a\'b becomes a\\''b.
    ''' </summary>
    Private Function p_EscapeLiteral(strValue As String) As String
        Return Replace(Replace(strValue, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Formats a value for a SQL comparison according to field type. Text types are quoted, with %
    ''' wildcards added for CP_CONTAINS (abc becomes '%abc%'). FT_LONG and FT_FLOAT values are
    ''' parsed with Val, which stops at the first character that is not numeric.
    ''' </summary>
    Private Function p_WrapValue(strFieldType As String, strCompareType As String, strValue As Object) As String

        ' Any runtime error jumps to L0, which re-raises it with the same number, source and
        ' description.
        On Error GoTo L0


        If strFieldType <> "FT_LONG" And strFieldType <> "FT_FLOAT" Then

            If strCompareType = "CP_CONTAINS" Then

                strValue = "'%" & strValue & "%'"
            Else

                strValue = "'" & strValue & "'"

            End If

        Else

            ' For FT_LONG, Int drops the fraction and a 0 is prefixed, so "12.7" gives Val 12.7,
            ' then Int 12, then "012".
            If strFieldType = "FT_LONG" Then

                'Negative integers were not handled correctly earlier
                strValue = "0" & Int(Val(strValue))

            Else
                ' For FT_FLOAT the parsed number is kept; for example "3.5kg" gives 3.5.
                strValue = Val(strValue)

            End If

        End If

        ' The Object is returned as a String, so numeric results are converted to text here.
        Return strValue

L0:
        ' Reached only through the error handler, because the normal path returns above.
        Err.Raise(Err.Number, Err.Source, Err.Description)
    End Function

    ''' <summary>
    ''' Searches the input clause for the substrings ET_BUILDINGPART and ET_DETAIL and builds an
    ''' EntityType filter from the ones it finds. InStr matches substrings, so any longer type name
    ''' that contains these texts also counts. The output order follows the checks, not the input.
    ''' </summary>
    Private Function CreateStrCondPart1(ByRef sInput As String) As String
        Dim sCreatedStr As String
        Dim str As String

        If InStr(sInput, "ET_BUILDINGPART") > 0 Then
            ' str starts as Nothing, which VB compares equal to "", so the first match sets the
            ' value instead of adding a comma.
            If str <> "" Then
                str = str & ", 'ET_BUILDINGPART'"
            Else
                str = "'ET_BUILDINGPART'"
            End If
        End If

        If InStr(sInput, "ET_DETAIL") > 0 Then
            If str <> "" Then
                str = str & ", 'ET_DETAIL'"
            Else
                str = "'ET_DETAIL'"
            End If
        End If

        If str <> "" Then
            ' A comma means both types were found, so IN is used. For example, input containing
            ' only ET_DETAIL yields "AND E.EntityType = 'ET_DETAIL' ".
            If InStr(str, ",") > 0 Then
                str = "AND E.EntityType in (" & str & ") "
            Else
                str = "AND E.EntityType = " & str & " "
            End If
        Else
            ' When no type matches, the clause is always false, so appending it with AND matches
            ' no rows.
            str = "AND TRUE = FALSE "
        End If

        sCreatedStr = str

        Return sCreatedStr
    End Function

    ''' <summary>
    ''' Works the same way as CreateStrCondPart1 for six types. For example, input naming ET_WORK
    ''' and ET_FILE yields "AND E.EntityType in ('ET_WORK', 'ET_FILE') ", and input naming none of
    ''' the six yields the always-false clause.
    ''' </summary>
    Private Function CreateStrCondPart2(ByRef sInput As String) As String
        Dim sCreatedStr As String
        Dim str As String

        If InStr(sInput, "ET_DOCUMENT") > 0 Then
            If str <> "" Then
                str = str & ", 'ET_DOCUMENT'"
            Else
                str = "'ET_DOCUMENT'"
            End If
        End If

        If InStr(sInput, "ET_WORK") > 0 Then
            If str <> "" Then
                str = str & ", 'ET_WORK'"
            Else
                str = "'ET_WORK'"
            End If
        End If

        If InStr(sInput, "ET_ROOM") > 0 Then
            If str <> "" Then
                str = str & ", 'ET_ROOM'"
            Else
                str = "'ET_ROOM'"
            End If
        End If

        If InStr(sInput, "ET_CONTACT") > 0 Then
            If str <> "" Then
                str = str & ", 'ET_CONTACT'"
            Else
                str = "'ET_CONTACT'"
            End If
        End If

        If InStr(sInput, "ET_COMPANY") > 0 Then
            If str <> "" Then
                str = str & ", 'ET_COMPANY'"
            Else
                str = "'ET_COMPANY'"
            End If
        End If

        If InStr(sInput, "ET_FILE") > 0 Then
            If str <> "" Then
                str = str & ", 'ET_FILE'"
            Else
                str = "'ET_FILE'"
            End If
        End If

        If str <> "" Then
            If InStr(str, ",") > 0 Then
                str = "AND E.EntityType in (" & str & ") "
            Else
                str = "AND E.EntityType = " & str & " "
            End If
        Else
            str = "AND TRUE = FALSE "
        End If

        sCreatedStr = str

        Return sCreatedStr
    End Function

    ''' <summary>
    ''' Returns an in-memory reader over at most 50 entities whose PROP_PREVIOUSREVISION property
    ''' equals strEntityGUID. It sets dwRecordCount and dwPageSize only when vPropSearch is DBNull.
    ''' </summary>
    Public Function SearchRevisedEntities(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strEntityGUID As String,
                                           strUserLogon As String, strUserPassword As String, strName As String, strSFB As String, strLanguageCode As String,
                                           strEntityType As String, vPropSearch As Object,
                                           strSortPropertyTagCode As String, dwCurrPage As Integer, ByRef dwRecordCount As Object, ByRef dwPageSize As Object,
                                           Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strWorkGUID As String = "",
                                           Optional ByVal strStatusTypes As System.Collections.ArrayList = Nothing, Optional fPublicCall As Boolean = False) As DbDataReader
        

        Try
            Dim dtMaxRecordCount As DataTableReader
            Dim nColumn As Integer

            Dim dtRecordCount As DataTable

            Dim SQLResult As System.Data.Common.DbDataReader

            Dim strCondition0, SQLQuery, strCondPart3 As String
            Dim strCondPart1 As String
            Dim strCondPart2 As String
            Dim strOptimizeFor As String

            Dim fIsAccessDatabase As Boolean

            Dim i As Integer
            Dim dtrNewRow As DataRow
            Dim dtcColumn As DataColumn

            'replace quotes for use in sqls
            strProjectGUID = p_EscapeLiteral(strProjectGUID)
            strEntityGUID = p_EscapeLiteral(strEntityGUID)
            strLanguageCode = p_EscapeLiteral(strLanguageCode)

            ' The NodeTimer wraps the whole search and is disposed when the method returns or
            ' throws.
            Using tmrSearchBox As New NodeTimer

                'get the data condition
                'first part of the condition--------------------------------------------------------------------------------------------

                Using cn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

                    ' Only entities in one of these four status types are returned.
                    strCondPart3 = "AND E.StatusType IN ('STATUS_REVISION_DRAFT','STATUS_REVISION','STATUS_DRAFT', 'STATUS_OK') "

                    ' check if database is used in access or sqlserver 2000
                    If InStr(cn.ConnectionString, "Microsoft.Jet") <> 0 Then
                        strOptimizeFor = "DISTINCTROW"
                        fIsAccessDatabase = False
                    Else
                        strOptimizeFor = "DISTINCT"
                        fIsAccessDatabase = True

                    End If

                    ' prepare entitytype condition to full value
                    If InStr(strEntityType, ",") > 0 Then
                        strCondition0 = "AND E.EntityType In (" & strEntityType & ") "
                    Else
                        If InStr(strEntityType, "'") <> 0 Then
                            strCondition0 = "AND E.EntityType = " & strEntityType & " "
                        Else
                            strCondition0 = "AND E.EntityType = '" & strEntityType & "' "
                        End If
                    End If

                    ' Both helpers read the clause built above, not the raw strEntityType
                    ' argument.
                    strCondPart1 = CreateStrCondPart1(strCondition0)
                    strCondPart2 = CreateStrCondPart2(strCondition0)

                    ' When vPropSearch is not DBNull, no query runs, Nothing is returned and the
                    ' ByRef counts keep their incoming values.
                    If IsDBNull(vPropSearch) = True Then

                        If fIsAccessDatabase = False Then
                            ' The WHERE clause joins the tables, so an entity is listed only if it
                            ' has all four property rows, both user rows and a Registry row for
                            ' its type. Name and previous-revision rows must also be in the
                            ' requested language. Rows are sorted by revision number, then by
                            ' creation date, newest first.
                            SQLQuery = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, E.ChangedDate, EP1.ValueText AS EntityDescription, EP2.ValueText AS EntityName, " &
                                        "EP3.ValueLong, EP4.ValueText, U1.UserFullname AS CreatedByUser, U2.UserFullname AS ChangedByUser " &
                                        "FROM Entities AS E, EntityProperties AS EP1, EntityProperties AS EP2, EntityProperties AS EP3, EntityProperties AS EP4, Users U1, Users U2, Registry R " &
                                        "WHERE E.ProjectGUID='" & strProjectGUID & "' " & strCondPart3 & " And EP1.PropertyTagCode='PROP_PREVIOUSREVISION' And EP1.ValueText='" & strEntityGUID & "' " &
                                        "And EP1.ProjectGUID=E.ProjectGUID And EP1.EntityGUID=E.EntityGUID And EP1.LanguageCode='" & strLanguageCode & "' " &
                                        "And EP2.PropertyTagCode='PROP_NAME' And EP2.ProjectGUID=E.ProjectGUID And EP2.EntityGUID=E.EntityGUID And EP2.LanguageCode='" & strLanguageCode & "' " &
                                        "And EP3.PropertyTagCode='PROP_REVISION_NO' And EP3.ProjectGUID=E.ProjectGUID And EP3.EntityGUID=E.EntityGUID " &
                                        "And EP4.PropertyTagCode='PROP_REVISIONNO' And EP4.ProjectGUID=E.ProjectGUID And EP4.EntityGUID=E.EntityGUID " &
                                        "And U1.UserGUID = E.CreatedBy And U2.UserGUID = E.ChangedBy And E.EntityType = R.NodeKey " &
                                        "ORDER  BY EP3.ValueLong DESC, E.CreatedDate DESC;"
                        Else
                            SQLQuery = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, E.ChangedDate, EP1.ValueText AS EntityDescription, EP2.ValueText AS EntityName, " &
                                        "EP3.ValueLong, EP4.ValueText, U1.UserFullname AS CreatedByUser, U2.UserFullname AS ChangedByUser " &
                                        "FROM Entities AS E, EntityProperties AS EP1, EntityProperties AS EP2, EntityProperties AS EP3, EntityProperties AS EP4, Users U1, Users U2, Registry R " &
                                        "WHERE E.ProjectGUID='" & strProjectGUID & "' " & strCondPart3 & " And EP1.PropertyTagCode='PROP_PREVIOUSREVISION' And EP1.ValueText='" & strEntityGUID & "' " &
                                        "And EP1.ProjectGUID=E.ProjectGUID And EP1.EntityGUID=E.EntityGUID And EP1.LanguageCode='" & strLanguageCode & "' " &
                                        "And EP2.PropertyTagCode='PROP_NAME' And EP2.ProjectGUID=E.ProjectGUID And EP2.EntityGUID=E.EntityGUID And EP2.LanguageCode='" & strLanguageCode & "' " &
                                        "And EP3.PropertyTagCode='PROP_REVISION_NO' And EP3.ProjectGUID=E.ProjectGUID And EP3.EntityGUID=E.EntityGUID " &
                                        "And EP4.PropertyTagCode='PROP_REVISIONNO' And EP4.ProjectGUID=E.ProjectGUID And EP4.EntityGUID=E.EntityGUID " &
                                        "And U1.UserGUID = E.CreatedBy And U2.UserGUID = E.ChangedBy And E.EntityType = R.NodeKey " &
                                        "ORDER  BY EP3.ValueLong DESC, E.CreatedDate DESC;"
                        End If

                        ' The page number comes from the caller, and the result comes back as a
                        ' DataTableReader.
                        dtMaxRecordCount = ReturnDisconnectedSQL(cn, SQLQuery, dwCurrPage, 10, -1)


                        ' 08.03.05 NEW: Limit the number of items that are returned to Max50
                        i = 1
                        dtRecordCount = New DataTable

                        ' VB And does not short-circuit, so Read runs before the counter is
                        ' tested. The counter starts at 1 and rises after each copied row, so the
                        ' test fails at 51 and at most 50 rows are copied.
                        While ((dtMaxRecordCount.Read()) And (i <= 50))

                            'update dtRecordCount table
                            If dtRecordCount.Columns.Count = 0 Then
                                For nColumn = 0 To dtMaxRecordCount.FieldCount - 1
                                    dtRecordCount.Columns.Add(New DataColumn(dtMaxRecordCount.GetName(nColumn), dtMaxRecordCount.GetFieldType(nColumn)))
                                Next
                            End If
                            With dtRecordCount
                                'create a new row in the data table with the properties of the read result
                                dtrNewRow = .NewRow()

                                For Each dtcColumn In .Columns
                                    ' Values are copied by column name, which matches because the
                                    ' columns were taken from this same reader.
                                    dtrNewRow(dtcColumn.ColumnName) = dtMaxRecordCount(dtcColumn.ColumnName)
                                Next

                                'add the new row to the data table
                                .Rows.Add(dtrNewRow)
                            End With

                            i = i + 1
                        End While

                        ' The reader is closed before its rows are counted and returned.
                        dtMaxRecordCount.Close()

                        If dtRecordCount Is Nothing Then
                            dwRecordCount = 0
                        Else
                            ' The count is the number of rows copied, so it never exceeds 50 even
                            ' when more entities match.
                            dwRecordCount = dtRecordCount.Rows.Count
                        End If

                        ' The page size reported to the caller is 50, whatever size was used for
                        ' the query.
                        dwPageSize = 50

                        ' The reader is built over the DataTable, so it stays readable after the
                        ' connection is disposed.
                        SQLResult = New DataTableReader(dtRecordCount)
                    Else
                        SQLResult = Nothing
                    End If

                    ' Returning inside the Using blocks disposes the connection and the timer
                    ' before the caller receives the reader.
                    Return CType(SQLResult, Data.Common.DbDataReader)
                End Using
            End Using
        Catch ex As Exception
            ' The exception is logged under the declaring class and rethrown, so callers never
            ' receive a partial result.
            Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType)

            log.[Error](ex)
            Throw
        End Try
    End Function
    '---------------------------------------------------------------------------

End Class
