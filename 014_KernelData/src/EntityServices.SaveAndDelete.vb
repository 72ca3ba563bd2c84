Imports KernelData.DataLayerApiClient
Imports System.Data.SqlClient
Imports Utility
Imports System.Data.Common
Imports log4net
Imports System.Reflection

Partial Public Class EntityServices

#Region "Class Variables"

#End Region

    ''' <summary>
    ''' Counts the non-deleted entities of a project for each distinct PROP_SFBCLASS value, in one
    ''' language, and returns one row per value with the columns ValueNodeKey and countvalue. Entity
    ''' type and enterprise each narrow the count only when non-empty, which gives four query
    ''' shapes. strUserLogon and strUserPassword are not used in the body; the connection is opened
    ''' from the application, database GUID and fPublicCall.
    ''' </summary>
    Public Function GetSFBCount(ByVal strApplication As String, _
                ByVal strDatabaseGUID As String, _
                ByVal strUserLogon As String, _
                ByVal strUserPassword As String, _
                ByVal strProjectGUID As String, _
                ByVal strEntityType As String, _
                ByVal strLanguageCode As String, _
    Optional ByVal strEntreprise As String = "", _
    Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim strSql As String
        Dim strSelect As String
        Dim strNames() As String
        Dim strValues() As String
        ' The Using block disposes refConn when the Return below leaves it, so the reader that
        ' comes back is used after this connection has been closed.
        Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, -1, "", fPublicCall), DbConnection)
            ' The count expression is kept in one variable so that all four query texts below
            ' share it.
            strSelect = " count(*) "

            ' The branch is picked by which optional filters are non-empty. For example, an empty
            ' strEntreprise with strEntityType "X" takes the third branch, with the three
            ' parameters LanguageCode, ProjectGUID and EntityType.
            If Len(strEntreprise) > 0 Then
                If Len(strEntityType) > 0 Then
                    ' With an enterprise filter, the second alias ep2 must be the PROP_ENTERPRISE
                    ' property of the same entity, project and language as the PROP_SFBCLASS row
                    ' in ep1. Its ValueNodeKey must equal the given enterprise, so only entities
                    ' tagged with that enterprise are counted.
                    strSql = "SELECT ep1.ValueNodeKey, " + strSelect + " as countvalue FROM Entities e2, EntityProperties ep1, EntityProperties ep2 WHERE ep1.LanguageCode=" & SqlParameterMarker(refConn, "LanguageCode") & " AND e2.ProjectGUID = ep1.ProjectGUID AND e2.EntityGUID = ep1.EntityGUID AND e2.StatusType<>'STATUS_DELETED' AND ep1.PropertyTagCode='PROP_SFBCLASS' AND ep1.ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & " AND ep1.EntityType=" & SqlParameterMarker(refConn, "EntityType") & " AND ep1.ProjectGUID = ep2.ProjectGUID AND ep1.EntityGUID = ep2.EntityGUID AND ep1.LanguageCode = ep2.LanguageCode AND ep2.PropertyTagCode = 'PROP_ENTERPRISE' AND ep2.ValueNodeKey = " & SqlParameterMarker(refConn, "Entreprise") & " GROUP BY ep1.ValueNodeKey "
                    ' In every branch the names list its parameters in the order their markers
                    ' appear in the SQL text, and the value at the same index belongs to that
                    ' name.
                    strNames = New String() {"LanguageCode", "ProjectGUID", "EntityType", "Entreprise"}
                    strValues = New String() {strLanguageCode, strProjectGUID, strEntityType, strEntreprise}
                Else
                    strSql = "SELECT ep1.ValueNodeKey, " + strSelect + " as countvalue FROM Entities e2, entityproperties ep1, EntityProperties ep2 WHERE ep1.LanguageCode=" & SqlParameterMarker(refConn, "LanguageCode") & " AND e2.ProjectGUID = ep1.ProjectGUID AND e2.EntityGUID = ep1.EntityGUID AND e2.StatusType<>'STATUS_DELETED' AND ep1.PropertyTagCode='PROP_SFBCLASS' AND ep1.ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & " AND ep1.ProjectGUID = ep2.ProjectGUID AND ep1.EntityGUID = ep2.EntityGUID AND ep1.LanguageCode = ep2.LanguageCode AND ep2.PropertyTagCode = 'PROP_ENTERPRISE' AND ep2.ValueNodeKey = " & SqlParameterMarker(refConn, "Entreprise") & " GROUP BY ep1.ValueNodeKey "
                    strNames = New String() {"LanguageCode", "ProjectGUID", "Entreprise"}
                    strValues = New String() {strLanguageCode, strProjectGUID, strEntreprise}
                End If
            ElseIf Len(strEntityType) > 0 Then
                ' Without an enterprise filter, a single join between Entities and
                ' EntityProperties is enough. Here the entity type is matched on the Entities row
                ' (e2) rather than on the property row.
                strSql = "SELECT ValueNodeKey, " + strSelect + " as countvalue FROM Entities e2, EntityProperties ep1 WHERE LanguageCode=" & SqlParameterMarker(refConn, "LanguageCode") & " AND e2.ProjectGUID = ep1.ProjectGUID AND e2.EntityGUID = ep1.EntityGUID AND e2.StatusType<>'STATUS_DELETED' AND PropertyTagCode='PROP_SFBCLASS' AND e2.ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & " AND e2.EntityType=" & SqlParameterMarker(refConn, "EntityType") & " GROUP BY ValueNodeKey "
                strNames = New String() {"LanguageCode", "ProjectGUID", "EntityType"}
                strValues = New String() {strLanguageCode, strProjectGUID, strEntityType}
            Else
                ' With neither filter, every non-deleted entity of the project that has a
                ' PROP_SFBCLASS property in the language is counted under its class value.
                strSql = "SELECT ValueNodeKey, " + strSelect + " as countvalue from Entities e2, EntityProperties ep1 WHERE e2.ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & " AND LanguageCode=" & SqlParameterMarker(refConn, "LanguageCode") & " AND e2.ProjectGUID = ep1.ProjectGUID AND e2.EntityGUID = ep1.EntityGUID AND e2.StatusType<>'STATUS_DELETED' AND PropertyTagCode='PROP_SFBCLASS' GROUP BY ValueNodeKey "
                strNames = New String() {"ProjectGUID", "LanguageCode"}
                strValues = New String() {strProjectGUID, strLanguageCode}
            End If

            ' The SQL and the parallel name and value arrays are passed on together, so each
            ' marker gets its value at execution.
            Return ReturnDisconnectedParameterSQL(refConn, strSql, strNames, strValues)
        End Using ' refConn
    End Function


    ''' <summary>
    ''' Get document list for an entity and passed static chapters key
    ''' </summary>
    ''' <param name="strApplication">application name for tracing</param>
    ''' <param name="strDatabaseGUID">database to get data from</param>
    ''' <param name="strUserLogon">logged on user to track who is calling (for tracing purposes)</param>
    ''' <param name="strUserPassword">password for creating a connection</param>
    ''' <param name="strProjectGUID">projectGuid to get data from</param>
    ''' <param name="strEntityGUID">Entity Approved Type to get documents for</param>
    ''' <param name="strLanguageCode">Specified language</param>
    ''' <param name="fGetLargePicture">Only applies if option TN_OPTIONLARGEPIC is specified in strStaticChaptersKey as optionparam: Return value contains document blob.</param>
    ''' <param name="fGetThumbPicture">Only applies if option TN_OPTIONTHUMBPIC is specified in strStaticChaptersKey as optionparam: Return value contains thumbnail.</param>
    ''' <param name="strStaticChaptersKey">list of static chapters to return. </param>
    ''' <param name="fPublicCall">Set to True if this function is coming from the client. In this case the connection will be created using the entityserverapiuser. We cannot allow for anonymous users to create connections using the normal datalayer user. </param>
    ''' <returns>
    ''' DBDataReader containing documentinfo for the specifed static chapters
    ''' </returns>
    ''' <remarks>
    ''' If fPublicCall is True, then we must not throw exceptions back to the client 
    ''' as this may contain sensitive information about the database structure. the has been wrapped in a try/catch at the webmethod level
    ''' that makes sure the exception is not returned to the caller. 
    ''' Make sure this is also the case if GetEntityDocumentData gets called by other non-webmethods. 
    ''' </remarks>
    Public Function GetEntityDocumentData(ByVal strApplication As String, _
                                            ByVal strDatabaseGUID As String, _
                                            ByVal strUserLogon As String, _
                                            ByVal strUserPassword As String, _
                                            ByVal strProjectGUID As String, _
                                            ByVal strEntityGUID As String, _
                                            ByVal strLanguageCode As String, _
                                            ByVal fGetLargePicture As Boolean, _
                                            ByVal fGetThumbPicture As Boolean, _
                                            ByVal strStaticChaptersKey As String, _
    Optional ByVal fPublicCall As Boolean = False) As DbDataReader
        Dim strSql As String

        ' The root entity's child links are followed to the child entities. For each child, its
        ' PROP_CHAPTERTEXT property (EP) is paired with its PROP_CHAPTERNODEREF property (EP2) in
        ' the same language, giving one row of tag code, chapter key and the two blob columns.
        Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, -1, "", fPublicCall), DbConnection)
            ' These lists start with the three fixed parameters. p_KeyListMarkers may append one
            ' ChapterKey parameter per chapter key, which keeps names and values aligned by index.
            Dim strNames As New List(Of String)({"ProjectGUID", "EntityGUID", "LanguageCode"})
            Dim strValues As New List(Of String)({strProjectGUID, strEntityGUID, strLanguageCode})

            'Compose SQL statment according to requested property subset
            strSql = "SELECT EP.PropertyTagCode, EP2.ValueNodeKey, EP.ValueTextBlob, EP.ValueByteBlob FROM " & _
              "  Entities E, ChildLinks C, EntityProperties EP, EntityProperties EP2 WHERE " & _
              " E.ProjectGUID = " & SqlParameterMarker(refConn, "ProjectGUID") & _
              " AND E.EntityGUID= " & SqlParameterMarker(refConn, "EntityGUID") & _
              " AND    E.ProjectGUID = C.RootProjectGUID" & _
              " AND    E.EntityGUID = C.RootEntityGUID" & _
              " AND    C.ChildProjectGUID = EP.ProjectGUID" & _
              " AND    C.ChildEntityGUID = EP.EntityGUID" & _
              " AND    EP.LanguageCode = " & SqlParameterMarker(refConn, "LanguageCode") & _
              " AND    EP.LanguageCode = EP2.LanguageCode" & _
              " AND    EP.ProjectGUID = EP2.ProjectGUID" & _
              " AND    EP.EntityGUID = EP2.EntityGUID" & _
              " AND    EP.PropertyTagCode = 'PROP_CHAPTERTEXT'" & _
              " AND    EP2.PropertyTagCode = 'PROP_CHAPTERNODEREF' "

            ' If an empty chapter list was passed, do not restrict child entities by chapter
            If Len(strStaticChaptersKey) > 0 Then strSql &= "AND EP2.ValueNodeKey In (" & p_KeyListMarkers(refConn, strStaticChaptersKey, "ChapterKey", strNames, strValues) & ")"

            ' The lists are turned into arrays only here, after any chapter key parameters have
            ' been added to them.
            Return ReturnDisconnectedParameterSQL(refConn, strSql, strNames.ToArray(), strValues.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' Adds a parameter for each key of a list given as quoted keys separated by commas ('A','B')
    ''' or as one key without quotes, and returns their markers for an In list.
    ''' </summary>
    Private Function p_KeyListMarkers(ByVal refConn As DbConnection, ByVal strKeys As String, ByVal strName As String, ByVal strNames As List(Of String), ByVal strValues As List(Of String)) As String
        ' A key list with no single quote anywhere is taken as one bare key. For example, "CH1"
        ' becomes the single parameter ChapterKey0, while "'CH1','CH2'" is split on commas into
        ' two keys.
        Dim astrKeys() As String
        If InStr(strKeys, "'") = 0 Then
            astrKeys = New String() {strKeys}
        Else
            ' Each key loses its outer quotes and its doubled quotes are undone, as SQL read them.
            astrKeys = Split(strKeys, ",")
            ' Each comma-separated piece goes through p_UnquoteItem, so the key value matches what
            ' SQL would have read from the quoted literal.
            For n As Integer = 0 To UBound(astrKeys)
                astrKeys(n) = p_UnquoteItem(astrKeys(n))
            Next
        End If
        ' One marker is made per key. The callers only use this for non-empty lists, so there is
        ' always at least one marker and the In list is never empty.
        Dim astrMarkers(UBound(astrKeys)) As String
        For n As Integer = 0 To UBound(astrKeys)
            ' Names get a running index appended to the base name (for example RoleType0 and
            ' RoleType1), so they stay distinct from each other and from the fixed parameters
            ' already in the lists.
            strNames.Add(strName & n)
            strValues.Add(astrKeys(n))
            astrMarkers(n) = SqlParameterMarker(refConn, strName & n)
        Next
        ' The markers are joined with commas, ready to go between the parentheses of an In clause.
        ' Two keys give marker0,marker1, and their values sit at the end of strValues in the same
        ' order.
        Return Join(astrMarkers, ",")
    End Function

    Public Function DeleteProject(ByVal strApplication As String, _
                            ByVal strDatabaseGUID As String, _
                            ByVal strUserLogon As String, _
                            ByVal strUserPassword As String, _
                            ByVal strProjectGUID As String, _
                Optional ByVal fPublicCall As Boolean = False) As Boolean


        ' Removes every row that belongs to the project from the link, property, register, entity,
        ' user and project tables. All the statements run inside one transaction scope on the same
        ' connection.
        Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, 0, "", fPublicCall), DbConnection)
            ' An exception from any statement below skips tx.Complete, so the scope is disposed
            ' without being completed.
            Using tx = New TransactionScope(refConn)

                Dim strNames() As String = {"ProjectGUID"}
                Dim strValues() As String = {strProjectGUID}
                ' The parent link columns of the project's links are cleared before those links
                ' are deleted. As a result, no remaining link row of the project still refers to
                ' another one while the DELETE runs.
                ExecuteSQL(refConn, "UPDATE ChildLinks SET ParentLinkGUID=Null, ParentProjectGUID=Null WHERE ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)
                ExecuteSQL(refConn, "DELETE FROM ChildLinks WHERE ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)

                ' Two property deletes are needed: one removes the project's own property rows,
                ' and the other removes property rows in any project whose ValueProjectGUID refers
                ' to this project.
                ExecuteSQL(refConn, "DELETE FROM EntityProperties Where ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)
                ExecuteSQL(refConn, "DELETE FROM EntityProperties Where ValueProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)

                ExecuteSQL(refConn, "DELETE FROM ProjectRegister Where ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)
                ExecuteSQL(refConn, "DELETE FROM Entities Where ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)
                ExecuteSQL(refConn, "DELETE FROM ProjectUsers Where ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)
                ' The Projects row is removed last, after every table above that is keyed by the
                ' same ProjectGUID.
                ExecuteSQL(refConn, "DELETE FROM Projects WHERE ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, strNames, strValues)

                ' Complete is reached only when all eight statements have run without an
                ' exception.
                tx.Complete()
            End Using 'transaction
            ' The method returns True whenever no exception is thrown, including when the project
            ' had no rows at all.
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Deletes one link row and first moves the links that had it as parent up to its own parent.
    ''' strParentLinkID and strParentProjectGUID describe the parent of the link being deleted.
    ''' </summary>
    Public Function DeleteLink(ByVal strApplication As String, _
                              ByVal strDatabaseGUID As String, _
                              ByVal strUserLogon As String, _
                              ByVal strUserPassword As String, _
                              ByVal strLinkID As String, _
                              ByVal strProjectGUID As String, _
                              ByVal strParentLinkID As String, _
                              ByVal strParentProjectGUID As String, _
                              ByVal fChildIsRoot As Boolean, _
                    Optional ByVal fPublicCall As Boolean = False) As Boolean


        Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, -1, "", fPublicCall), DbConnection)
            Using tx = New TransactionScope(refConn)

                ' The parent values are trimmed, so a parent ID made only of spaces counts as no
                ' parent and takes the branch that sets NULL.
                strParentLinkID = Trim(strParentLinkID)
                strParentProjectGUID = Trim(strParentProjectGUID)

                'Update all links with this link to be parented by our parent link
                If Len(strParentLinkID) = 0 Then
                    ' With no parent, the former children become top-level links, with both parent
                    ' columns set to NULL.
                    ExecuteSQL(refConn, "UPDATE ChildLinks SET ParentLinkGUID=NULL, ParentProjectGUID=NULL" & _
                                " WHERE ParentLinkGUID=" & SqlParameterMarker(refConn, "LinkGUID") & _
                                " AND ParentProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, _
                                New String() {"LinkGUID", "ProjectGUID"}, New String() {strLinkID, strProjectGUID})
                Else
                    ' For example, deleting link L in project P whose parent is K in project Q
                    ' changes every row with ParentLinkGUID L and ParentProjectGUID P to point at
                    ' K and Q instead.
                    ExecuteSQL(refConn, "UPDATE ChildLinks SET ParentLinkGUID=" & SqlParameterMarker(refConn, "ParentLinkGUID") & _
                                ", ParentProjectGUID=" & SqlParameterMarker(refConn, "ParentProjectGUID") & _
                                " WHERE ParentLinkGUID=" & SqlParameterMarker(refConn, "LinkGUID") & _
                                " AND ParentProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, _
                                New String() {"ParentLinkGUID", "ParentProjectGUID", "LinkGUID", "ProjectGUID"}, New String() {strParentLinkID, strParentProjectGUID, strLinkID, strProjectGUID})
                End If

                ' The link itself is deleted only after its children have been re-parented, and
                ' both steps belong to the same transaction.
                ExecuteSQL(refConn, "DELETE FROM ChildLinks WHERE LinkGUID=" & SqlParameterMarker(refConn, "LinkGUID") & " And ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, _
                           New String() {"LinkGUID", "ProjectGUID"}, New String() {strLinkID, strProjectGUID})

                tx.Complete()
            End Using 'transaction
            Return True
        End Using 'refConn

    End Function

    ''' <summary>
    ''' Returns every ChildLinks row rooted at the given entity, optionally limited to a list of
    ''' role types, sorted by SortOrder. UserLogon and UserPassword are not used in the body.
    ''' </summary>
    Public Function ReadChildLinks(ByVal strApplication As String, _
                                     ByVal strDatabaseGUID As String, _
                                     ByVal UserLogon As String, _
                                     ByVal UserPassword As String, _
                                     ByVal strProjectGUID As String, _
                                     ByVal strEntityGUID As String, _
                                     ByVal strRoleKeys As String, _
                  Optional ByVal fPublicCall As Boolean = False) As DbDataReader
        Dim strSql As String

        Using timer = New NodeTimer
            Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, -1, "", fPublicCall), DbConnection)
                'Build the SQL query looking up link keys
                Dim strNames As New List(Of String)({"ProjectGUID", "EntityGUID"})
                Dim strValues As New List(Of String)({strProjectGUID, strEntityGUID})
                ' The parameter names ProjectGUID and EntityGUID are compared with the
                ' RootProjectGUID and RootEntityGUID columns. The trailing space lets the optional
                ' clause and ORDER BY be appended directly.
                strSql = "SELECT * FROM ChildLinks WHERE RootProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & " AND RootEntityGUID=" & SqlParameterMarker(refConn, "EntityGUID") & " "
                ' Only create link items from listed link types
                If Len(strRoleKeys) > 0 Then
                    ' strRoleKeys uses the same format as the chapter keys: quoted keys separated
                    ' by commas, or one bare key. Each key becomes its own RoleType parameter.
                    strSql &= " AND RoleType In (" & p_KeyListMarkers(refConn, strRoleKeys, "RoleType", strNames, strValues) & ") "
                End If

                ' The ORDER BY is appended after the optional filter, so it always ends the
                ' statement.
                strSql &= "ORDER BY SortOrder ASC"

                ' As with the other readers, refConn is disposed when this Return leaves the Using
                ' blocks.
                Return ReturnDisconnectedParameterSQL(refConn, strSql, strNames.ToArray(), strValues.ToArray())
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Inserts or updates one ChildLinks row, identified by LinkGUID and ProjectGUID, through a
    ''' data adapter. It reads the row into a DataTable, adds a new row when none exists, overwrites
    ''' all the link columns, and writes the table back.
    ''' </summary>
    Public Function SaveLink(ByVal strApplication As String, _
                                ByVal strDatabaseGUID As String, _
                                ByVal strUserLogon As String, _
                                ByVal strUserPassword As String, _
                                ByVal strLinkID As String, _
                                ByVal strProjectGUID As String, _
                                ByVal strRootEntityGUID As String, _
                                ByVal strRootEntityProjectGUID As String, _
                                ByVal strChildEntityGUID As String, _
                                ByVal strChildProjectGUID As String, _
                                ByVal strParentLinkGUID As String, _
                                ByVal strParentProjectGUID As String, _
                                ByVal strRoleType As String, _
                                Optional ByVal dwSortOrder As Integer = 0, _
                                Optional ByVal fSetComplete As Boolean = False, _
                                Optional ByVal fPublicCall As Boolean = False) As Boolean
        Using timer = New NodeTimer
            Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, -1, "", fPublicCall), DbConnection)
                Dim oLinksDataTable As New DataTable
                Dim oRowLink As DataRow
                Dim cmdChildLink As DbDataAdapter

                ' The select fetches at most the rows matching this link ID and project, and the
                ' later Update writes the table back through the same adapter.
                cmdChildLink = GetDataAdapter("SELECT * FROM ChildLinks WHERE LinkGUID = " & SqlParameterMarker(refConn, "LinkGUID") & " AND ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), refConn, Nothing)
                Using cmdChildLink
                    ' The select parameters must be added before Fill, since the select text holds
                    ' only their markers.
                    AddSqlParameters(cmdChildLink.SelectCommand, New String() {"LinkGUID", "ProjectGUID"}, New String() {strLinkID, strProjectGUID})
                    cmdChildLink.Fill(oLinksDataTable)

                    ' Only the parent link ID is trimmed. The parent project is tested by nothing
                    ' and is stored as passed whenever the trimmed parent ID is non-empty.
                    strParentLinkGUID = Trim(strParentLinkGUID)

                    With oLinksDataTable
                        'Create a new row if the link does not exist yet
                        If .Rows.Count = 0 Then
                            ' The key columns are set only on a newly added row. An existing row
                            ' keeps its LinkGUID and ProjectGUID, and everything below is written
                            ' to Rows(0) in both cases.
                            oRowLink = .NewRow()
                            oRowLink("LinkGUID") = strLinkID
                            oRowLink("ProjectGUID") = strProjectGUID
                            .Rows.Add(oRowLink)
                        End If

                        'update link
                        If Len(strParentLinkGUID) = 0 Then

                            ' An empty parent ID clears both parent columns to DBNull, whatever
                            ' strParentProjectGUID holds.
                            .Rows(0)("ParentLinkGUID") = DBNull.Value
                            .Rows(0)("ParentProjectGUID") = DBNull.Value

                        Else
                            ' A given parent ID stores the parent pair as passed.
                            .Rows(0)("ParentLinkGUID") = strParentLinkGUID
                            .Rows(0)("ParentProjectGUID") = strParentProjectGUID
                        End If
                        'a link remains in the same project as the root
                        .Rows(0)("RootProjectGUID") = strRootEntityProjectGUID
                        .Rows(0)("RootEntityGUID") = strRootEntityGUID
                        'but the actual entity guid can be from another project
                        .Rows(0)("ChildProjectGUID") = strChildProjectGUID
                        .Rows(0)("ChildEntityGUID") = strChildEntityGUID
                        'Link properties
                        .Rows(0)("RoleType") = strRoleType
                        ' After the sort order is set, the adapter's Update writes the new or
                        ' changed row. SaveLink is set to True only after that call returns, so a
                        ' failing Update raises an exception instead of returning True.
                        .Rows(0)("SortOrder") = dwSortOrder
                        'Update the DataSet with the connection
                        cmdChildLink.Update(oLinksDataTable)
                        SaveLink = True

                    End With
                End Using
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes every link rooted at the given entity in the given project. It first reads their
    ''' LinkGUIDs and then issues one DELETE per link while it walks the reader.
    ''' </summary>
    Private Sub p_DeleteEntityLinks(ByVal refConn As DbConnection, _
                                          ByVal strProjectGUID As String, _
                                          ByVal strRootEntityGUID As String)
        Dim oReader As DbDataReader
        Dim strSql As String

        Using timer = New NodeTimer
            'Delete all child links
            strSql = "SELECT LinkGUID From ChildLinks WHERE ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & _
               " AND RootEntityGUID=" & SqlParameterMarker(refConn, "RootEntityGUID")
            ' The True argument asks ExecuteSQL for a reader over the matching LinkGUIDs. It is
            ' the reader that the loop below walks.
            oReader = ExecuteSQL(refConn, strSql, True, New String() {"ProjectGUID", "RootEntityGUID"}, New String() {strProjectGUID, strRootEntityGUID})

            Try
                ' Each deleted row is addressed by its own LinkGUID, read from the current row,
                ' together with the project passed in.
                Do While oReader.Read
                    ExecuteSQL(refConn, "DELETE FROM ChildLinks WHERE ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & " AND LinkGUID=" & SqlParameterMarker(refConn, "LinkGUID"), False, New String() {"ProjectGUID", "LinkGUID"}, New String() {strProjectGUID, CStr(oReader.Item("LinkGUID"))})
                Loop
            Finally
                ' The reader is disposed in Finally, so it is released even when one of the DELETE
                ' statements throws.
                If Not oReader Is Nothing Then
                    oReader.Dispose()
                End If
            End Try
        End Using

    End Sub


    ''' <summary>
    ''' Saves a root entity package in one transaction. vData(1)(1) holds the root entity GUID and
    ''' vData(1)(2) its type. The type decides which security check applies and whether a Projects
    ''' row is created. FullSave first removes the entity's links and properties, and the returned
    ''' value is the change time used for the whole save.
    ''' </summary>
    Public Function SaveRootEntity(ByVal strApplication As String, _
                                 ByVal strDatabaseGUID As String, _
                                 ByVal strUserLogon As String, _
                                 ByVal strUserPassword As String, _
                                 ByVal strLanguageCode As String, _
                                 ByVal strProjectGUID As String, _
                                 ByRef vData As Object, _
                                 ByVal FullSave As Boolean, _
                                 Optional ByVal fPublicCall As Boolean = False, _
                                 Optional ByVal rootDocData As IndexDocData = Nothing) As DateTime
        Try
            Dim dwSecurityDatabase As Integer
            Dim dwSecurityProject As Integer
            Dim strUserGUID As String
            Dim strStamp As String
            Dim rootEntityGuid As String
            Dim strProjectTemplateIsUsers As String
            Dim strRootEntityType As String
            Dim dateChanged As DateTime
            Dim registryServices As New RegistryServices

            Using timer = New NodeTimer

                ' The time is taken once, so the saved data and the return value carry the same
                ' change date.
                dateChanged = Now()

                Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, -1, "", fPublicCall), DbConnection)

                    ' Everything from the start event to tx.Complete runs inside this scope. A
                    ' thrown security check therefore leaves it incomplete, and nothing of the
                    ' save is completed.
                    Using tx = New TransactionScope(refConn)

                        ' vData is late-bound, so these indexes are resolved at run time. A
                        ' package without this shape fails here, inside the Try, and is logged by
                        ' the Catch.
                        rootEntityGuid = vData(1)(1)
                        strRootEntityType = vData(1)(2)

                        ' The start event receives the connection and the open transaction, so
                        ' handlers can work inside the same transaction as the save.
                        mEventManager.Raise(New EntityStartSaveEvent(strDatabaseGUID, refConn, tx.Transaction))

                        ' ReadProjectUserInfo is called without a project here. After it runs, the
                        ' code reads the user GUID, stamp and both security levels from the local
                        ' variables passed to it; a database level below 2 stops the save.
                        If strRootEntityType = "ET_DATABASE" Then
                            'Get permissions for saving project information
                            ReadProjectUserInfo(refConn, strUserLogon, strUserPassword, String.Empty, strUserGUID, strStamp, dwSecurityProject, dwSecurityDatabase, strProjectTemplateIsUsers)
                            If dwSecurityDatabase < 2 Then
                                Throw New Exception("SaveRootEntity: Mangler rettigheder for at gemme database information")
                            End If
                        ElseIf strRootEntityType = "ET_PROJECT" Then

                            'Get permissions for saving project information or set up new project
                            If Exists(refConn, "SELECT * FROM Projects Where ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), New String() {"ProjectGUID"}, New String() {rootEntityGuid}) = False Then
                                'New project

                                'check for create project security
                                ReadProjectUserInfo(refConn, strUserLogon, strUserPassword, String.Empty, strUserGUID, strStamp, dwSecurityProject, dwSecurityDatabase, strProjectTemplateIsUsers)

                                ' A new project may be created only with a database security level
                                ' above 0. Its creator is added to ProjectUsers with SecurityLevel
                                ' 4.
                                If dwSecurityDatabase > 0 Then

                                    ExecuteSQL(refConn, "INSERT INTO Projects (ProjectGUID, InternetShared, ApplicationName) VALUES (" & SqlParameterMarker(refConn, "ProjectGUID") & ", 0," & SqlParameterMarker(refConn, "ApplicationName") & ")", False, New String() {"ProjectGUID", "ApplicationName"}, New String() {rootEntityGuid, strApplication})
                                    ExecuteSQL(refConn, "INSERT INTO ProjectUsers (ProjectGUID, UserGUID, SecurityLevel) VALUES (" & SqlParameterMarker(refConn, "ProjectGUID") & "," & SqlParameterMarker(refConn, "UserGUID") & ", 4)", False, New String() {"ProjectGUID", "UserGUID"}, New String() {rootEntityGuid, strUserGUID})

                                    ' The value read into strProjectTemplateIsUsers is overwritten
                                    ' with a fixed GUID. That user gets level 4 on the new project
                                    ' as well, unless it is the creator, which avoids inserting
                                    ' the same user twice.
                                    strProjectTemplateIsUsers = "{4513D1CE-3D9B-448F-A5BF-1FDD1075E1E0}"
                                    If strUserGUID <> strProjectTemplateIsUsers Then
                                        'Give template user full permissions to add reports to this project
                                        ExecuteSQL(refConn, "INSERT INTO ProjectUsers (ProjectGUID, UserGUID, SecurityLevel) VALUES (" & SqlParameterMarker(refConn, "ProjectGUID") & "," & SqlParameterMarker(refConn, "UserGUID") & ", 4)", False, New String() {"ProjectGUID", "UserGUID"}, New String() {rootEntityGuid, strProjectTemplateIsUsers})
                                    End If
                                Else
                                    Throw New Exception("SaveRootEntity: Mangler rettigheder for at oprette projekt/produktbank")
                                End If
                            Else
                                ' get permissions for saving existing project
                                ReadProjectUserInfo(refConn, strUserLogon, strUserPassword, rootEntityGuid, strUserGUID, strStamp, dwSecurityProject, dwSecurityDatabase, strProjectTemplateIsUsers)
                                ' An existing project needs a project security level of at least
                                ' 3. This level comes from ReadProjectUserInfo called with the
                                ' root entity GUID as the project.
                                If dwSecurityProject < 3 Then
                                    Throw New Exception("SaveRootEntity: Mangler rettigheder for at gemme projekt/produktbank")
                                End If
                            End If
                        ElseIf strRootEntityType = "ET_FOLDER" Then
                            'folders are always saved in templateproject - on the same level as projects. These are not really part of the normal database, this is added for publicwebservice purposes. 

                            'Get permissions for saving project information or set up new project
                            If Exists(refConn, "SELECT * FROM Projects Where ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), New String() {"ProjectGUID"}, New String() {rootEntityGuid}) = False Then

                                'check for create project security
                                ReadProjectUserInfo(refConn, strUserLogon, strUserPassword, String.Empty, strUserGUID, strStamp, dwSecurityProject, dwSecurityDatabase, strProjectTemplateIsUsers)

                                ' A new folder is stored as a Projects row in the same way as a
                                ' new project, but this branch checks no database security level
                                ' before inserting.
                                ExecuteSQL(refConn, "INSERT INTO Projects (ProjectGUID, InternetShared, ApplicationName) VALUES (" & SqlParameterMarker(refConn, "ProjectGUID") & ", 0," & SqlParameterMarker(refConn, "ApplicationName") & ")", False, New String() {"ProjectGUID", "ApplicationName"}, New String() {rootEntityGuid, strApplication})
                                ExecuteSQL(refConn, "INSERT INTO ProjectUsers (ProjectGUID, UserGUID, SecurityLevel) VALUES (" & SqlParameterMarker(refConn, "ProjectGUID") & "," & SqlParameterMarker(refConn, "UserGUID") & ", 4)", False, New String() {"ProjectGUID", "UserGUID"}, New String() {rootEntityGuid, strUserGUID})

                                strProjectTemplateIsUsers = "{4513D1CE-3D9B-448F-A5BF-1FDD1075E1E0}"
                                If strUserGUID <> strProjectTemplateIsUsers Then
                                    'Give template user full permissions to add documents to templateproject
                                    ExecuteSQL(refConn, "INSERT INTO ProjectUsers (ProjectGUID, UserGUID, SecurityLevel) VALUES (" & SqlParameterMarker(refConn, "ProjectGUID") & "," & SqlParameterMarker(refConn, "UserGUID") & ", 4)", False, New String() {"ProjectGUID", "UserGUID"}, New String() {rootEntityGuid, strProjectTemplateIsUsers})
                                End If
                            Else
                                ' get permissions for saving existing project
                                ReadProjectUserInfo(refConn, strUserLogon, strUserPassword, rootEntityGuid, strUserGUID, strStamp, dwSecurityProject, dwSecurityDatabase, strProjectTemplateIsUsers)
                                If dwSecurityProject < 3 Then
                                    Throw New Exception("SaveRootEntity: Mangler rettigheder for at gemme projekt/produktbank")
                                End If
                            End If
                        Else
                            'Get permissions for saving in referenced project
                            If ReadProjectUserInfo(refConn, strUserLogon, strUserPassword, strProjectGUID, strUserGUID, strStamp, dwSecurityProject, dwSecurityDatabase, strProjectTemplateIsUsers) = False Then
                                ' For any other root type the permission is checked against
                                ' strProjectGUID, and a False result from ReadProjectUserInfo
                                ' stops the save.
                                Throw New Exception("EntityServices::SaveEntity: Security error")
                            End If
                        End If

                        ' A full save clears the root entity's links and property rows in
                        ' strProjectGUID before p_SaveEntity writes the package again. The
                        ' clearing and the rewrite share the transaction.
                        If FullSave Then
                            'Make sure we delete out all property values
                            rootEntityGuid = vData(1)(1)

                            ' Links go first, through p_DeleteEntityLinks on the same connection,
                            ' so they are removed inside the open transaction.
                            p_DeleteEntityLinks(refConn, strProjectGUID, rootEntityGuid)

                            'Delete all property value, lookup, ord and hierarchy values 
                            ExecuteSQL(refConn, "DELETE FROM EntityProperties WHERE ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID") & _
                           " AND EntityGUID=" & SqlParameterMarker(refConn, "EntityGUID"), False, New String() {"ProjectGUID", "EntityGUID"}, New String() {strProjectGUID, rootEntityGuid})

                        End If

                        ' The user GUID, stamp and security levels read above are passed on, so
                        ' the entity save uses the permissions checked in this method. The last
                        ' argument passes False for blnMySQL.
                        p_SaveEntity(refConn, strApplication, strProjectGUID, strLanguageCode, strUserGUID, strStamp, dwSecurityDatabase, _
                        dwSecurityProject, vData, dateChanged, rootDocData, strDatabaseGUID, False)

                        ' Complete comes after p_SaveEntity, so a failure while writing the entity
                        ' leaves the scope incomplete.
                        tx.Complete()

                        SaveRootEntity = dateChanged

                        ' The end event is raised after Complete but still inside the Using. It
                        ' carries only the database GUID, not the connection or the transaction.
                        mEventManager.Raise(New EntityEndSaveEvent(strDatabaseGUID))

                    End Using 'Transaction
                End Using
            End Using
        Catch ex As Exception
            ' The logger is looked up from the declaring type of this method. The exception is
            ' logged and then rethrown with Throw, which keeps its original stack trace.
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
            log.Error(ex)
            Throw
        End Try
    End Function

    Private Function p_SaveEntity(ByVal refConn As DbConnection, _
                                     ByVal strApplication As String, _
                                     ByVal strProjectGUID As String, _
                                     ByVal strLanguageCode As String, _
                                     ByVal strUserGUID As String, _
                                     ByVal strStamp As String, _
                                     ByVal dwSecurityDatabase As Integer, _
                                     ByVal dwSecurityProject As Integer, _
                                     ByRef vEntityPackage As Object, _
                                     ByVal dtChangedDate As DateTime, _
                                     ByVal rootEntityGuid As IndexDocData, _
                                     ByVal databaseGuid As String, _
                      Optional ByVal blnMySQL As Boolean = False) As Boolean

        ' A new helper is created for each call, so no helper state is carried from one save to
        ' the next.
        Dim helper = New SaveEntityHelper()

        ' The helper receives this instance's event manager, so events it raises reach the same
        ' subscribers as the start and end events in SaveRootEntity.
        helper.mEventManager = mEventManager

        ' All arguments are handed over unchanged. The IndexDocData argument is passed in the slot
        ' named rootEntityGuid, and the helper's result becomes the return value.
        p_SaveEntity = helper.SaveEntity(refConn, strApplication, strProjectGUID, strLanguageCode, strUserGUID, strStamp, dwSecurityDatabase, dwSecurityProject, vEntityPackage, dtChangedDate, rootEntityGuid, databaseGuid, blnMySQL)
    End Function

    ''' <summary>
    ''' Marks an entity as deleted rather than removing its rows. The counting query in GetSFBCount
    ''' skips rows with this status, so the entity is no longer counted there.
    ''' </summary>
    Public Function DeleteEntity(ByVal strApplication As String, _
                                ByVal strDatabaseGUID As String, _
                                ByVal strUserLogon As String, _
                                ByVal strUserPassword As String, _
                                ByVal strProjectGUID As String, _
                                ByVal strEntityGUID As String, _
                    Optional ByVal fPublicCall As Boolean = False) As Boolean
        Try
            Dim fResult As Boolean

            fResult = False


            Using refConn = DirectCast(GetConnection(strApplication, strDatabaseGUID, String.Empty, String.Empty, String.Empty, False, String.Empty, String.Empty, -1, "", fPublicCall), DbConnection)
                ' Only the Entities row changes. Its property and link rows stay in place, and a
                ' GUID pair that matches no row still runs without error.
                ExecuteSQL(refConn, "UPDATE Entities SET StatusType='STATUS_DELETED' WHERE EntityGUID=" & SqlParameterMarker(refConn, "EntityGUID") & " AND ProjectGUID=" & SqlParameterMarker(refConn, "ProjectGUID"), False, New String() {"EntityGUID", "ProjectGUID"}, New String() {strEntityGUID, strProjectGUID})
                'Return success
                fResult = True
            End Using

            ' fResult is True whenever this line is reached, since any failure above leaves
            ' through the Catch and is rethrown.
            Return fResult
        Catch ex As Exception
            ' As in SaveRootEntity, the exception is logged under this class's logger and then
            ' rethrown unchanged.
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
            log.Error(ex)
            Throw
        End Try
    End Function

End Class
