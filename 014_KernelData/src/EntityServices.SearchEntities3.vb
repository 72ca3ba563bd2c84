Imports System.Data.SqlClient
Imports Utility.DatabaseSupport
Imports CoreLab.MySql
Imports System.Reflection

Imports System.Xml.XPath
Imports System.Guid
Imports Utility

Partial Public Class EntityServices

    ''' <summary>
    ''' Returns one page of entities as a DataTableReader. When vPropSearch is DBNull, the method
    ''' builds one SQL statement from the filters in this order: work GUID first, then SFB, then
    ''' name, then no filter. Each filter has a Jet form and a non-Jet form. Otherwise the search is
    ''' handed to SearchEntities2. Either way, the full result is read here. The method skips the
    ''' earlier pages at 50 rows each, copies up to 50 rows into a new DataTable, and counts the
    ''' remaining rows to fill dwRecordCount. Any exception is logged and rethrown.
    ''' </summary>
    Public Function SearchEntities3(ByVal strApplication As String,
                                    ByVal strDatabaseGUID As String,
                                    ByVal strProjectGUID As String,
                                    ByVal strUserLogon As String,
                                    ByVal strUserPassword As String,
                                    ByVal strName As String,
                                    ByVal strSFB As String,
                                    ByVal strLanguageCode As String,
                                    ByVal strEntityType As String,
                                    ByVal vPropSearch As Object,
                                    ByVal strSortPropertyTagCode As String,
                                    ByVal dwCurrPage As Integer,
                                    ByRef dwRecordCount As Object,
                                    ByRef dwPageSize As Object,
                                   Optional ByVal fDescendingSort As Boolean = False,
                                   Optional ByVal strWorkGUID As String = "",
                                   Optional ByVal strStatusTypes As ArrayList = Nothing,
                                   Optional ByVal fPublicCall As Boolean = False) As Common.DbDataReader
        ' *********************************************************************************
        '  Description:	Search entities. Returns sub recordset
        '  Returns:		recordset of entities
        '  Modified:	28-07-2014
        '               - Adding new parameter name strWorkGUID
        '               09-10-2014
        '               - Change filter condition
        '               15-05-2016 - Added option to search ALL status types, not only STATUS_OK and STATUS_DRAFT
        ' *********************************************************************************

        Try
            ' Both Using blocks dispose their objects whether the method returns normally or
            ' throws. The result is returned from inside them, so disposal happens after the
            ' DataTableReader has been built.
            Using oNodeTimer As New Utility.NodeTimer()
                ' Only strApplication, strDatabaseGUID and fPublicCall vary here. Every other
                ' argument is fixed. The connection is typed as Object, so its ConnectionString is
                ' read late-bound below.
                Using oADODBConnection As Object = modDataLayerFunctions.GetConnection(
                    strApplication,
                    strDatabaseGUID,
                    "",
                    "",
                    "",
                    False,
                    "",
                    "",
                    -1,
                    "",
                    fPublicCall)

                    'Do the search

                    Dim iSearchPageSize As Integer = 10


                    ' This variable has two jobs. It first counts down the rows to skip for
                    ' earlier pages, and then counts from 1 the rows taken into the current page.
                    Dim lCurrentRecord As Integer
                    ' This holds the complete result, whichever path produced it. It is read
                    ' forward only, so skipping, copying and counting must happen in that order.
                    Dim rsInitial As System.Data.DataTableReader
                    ' This is the in-memory copy of the requested page. Its columns are created
                    ' from the first row read.
                    Dim rsSub As Data.DataTable


                    ' The text starts with "AND E.EntityType" and ends with a space. Several
                    ' statements append "ORDER BY" straight after it, so that trailing space is
                    ' required.
                    Dim sEntity As String
                    Dim sEntityCondPart1 As String
                    Dim sEntityCondPart2 As String
                    Dim sDistinct As String
                    ' This flag is True for non-Jet connections, where the statements use explicit
                    ' JOIN syntax. It is False for Jet, where the statements use comma joins.
                    Dim fNoPropertiesSearch As Boolean
                    Dim oStatusEnum As IEnumerator
                    Dim sStatusList As String
                    ' The status condition is inserted directly after the ProjectGUID test in
                    ' every statement built here.
                    Dim sStatusCond As String
                    Dim sStatement As String

                    ' Escape quotes in values that are placed inside SQL string literals
                    strName = Replace(strName, "'", "''")
                    ' Escaping happens once, before any branch uses these values, so every literal
                    ' below receives doubled quotes. For example, O'Brien becomes O''Brien. The
                    ' same escaped values are also passed to SearchEntities2 at the delegation
                    ' call. In strName, the % and _ characters are left as they are, so they still
                    ' act as LIKE wildcards in the name search.
                    strSFB = Replace(strSFB, "'", "''")
                    strLanguageCode = Replace(strLanguageCode, "'", "''")
                    strProjectGUID = Replace(strProjectGUID, "'", "''")
                    strWorkGUID = Replace(strWorkGUID, "'", "''")

                    ' Build status condition
                    If strStatusTypes Is Nothing Then
                        ' No list and an empty list both fall back to the same two default
                        ' statuses. The default condition ends with a space.
                        sStatusCond = "AND E.StatusType IN ('STATUS_OK','STATUS_DRAFT') "
                    ElseIf strStatusTypes.Count = 0 Then
                        ' This uses the same default as Nothing, so passing an empty ArrayList
                        ' never produces an empty IN () list.
                        sStatusCond = "AND E.StatusType IN ('STATUS_OK','STATUS_DRAFT') "
                    Else
                        ' Each list item is converted with CStr. A null or non-string item is
                        ' therefore converted before it is quoted.
                        oStatusEnum = strStatusTypes.GetEnumerator()
                        sStatusList = ""
                        While oStatusEnum.MoveNext()
                            ' The separator is added only before the second and later items. For
                            ' example, {"STATUS_OK", "STATUS_X"} gives 'STATUS_OK' , 'STATUS_X'.
                            If sStatusList <> "" Then
                                sStatusList += " , "
                            End If
                            ' Each status has its quotes doubled and is then wrapped in single
                            ' quotes. For example, O'K becomes 'O''K'.
                            sStatusList = sStatusList & "'" & Replace(CStr(oStatusEnum.Current), "'", "''") & "'"
                        End While
                        ' Unlike the default, this condition ends with ")" and has no trailing
                        ' space. The text each statement appends next still parses, because the
                        ' parenthesis already separates the tokens.
                        sStatusCond = "AND E.StatusType In (" + sStatusList + ")"
                    End If

                    ' Jet is detected only by the text "Microsoft.Jet" in the connection string.
                    ' Any other provider takes the non-Jet statements.
                    If InStr(oADODBConnection.ConnectionString, "Microsoft.Jet") <> 0 Then
                        ' DISTINCTROW and DISTINCT are used only by the work GUID statements. The
                        ' other branches select without duplicate removal.
                        sDistinct = "DISTINCTROW"
                        fNoPropertiesSearch = False
                    Else
                        sDistinct = "DISTINCT"
                        fNoPropertiesSearch = True
                    End If

                    ' Modify entity type clause for search multi entity.
                    '  Description : Build entity condition from entity type string.
                    '                This modification is being used to search for
                    '                multi entities instead of just one entity.
                    '  12-11-2004.
                    If InStr(strEntityType, ",") > 0 Then
                        ' Assume multi-entity search.
                        Dim aEntityTypes() As String = Split(strEntityType, ",")
                        ' Each comma-separated type is trimmed and quoted separately. For example,
                        ' "ET_A, 'ET_B'" becomes 'ET_A','ET_B'.
                        For iType As Integer = 0 To aEntityTypes.Length - 1
                            aEntityTypes(iType) = QuoteEntityType(aEntityTypes(iType))
                        Next
                        ' The IN list keeps the order and any duplicates of the input. Duplicates
                        ' do not change the rows matched.
                        sEntity = "AND E.EntityType In (" + String.Join(",", aEntityTypes) + ") "
                    Else
                        ' Assume single-entity search, passed with or without Quote.
                        sEntity = "AND E.EntityType = " + QuoteEntityType(strEntityType) + " "
                    End If

                    ' Entity condition Part1/2
                    sEntityCondPart1 = CreateStrCondPart1(sEntity)
                    sEntityCondPart2 = CreateStrCondPart2(sEntity)


                    ' Retrieve all entities with proper security
                    If IsDBNull(vPropSearch) Then
                        '/////////// Build filter condition begin ///////////
                        If Len(strWorkGUID) > 0 Then
                            ' This is the work GUID search in its non-Jet form. The inner joins on
                            ' EP5 and C1 keep only entities that have a child link to an entity
                            ' whose PROP_WORKTYPE points at strWorkGUID. The GUID itself comes
                            ' back as the constant column WorkDesc_Name2. EP9A is not limited by
                            ' language, so one entity can yield one row per language name of its
                            ' work type. DISTINCT removes only rows that match exactly. U1 and EP6
                            ' are outer joins, so a missing creator or a missing external
                            ' reference leaves NULL rather than dropping the row.
                            If fNoPropertiesSearch Then
                                sStatement = "SELECT " + sDistinct +
                                                    " E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp," +
                                                    " U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser," +
                                                    " EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription," +
                                                    " EP3.ValueNodeKey, EP4.ValueLong, R.NodeSortOrder," +
                                                    " '" + strWorkGUID + "' AS 'WorkDesc_Name2'" +
                                                    ", EP6.ValueText as 'EntityExternalRef',EP9A.ValueText AS WorkDesc_Name" +
                                            " FROM Entities E" +
                                                 " Inner Join EntityProperties EP1" +
                                                  " ON EP1.ProjectGUID = E.ProjectGUID" +
                                                 " AND EP1.EntityGUID = E.EntityGUID" +
                                                 " AND EP1.LanguageCode='" + strLanguageCode + "'" +
                                                 " AND EP1.PropertyTagCode='PROP_NAME'" +
                                                    " INNER JOIN EntityProperties EP2" +
                                  " ON EP2.ProjectGUID = E.ProjectGUID" +
                                 " AND EP2.EntityGUID = E.EntityGUID" +
                                 " AND EP2.LanguageCode='" + strLanguageCode + "'" +
                                 " AND EP2.PropertyTagCode='PROP_DESCRIPTION'" +
                                                  " INNER JOIN EntityProperties EP3" +
                                                  " ON EP3.ProjectGUID = E.ProjectGUID" +
                                                 " AND EP3.EntityGUID = E.EntityGUID" +
                                                 " AND EP3.LanguageCode='" + strLanguageCode + "'" +
                                                 " AND EP3.PropertyTagCode='PROP_SFBCLASS'" +
                                                 " INNER JOIN EntityProperties EP4" +
                                                  " ON EP4.ProjectGUID = E.ProjectGUID" +
                                                 " AND EP4.EntityGUID = E.EntityGUID" +
                                                 " AND EP4.LanguageCode='" + strLanguageCode + "'" +
                                                 " AND EP4.PropertyTagCode='PROP_SFBREVISIONNO'" +
                                                 " INNER JOIN EntityProperties EP5" +
                                                 " ON EP5.ProjectGUID = E.ProjectGUID" +
                                                " AND EP5.ValueEntityGUID = '" + strWorkGUID + "'" +
                                                " AND EP5.LanguageCode='" + strLanguageCode + "'" +
                                                " AND EP5.PropertyTagCode='PROP_WORKTYPE'" +
                                            " INNER JOIN EntityProperties EP9A" +
                                              " ON EP5.ValueProjectGUID = EP9A.ProjectGUID" +
                                              " AND EP5.ValueEntityGUID = EP9A.EntityGUID" +
                                              " AND EP9A.PropertyTagCode = 'PROP_NAME'" +
                                                 " LEFT OUTER JOIN Users U1" +
                                                  " ON U1.UserGUID = E.CreatedBy" +
                                                 " INNER JOIN Users U2" +
                                                  " ON U2.UserGUID = E.ChangedBy" +
                                                 " INNER JOIN ChildLinks C1" +
                                                 " ON C1.RootProjectGUID='" + strProjectGUID + "'" +
                                                " AND C1.RootEntityGUID=E.EntityGUID" +
                                                " AND C1.ChildProjectGUID='" + strProjectGUID + "'" +
                                                " AND C1.ChildEntityGUID = EP5.EntityGUID" +
                                                " AND C1.ChildProjectGUID= EP5.ProjectGUID" +
                                                " INNER JOIN Registry R" +
                                                 " ON E.EntityType = R.NodeKey" +
                                                  " LEFT JOIN EntityProperties EP6" +
                                              " ON E.ProjectGUID = EP6.ProjectGUID" +
                                             " AND E.EntityGUID = EP6.EntityGUID" +
                                             " AND (EP6.PropertyTagCode = 'PROP_EXTERNALREFERENCE')" +
                                            " WHERE E.ProjectGUID = '" + strProjectGUID + "' " +
                                            sStatusCond + sEntity +
                                       "ORDER BY R.NodeSortOrder, EP3.ValueNodeKey ASC, EP4.ValueLong, EP1.ValueText ASC "
                            Else
                                ' This is the Jet form of the work GUID search, using comma joins.
                                ' U1 is an inner join here, so an entity without a matching
                                ' creator is dropped. The constant column holding strWorkGUID is
                                ' named WorkDesc_Name rather than WorkDesc_Name2. There is no
                                ' revision, external reference or work name column.
                                sStatement = "SELECT " + sDistinct +
                                                    " E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp," +
                                                    " U1.UserFullname AS CreatedByUser, E.ChangedDate, U2.UserFullname AS ChangedByUser," +
                                                    " EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription," +
                                                    " EP3.ValueNodeKey, R.NodeSortOrder," +
                                                    " '" + strWorkGUID + "' AS 'WorkDesc_Name'" +
                                            " FROM Entities E, EntityProperties EP1, EntityProperties EP2, EntityProperties EP3," +
                                  " Users U1, Users U2, ChildLinks C1, EntityProperties EP5, Registry R" +
                                 " WHERE E.ProjectGUID = '" + strProjectGUID + "' " +
                                 sStatusCond +
                                 "AND   U1.UserGUID = E.CreatedBy" +
                                  " AND U2.UserGUID = E.ChangedBy" +
                                  " AND   EP5.ProjectGUID = E.ProjectGUID" +
                             " AND EP5.ValueEntityGUID = '" + strWorkGUID + "'" +
                             " AND EP5.LanguageCode='" + strLanguageCode + "'" +
                             " AND EP5.PropertyTagCode='PROP_WORKTYPE'" +
                                  " AND   C1.RootProjectGUID='" + strProjectGUID + "'" +
                                 " AND C1.RootEntityGUID=E.EntityGUID" +
                                 " AND C1.ChildProjectGUID='" + strProjectGUID + "'" +
                                 " AND C1.ChildEntityGUID = EP5.EntityGUID" +
                                 " AND C1.ChildProjectGUID= EP5.ProjectGUID" +
                                  " AND   EP1.ProjectGUID = E.ProjectGUID" +
                              " AND EP1.EntityGUID = E.EntityGUID" +
                              " AND EP1.LanguageCode='" + strLanguageCode + "'" +
                              " AND EP1.PropertyTagCode='PROP_NAME'" +
                                  " AND   EP2.ProjectGUID = E.ProjectGUID" +
                              " AND EP2.EntityGUID = E.EntityGUID" +
                              " AND EP2.LanguageCode='" + strLanguageCode + "'" +
                              " AND EP2.PropertyTagCode='PROP_DESCRIPTION'" +
                                  " AND   EP3.ProjectGUID = E.ProjectGUID" +
                             " AND EP3.EntityGUID = E.EntityGUID" +
                             " AND EP3.LanguageCode='" + strLanguageCode + "'" +
                             " AND EP3.PropertyTagCode='PROP_SFBCLASS'" +
                             " AND E.EntityType = R.NodeKey " +
                             sEntity +
                       "ORDER BY R.NodeSortOrder, EP3.ValueNodeKey ASC, EP1.ValueText ASC "
                            End If
                        ElseIf Len(strSFB) > 0 Then
                            '
                            ' Search by SFB
                            '
                            If fNoPropertiesSearch = False Then

                                ' This is the SFB search. PROP_SFBCLASS must equal strSFB exactly,
                                ' with no wildcard. In the Jet form, name, description and class
                                ' must all exist in strLanguageCode. The non-Jet form below ties
                                ' the description and class to the language of the name row. It
                                ' also adds the work name and external reference through outer
                                ' joins, so those columns can be NULL.
                                sStatement = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser," +
                        " E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription" +
                                      " FROM Entities E, EntityProperties EP1, EntityProperties EP2, EntityProperties EP3," +
                    " Users U1, Users U2, Registry R" +
                   " WHERE E.ProjectGUID = '" + strProjectGUID + "' " +
                   sStatusCond + "AND   U1.UserGUID = E.CreatedBy" +
                    " AND U2.UserGUID = E.ChangedBy" +
                    " AND   EP1.ProjectGUID = E.ProjectGUID" +
                   " AND EP1.EntityGUID = E.EntityGUID" +
                   " AND EP1.LanguageCode='" + strLanguageCode + "'" +
                   " AND EP1.PropertyTagCode='PROP_NAME'" +
                    " AND   EP2.ProjectGUID = E.ProjectGUID" +
                   " AND EP2.EntityGUID = E.EntityGUID" +
                   " AND EP2.LanguageCode='" + strLanguageCode + "'" +
                   " AND EP2.PropertyTagCode='PROP_DESCRIPTION'" +
                    " AND   EP3.ProjectGUID = E.ProjectGUID" +
                   " AND EP3.EntityGUID = E.EntityGUID" +
                   " AND EP3.LanguageCode='" + strLanguageCode + "'" +
                   " AND EP3.PropertyTagCode='PROP_SFBCLASS'" +
                   " AND EP3.ValueNodeKey ='" + strSFB + "'" +
                    " AND   E.EntityType = R.NodeKey " +
                    sEntity +
                              "ORDER BY R.NodeSortOrder, EP2.ValueText ASC, EP1.ValueText "

                            Else

                                ' Join title and external reference
                                sStatement = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp," +
                                " U1.UserFullname AS CreatedByUser, E.ChangedDate," +
                                      "        U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription," +
                            " EP9A.ValueText as 'WorkDesc_Name'" +
                    ", EP4.ValueText as 'EntityExternalRef'" +
                    " FROM   Entities E INNER JOIN" +
                                "        Users U1 ON E.CreatedBy = U1.UserGUID INNER JOIN" +
                            "        Users U2 ON E.ChangedBy = U2.UserGUID INNER JOIN" +
                             "        EntityProperties EP1 ON E.ProjectGUID = EP1.ProjectGUID AND E.EntityGUID = EP1.EntityGUID INNER JOIN" +
                             "        EntityProperties EP2 ON E.ProjectGUID = EP2.ProjectGUID AND E.EntityGUID = EP2.EntityGUID INNER JOIN" +
                             "        EntityProperties EP3 ON E.ProjectGUID = EP3.ProjectGUID AND E.EntityGUID = EP3.EntityGUID INNER JOIN" +
                             "        Registry R ON E.EntityType = R.NodeKey LEFT JOIN" +
                            "        ChildLinks CL ON E.ProjectGUID = CL.RootProjectGUID AND E.EntityGUID = CL.RootEntityGUID" +
                                        " AND (CL.RoleType = 'RL_WORKDESCR') LEFT JOIN" +
                            "        EntityProperties EP9 ON CL.ChildProjectGUID = EP9.ProjectGUID AND CL.ChildEntityGUID = EP9.EntityGUID" +
                                            " AND EP9.PropertyTagCode = 'PROP_WORKTYPE' LEFT JOIN" +
                            "        EntityProperties EP9A ON EP9.ValueProjectGUID = EP9A.ProjectGUID AND EP9.ValueEntityGUID = EP9A.EntityGUID" +
                                            " AND EP9A.PropertyTagCode = 'PROP_NAME' LEFT OUTER JOIN" +
                            "         EntityProperties EP4 ON E.ProjectGUID = EP4.ProjectGUID AND E.EntityGUID = EP4.EntityGUID" +
                            " AND (EP4.PropertyTagCode = 'PROP_EXTERNALREFERENCE')" +
                            " AND (EP4.LanguageCode = EP1.LanguageCode)" +
                            " WHERE (E.ProjectGUID = '" + strProjectGUID + "')" +
                             sStatusCond + " AND       (EP1.LanguageCode = '" + strLanguageCode + "')" +
                                        " AND (EP1.PropertyTagCode = 'PROP_NAME') AND" +
                         "       (EP2.LanguageCode = EP1.LanguageCode) AND (EP2.PropertyTagCode = 'PROP_DESCRIPTION') AND" +
                         "       (EP3.LanguageCode = EP1.LanguageCode)" +
                                        " AND (EP3.PropertyTagCode = 'PROP_SFBCLASS') AND" +
                       " EP3.ValueNodeKey ='" + strSFB + "' " + sEntity + " ORDER BY R.NodeSortOrder, EP2.ValueText, EP1.ValueText ASC "
                            End If
                        ElseIf Len(strName) > 0 Then
                            '
                            ' Search by Name
                            '
                            If fNoPropertiesSearch = False Then

                                ' This is the name search. It is a substring match, so strName
                                ' "wall" matches "Outer wall 2". In the non-Jet form below, only
                                ' the RL_WORKDESCR link with SortOrder 1 is followed. The work
                                ' name is blanked when that work type is deleted, while
                                ' statusTypeWorkDesc still reports its status.
                                sStatement = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser," +
                        " E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription" +
                                      " FROM Entities E, EntityProperties EP1, EntityProperties EP2," +
                    " Users U1, Users U2, Registry R" +
                   " WHERE E.ProjectGUID = '" + strProjectGUID + "' " +
                   sStatusCond + "AND   U1.UserGUID = E.CreatedBy" +
                    " AND U2.UserGUID = E.ChangedBy" +
                    " AND   EP1.ProjectGUID = E.ProjectGUID" +
                   " AND EP1.EntityGUID = E.EntityGUID" +
                   " AND EP1.LanguageCode='" + strLanguageCode + "'" +
                   " AND EP1.PropertyTagCode='PROP_NAME'" +
                   " AND EP1.ValueText Like '%" + strName + "%'" +
                    " AND   EP2.ProjectGUID = E.ProjectGUID" +
                   " AND EP2.EntityGUID = E.EntityGUID" +
                   " AND EP2.LanguageCode='" + strLanguageCode + "'" +
                   " AND EP2.PropertyTagCode='PROP_DESCRIPTION'" +
                    " AND   E.EntityType = R.NodeKey " +
                    sEntity +
                              "ORDER BY R.NodeSortOrder, EP2.ValueText ASC, EP1.ValueText "
                            Else

                                ' Mark status deleted work descriptions as not to be displayed
                                ' Join title and external reference

                                sStatement = "SELECT     E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp," +
       " U1.UserFullname AS CreatedByUser, E.ChangedDate, " +
            " U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName," +
            " EP2.ValueText AS EntityDescription, EP3.ValueText AS EntityExternalRef, " +
            "  EP9A.ValueText AS WorkDesc_Name, E2.StatusType  as statusTypeWorkDesc " +
      " FROM         Entities E INNER JOIN " +
      " Users U1 ON E.CreatedBy = U1.UserGUID INNER JOIN " +
      " Users U2 ON E.ChangedBy = U2.UserGUID INNER JOIN " +
      " EntityProperties EP1 ON E.ProjectGUID = EP1.ProjectGUID AND E.EntityGUID = EP1.EntityGUID INNER JOIN " +
      " EntityProperties EP2 ON E.ProjectGUID = EP2.ProjectGUID AND E.EntityGUID = EP2.EntityGUID AND " +
            " EP1.LanguageCode = EP2.LanguageCode INNER JOIN " +
      " Registry R ON E.EntityType = R.NodeKey LEFT OUTER JOIN " +
      " ChildLinks CL ON E.ProjectGUID = CL.RootProjectGUID AND E.EntityGUID = CL.RootEntityGUID AND CL.RoleType = 'RL_WORKDESCR' AND " +
            " CL.SortOrder = 1 LEFT OUTER JOIN " +
      " EntityProperties EP9 ON CL.ChildProjectGUID = EP9.ProjectGUID AND CL.ChildEntityGUID = EP9.EntityGUID AND " +
            " EP9.PropertyTagCode = 'PROP_WORKTYPE' LEFT OUTER JOIN " +
      " Entities E2 ON EP9.ValueProjectGUID = E2.ProjectGUID AND EP9.ValueEntityGUID = E2.EntityGUID LEFT OUTER JOIN " +
      " EntityProperties EP9A ON EP9.ValueProjectGUID = EP9A.ProjectGUID AND EP9.ValueEntityGUID = EP9A.EntityGUID AND " +
            " EP9A.PropertyTagCode = 'PROP_NAME' AND (E2.StatusType <> 'STATUS_DELETED' OR E2.StatusType is null) LEFT OUTER JOIN " +
     " EntityProperties EP3 ON E.ProjectGUID = EP3.ProjectGUID AND E.EntityGUID = EP3.EntityGUID AND " +
            " EP3.PropertyTagCode = 'PROP_EXTERNALREFERENCE' AND EP3.LanguageCode = EP1.LanguageCode " +
              " WHERE     (E.ProjectGUID = '" + strProjectGUID + "')" + sStatusCond +
      "  AND  (EP1.LanguageCode = '" + strLanguageCode + "') AND (EP1.PropertyTagCode = 'PROP_NAME') AND " +
            "EP1.ValueText Like '%" + strName + "%' AND (EP2.PropertyTagCode = 'PROP_DESCRIPTION') " +
            sEntity + " ORDER BY R.NodeSortOrder, EP2.ValueText, EP1.ValueText "

                            End If
                        ElseIf fNoPropertiesSearch = False Then

                            ' With no work GUID, SFB or name given, this Jet statement returns
                            ' every entity of the requested types and statuses that has both a
                            ' name and a description in strLanguageCode.
                            sStatement = "SELECT E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp, U1.UserFullname AS CreatedByUser," +
                 " E.ChangedDate, U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName, EP2.ValueText AS EntityDescription" +
                                   " FROM Entities E, EntityProperties EP1, EntityProperties EP2," +
              " Users U1, Users U2, Registry R" +
                          " WHERE E.ProjectGUID = '" + strProjectGUID + "' " +
                           sStatusCond + "AND   U1.UserGUID = E.CreatedBy" +
                            " AND U2.UserGUID = E.ChangedBy" +
                            " AND   EP1.ProjectGUID = E.ProjectGUID" +
                           " AND EP1.EntityGUID = E.EntityGUID" +
                           " AND EP1.LanguageCode='" + strLanguageCode + "'" +
                           " AND EP1.PropertyTagCode='PROP_NAME'" +
                            " AND   EP2.ProjectGUID = E.ProjectGUID" +
                           " AND EP2.EntityGUID = E.EntityGUID" +
                           " AND EP2.LanguageCode='" + strLanguageCode + "'" +
                           " AND EP2.PropertyTagCode='PROP_DESCRIPTION'" +
                            " AND   E.EntityType = R.NodeKey " +
                            sEntity +
                       "ORDER BY R.NodeSortOrder, EP2.ValueText, EP1.ValueText "

                        Else

                            ' This is the non-Jet form of the unfiltered list. It has the same
                            ' outer-join chain as the non-Jet name search. An entity with no
                            ' RL_WORKDESCR link at SortOrder 1 still appears, with NULL
                            ' WorkDesc_Name and statusTypeWorkDesc.
                            sStatement = "SELECT     E.EntityGUID, E.EntityType, E.StatusType, E.CreatedDate, E.GuarantyStamp," +
                   " U1.UserFullname AS CreatedByUser, E.ChangedDate, " +
                        " U2.UserFullname AS ChangedByUser, EP1.ValueText AS EntityName," +
                          " EP2.ValueText AS EntityDescription, EP3.ValueText AS EntityExternalRef, " +
                          "  EP9A.ValueText AS WorkDesc_Name, E2.StatusType  as statusTypeWorkDesc " +
                  " FROM         Entities E INNER JOIN " +
                  " Users U1 ON E.CreatedBy = U1.UserGUID INNER JOIN " +
                  " Users U2 ON E.ChangedBy = U2.UserGUID INNER JOIN " +
                  " EntityProperties EP1 ON E.ProjectGUID = EP1.ProjectGUID AND E.EntityGUID = EP1.EntityGUID INNER JOIN " +
                  " EntityProperties EP2 ON E.ProjectGUID = EP2.ProjectGUID AND E.EntityGUID = EP2.EntityGUID AND " +
                        " EP1.LanguageCode = EP2.LanguageCode INNER JOIN " +
                  " Registry R ON E.EntityType = R.NodeKey LEFT OUTER JOIN " +
                  " ChildLinks CL ON E.ProjectGUID = CL.RootProjectGUID AND E.EntityGUID = CL.RootEntityGUID AND CL.RoleType = 'RL_WORKDESCR' AND " +
                        " CL.SortOrder = 1 LEFT OUTER JOIN " +
                  " EntityProperties EP9 ON CL.ChildProjectGUID = EP9.ProjectGUID AND CL.ChildEntityGUID = EP9.EntityGUID AND " +
                        " EP9.PropertyTagCode = 'PROP_WORKTYPE' LEFT OUTER JOIN " +
                  " Entities E2 ON EP9.ValueProjectGUID = E2.ProjectGUID AND EP9.ValueEntityGUID = E2.EntityGUID LEFT OUTER JOIN " +
                  " EntityProperties EP9A ON EP9.ValueProjectGUID = EP9A.ProjectGUID AND EP9.ValueEntityGUID = EP9A.EntityGUID AND " +
                        " EP9A.PropertyTagCode = 'PROP_NAME' AND (E2.StatusType <> 'STATUS_DELETED' OR E2.StatusType is null) LEFT OUTER JOIN " +
                 " EntityProperties EP3 ON E.ProjectGUID = EP3.ProjectGUID AND E.EntityGUID = EP3.EntityGUID AND " +
                        " EP3.PropertyTagCode = 'PROP_EXTERNALREFERENCE' AND EP3.LanguageCode = EP1.LanguageCode " +
                          " WHERE     (E.ProjectGUID = '" + strProjectGUID + "')" + sStatusCond +
                  "  AND  (EP1.LanguageCode = '" + strLanguageCode + "') AND (EP1.PropertyTagCode = 'PROP_NAME') AND " +
                        "(EP2.PropertyTagCode = 'PROP_DESCRIPTION') " +
                        sEntity + " ORDER BY R.NodeSortOrder, EP2.ValueText, EP1.ValueText "

                        End If
                        ' The page number and a size of 10 are passed, along with -1 for the
                        ' record count. The reader it returns is still advanced below by 50 rows
                        ' for each earlier page.
                        rsInitial = modDataLayerFunctions.ReturnDisconnectedSQL(oADODBConnection, sStatement, dwCurrPage, iSearchPageSize, -1)

                        '/////////// Build filter condition end ///////////

                    Else
                        ' Every argument except strStatusTypes is forwarded, so the status list
                        ' affects only the SQL built in this method. The dwRecordCount and
                        ' dwPageSize values that SearchEntities2 sets are overwritten further
                        ' down.
                        rsInitial = SearchEntities2(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strSFB, strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordCount, dwPageSize, fDescendingSort, strWorkGUID, fPublicCall)
                    End If

                    ' Page 1, or any lower number, skips nothing. For page 3, (3 - 1) * 50 = 100
                    ' rows are read and discarded.
                    If dwCurrPage > 1 Then
                        'Get last current record
                        lCurrentRecord = (dwCurrPage - 1) * 50

                        'Skip all the records up to the current record
                        While (lCurrentRecord > 0)
                            ' The return value is ignored. Past the end of the data Read keeps
                            ' returning False, so the countdown still finishes.
                            rsInitial.Read()
                            lCurrentRecord -= 1
                        End While
                    End If

                    ' The counter is tested before Read, because AndAlso stops at the first false
                    ' operand. After 50 rows the 51st row is therefore not consumed, and the count
                    ' loop below still includes it.
                    lCurrentRecord = 1
                    rsSub = New Data.DataTable
                    While (lCurrentRecord <= 50) AndAlso rsInitial.Read()
                        ' Columns come from the reader's schema on the first row. With no rows at
                        ' all, rsSub ends up with neither columns nor rows.
                        If (rsSub.Columns.Count = 0) Then
                            For iCnt As Integer = 0 To rsInitial.FieldCount - 1
                                ' Column names and types are copied from the reader. The selected
                                ' column names must therefore be unique, or Columns.Add throws.
                                Dim col As New DataColumn(rsInitial.GetName(iCnt), rsInitial.GetFieldType(iCnt))
                                rsSub.Columns.Add(col)
                            Next
                        End If
                        With rsSub
                            Dim dr As DataRow = rsSub.NewRow()
                            For Each col As DataColumn In rsSub.Columns

                                ' Values are copied by column name, so DBNull from outer joins is
                                ' kept as DBNull.
                                dr(col.ColumnName) = rsInitial(col.ColumnName)
                            Next
                            rsSub.Rows.Add(dr)
                        End With

                        lCurrentRecord += 1
                    End While

                    ' rsSub is assigned above this check, so the Else branch is the one that sets
                    ' the count.
                    If rsSub Is Nothing Then
                        dwRecordCount = 0
                    Else
                        ' The count is the rows on this page plus the rows skipped, and the loop
                        ' below then adds the rows left after the page. For example, page 2 with
                        ' 50 rows on the page and 7 left after it gives 50 + 50 + 7 = 107.
                        dwRecordCount = rsSub.Rows.Count + (dwCurrPage - 1) * 50
                        ' Get all records
                        While rsInitial.Read()
                            dwRecordCount += 1
                        End While
                    End If
                    ' All the data needed is now in rsSub, so the full reader can be closed before
                    ' returning.
                    rsInitial.Close()

                    ' The reported page size is 50, matching the step used for skipping and
                    ' collecting above, not iSearchPageSize.
                    dwPageSize = 50
                    ' The reader wraps the in-memory table, so it can still be read after the
                    ' connection's Using block ends.
                    Return New System.Data.DataTableReader(rsSub)
                End Using
            End Using
        Catch ex As Exception
            ' The logger is named after EntityServices. The bare Throw rethrows after logging and
            ' keeps the original stack trace.
            Dim oLog As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)
            oLog.Error(ex)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Produces one quoted SQL literal for a single entity type, whether or not it arrived already
    ''' quoted. For example, " 'ET_X' " and "ET_X" both become 'ET_X', and an empty or blank value
    ''' becomes ''.
    ''' </summary>
    Private Shared Function QuoteEntityType(ByVal strValue As String) As String
        ' Entity types may be passed with or without surrounding quotes
        Dim sValue As String = Trim(strValue)
        ' The length check keeps a lone "'" from counting as both the opening and the closing
        ' quote. That input is left as is and becomes '''' at the end.
        If Len(sValue) >= 2 AndAlso sValue.StartsWith("'") AndAlso sValue.EndsWith("'") Then
            ' Mid is 1-based, so this removes exactly the first and last characters. For example,
            ' 'ET_X' becomes ET_X.
            sValue = Mid(sValue, 2, Len(sValue) - 2)
            ' Doubled quotes inside an already quoted value are undone first, so the escaping
            ' below does not double them again. For example, 'O''K' becomes O'K here and 'O''K' on
            ' return.
            sValue = Replace(sValue, "''", "'")
        End If
        ' Every remaining quote is doubled before the value is wrapped, so the result is always
        ' one complete SQL literal.
        Return "'" & Replace(sValue, "'", "''") & "'"
    End Function
End Class
