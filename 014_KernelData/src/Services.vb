' Reads entities and their properties by building SQL text with quote-escaped values. Each method
' opens its own connection through GetConnection, and its Using block disposes that connection
' before the method returns. DeleteRegistryNode removes a registry node only after checking that
' no entity property or child node refers to it. Private helpers rewrite HTML in place.
' Blockquotes become indented paragraphs or are removed, and tables get default border attributes.
' ValidateTable counts the cells in each row, and CheckForAndInsertMissingCells pads the short
' rows. LogCallback passes log messages to the handlers of its event through one shared instance.
Imports System.Data.Common
Imports log4net

Partial Public Class EntityServices

#Region "Declarations"
    Dim mEventManager As EventManager
#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns every property row of one entity, each repeating the entity's header columns, with
    ''' creator and changer names resolved through two joins on Users. The joins are inner, so no
    ''' rows come back for an entity without properties, or for one whose CreatedBy or ChangedBy has
    ''' no Users row. The connection is disposed as the function returns, so the caller reads the
    ''' result after that.
    ''' </summary>
    Public Function ReadEntity(ByVal strApplication As String, _
                                ByVal strDatabaseGUID As String, _
                                ByVal strUserLogon As String, _
                                ByVal strUserPassword As String, _
                                ByVal strEntityGUID As String, _
                                ByVal strProjectGUID As String, _
                                Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim strSQL As String

        Using conn As DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            Dim rdrData As DataTableReader

            ' GetBlobFieldFlags(conn) ends the select list and FROM follows it directly, so its
            ' text must end with whitespace.
            strSQL = "SELECT E.ProjectGUID, E.EntityGUID, E.EntityType, E.StatusType, E.GuarantyStamp, " & _
                            "U1.UserFullname As CreatedByUser, E.CreatedDate, U2.UserFullname As ChangedByUser, " & _
                            "E.ChangedDate, LanguageCode, PropertyTagCode, UnitType, " & _
                            "ValueText, ValueLong, ValueFloat, ValueDateTime, ValueNodeKey, ValueLanguageCode, " & _
                            "ValueProjectGUID, ValueEntityGUID, " & GetBlobFieldFlags(conn) & _
                    "FROM Entities E, EntityProperties P, Users U1, Users U2 " & _
                    "WHERE E.ProjectGUID = '" & EscapeSqlText(strProjectGUID) & "' " & _
                    "AND   U1.UserGUID = E.CreatedBy " & _
                    "AND U2.UserGUID = E.ChangedBy " & _
                    "AND   E.EntityGUID = '" & EscapeSqlText(strEntityGUID) & "' " & _
                    "AND   E.ProjectGUID = P.ProjectGUID " & _
                    "AND   E.EntityGUID = P.EntityGUID "

            rdrData = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)

            ReadEntity = rdrData

        End Using

    End Function


    ''' <summary>
    ''' Like ReadEntity, but limited to one language code and returning only property columns,
    ''' including both blob columns. Users is still joined twice, so those joins act only as
    ''' filters.
    ''' </summary>
    Public Function ReadEntity2(ByVal strApplication As String, _
                                ByVal strDatabaseGUID As String, _
                                ByVal strUserLogon As String, _
                                ByVal strUserPassword As String, _
                                ByVal strEntityGUID As String, _
                                ByVal strProjectGUID As String, _
                                ByVal strLanguageCode As String, _
                                Optional ByVal fPublicCall As Boolean = False) As DbDataReader

        Dim strSQL As String

        Using conn As DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            strSQL = "SELECT PropertyTagCode, UnitType, " & _
                            "LanguageCode, ValueText, ValueLong, ValueFloat, ValueDateTime, ValueNodeKey, ValueLanguageCode, " & _
                            "ValueProjectGUID, ValueEntityGUID, ValueByteBlob, ValueTextBlob " & _
                    "FROM entities e, entityproperties p, users u1, users u2 " & _
                    "WHERE e.ProjectGUID = '" & EscapeSqlText(strProjectGUID) & "' " & _
                    "AND   u1.UserGUID = e.CreatedBy " & _
                    "AND u2.UserGUID = e.ChangedBy " & _
                    "AND   e.EntityGUID = '" & EscapeSqlText(strEntityGUID) & "' " & _
                    "AND   e.ProjectGUID = p.ProjectGUID " & _
                    "AND   e.EntityGUID = p.EntityGUID " & _
                    "AND   p.LanguageCode = '" & EscapeSqlText(strLanguageCode) & "'"

            ReadEntity2 = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)

        End Using

    End Function


    ''' <summary>
    ''' Returns ValueTextBlob from the first row that matches the project, entity, language and tag
    ''' code. The result is DBNull.Value both when no row matches and when the column is NULL.
    ''' </summary>
    Public Function ReadTextStream(ByVal strApplication As String, _
                                ByVal strDatabaseGUID As String, _
                                ByVal strUserLogon As String, _
                                ByVal strUserPassword As String, _
                                ByVal strProjectGUID As String, _
                                ByVal strEntityGUID As String, _
                                ByVal strPropertyTagCode As String, _
                                ByVal strLanguageCode As String, _
                                Optional ByVal fPublicCall As Boolean = False) As Object

        Dim strSQL As String

        Using conn As DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            strSQL = "SELECT ValueTextBlob FROM EntityProperties WHERE " & _
                     "ProjectGUID ='" & EscapeSqlText(strProjectGUID) & "' AND   " & _
                     "EntityGUID = '" & EscapeSqlText(strEntityGUID) & "' AND   " & _
                     "LanguageCode = '" & EscapeSqlText(strLanguageCode) & "' AND   " & _
                     "PropertyTagCode = '" & EscapeSqlText(strPropertyTagCode) & "'"

            ' The reader is typed Object, so Read and Item bind late. A Return inside the block
            ' still disposes the reader and then the connection.
            Using rdr As Object = ExecuteSQL(conn, strSQL, True)

                If rdr.Read Then
                    Return rdr.Item("ValueTextBlob")
                Else
                    Return DBNull.Value
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Same lookup as ReadTextStream, but for ValueByteBlob, with the same DBNull result.
    ''' </summary>
    Public Function ReadByteStream(ByVal strApplication As String, _
                                ByVal strDatabaseGUID As String, _
                                ByVal strUserLogon As String, _
                                ByVal strUserPassword As String, _
                                ByVal strProjectGUID As String, _
                                ByVal strEntityGUID As String, _
                                ByVal strPropertyTagCode As String, _
                                ByVal strLanguageCode As String, _
                                Optional ByVal fPublicCall As Boolean = False) As Object

        Dim strSQL As String

        Using conn As DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)
            strSQL = "SELECT ValueByteBlob FROM EntityProperties WHERE " & _
                     "ProjectGUID ='" & EscapeSqlText(strProjectGUID) & "' AND   " & _
                     "EntityGUID = '" & EscapeSqlText(strEntityGUID) & "' AND   " & _
                     "LanguageCode = '" & EscapeSqlText(strLanguageCode) & "' AND   " & _
                     "PropertyTagCode = '" & EscapeSqlText(strPropertyTagCode) & "'"

            Using rdr As Object = ExecuteSQL(conn, strSQL, True)

                If rdr.Read Then
                    Return rdr.Item("ValueByteBlob")
                Else
                    Return DBNull.Value
                End If

            End Using

        End Using
    End Function


    ''' <summary>
    ''' Both checks run before any delete, so a refused node leaves every table unchanged. A node is
    ''' refused with CannotDeleteRegNode when an entity property uses it as ValueNodeKey or a
    ''' Registry row names it as ParentNodeKey. True is returned only after both deletes have run.
    ''' </summary>
    Public Function DeleteRegistryNode(ByVal strApplication As String, _
                                    ByVal strDatabaseGUID As String, _
                                    ByVal strUserLogon As String, _
                                    ByVal strUserPassword As String, _
                                    ByVal nodeKey As String, _
                                    Optional ByVal fPublicCall As Boolean = False) As Boolean

        Dim strSQL As String

        strSQL = "select * from entityproperties where valuenodekey = '" & EscapeSqlText(nodeKey) & "'"

        Using conn As DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            Using rdrData As Object = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)

                If rdrData.HasRows Then
                    DeleteRegistryNode = False
                    Throw New CannotDeleteRegNode("Det er ikke muligt at slette knuden, da den bruges i en entitet")
                End If

            End Using

            strSQL = "select * from Registry where ParentNodeKey = '" & EscapeSqlText(nodeKey) & "'"

            Using rdrData As Object = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)

                If rdrData.HasRows Then
                    DeleteRegistryNode = False
                    Throw New CannotDeleteRegNode("Det er ikke muligt at slette knuden, da den er forældrer til en anden knude")
                End If

                ' Language rows go first and the Registry row last, so a reference from
                ' RegistryLanguage to Registry, if the schema has one, does not block the second
                ' delete.
                strSQL = " delete from RegistryLanguage " & _
                            "where NodeKey = '" & EscapeSqlText(nodeKey) & "'"
                ExecuteSQL(conn, strSQL, False)

                strSQL = " delete from Registry " & _
                            "where NodeKey = '" & EscapeSqlText(nodeKey) & "'"
                ExecuteSQL(conn, strSQL, False)

                DeleteRegistryNode = True

            End Using

        End Using

    End Function


    ''' <summary>
    ''' Doubles every single quote so the value fits inside a quoted SQL literal: it's becomes
    ''' it''s, which the database reads back as it's.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function


    ''' <summary>
    ''' Rewrites the first BLOCKQUOTE block, then calls itself on the result, so blocks are handled
    ''' in document order. A block containing &lt;P&gt; keeps its content: each &lt;P&gt; is
    ''' indented 20mm, and the blockquote tags and line breaks are dropped. Any other block is
    ''' deleted. Each pass removes the opening tag it found, so recursion ends when none remains or
    ''' one has no closing tag.
    ''' </summary>
    Private Sub FixBlockquote(ByRef sHTML As String)
        Dim nBlockQuoteEnd As Integer
        Dim sULOL As String
        Dim nStart As Integer
        Dim nULOLStartPos As Integer

        nBlockQuoteEnd = 0

        ' InStr compares binary by default, so only the upper-case opening tag is found; the
        ' closing tag is matched ignoring case.
        nULOLStartPos = InStr(1, sHTML, "<BLOCKQUOTE>")
        If nULOLStartPos > 0 Then

            'Test to check what is before the code
            For nStart = nULOLStartPos - 1 To 1 Step -1
                sULOL = ""

                ' The nearest "<" before the block starts the preceding tag. Line breaks and
                ' spaces are stripped from it, so "</UL> " followed by a newline still matches.
                If Mid(sHTML, nStart, 1) = "<" Then

                    sULOL = Mid(sHTML, nStart, nULOLStartPos - nStart)
                    'Remove all newline
                    sULOL = Replace(sULOL, vbCr, "")
                    sULOL = Replace(sULOL, vbCrLf, "")
                    sULOL = Replace(sULOL, vbLf, "")
                    sULOL = Replace(sULOL, " ", "")

                    ' The list tag itself stays in place. Only the marker is prefixed to the
                    ' replacement text, and the marker is lost if the block is deleted.
                    If LCase(sULOL) = "</ul>" Or LCase(sULOL) = "</ol>" Then
                        sULOL = " ##ULOLFIX## "
                    Else
                        sULOL = ""
                    End If

                    Exit For
                End If

            Next nStart

            nBlockQuoteEnd = InStr(nULOLStartPos, sHTML, "</BLOCKQUOTE>", CompareMethod.Text)
            ' Without a closing tag, sHTML is left unchanged and the recursion stops.
            If nBlockQuoteEnd = 0 Then Exit Sub
            ' 13 is the length of "</BLOCKQUOTE>", so the block taken includes both tags.
            sULOL = sULOL & Mid(sHTML, nULOLStartPos, nBlockQuoteEnd - nULOLStartPos + Len("</BLOCKQUOTE>"))

            'Test if the code contains <P>
            If InStr(1, sULOL, "<P>") > 0 Then
                'Insert the < style="margin-left: 20mm">
                sULOL = Replace(sULOL, "<P>", "<P style=""margin-left: 20mm"">")

                'Remove < BLOCKQUOTE> tags
                sULOL = Replace(sULOL, "<BLOCKQUOTE>", "")
                sULOL = Replace(sULOL, "</BLOCKQUOTE>", "")

                'Remove linebreaks and indentation from start of new line
                sULOL = Replace(sULOL, vbCrLf & "  ", "")
                'Remove all newline
                sULOL = Replace(sULOL, vbCrLf, "")

            Else
                'Simply remove the complete text between start and end tags
                sULOL = ""
            End If

            ' Example: for "</UL><BLOCKQUOTE><P>x</BLOCKQUOTE>z", the start is 6, the end 22 and
            ' the length 35. The left part is "</UL>", and the right part is Right(35 - 22 - 13 +
            ' 1) = "z". The middle becomes the marker followed by the indented "<P ...>x".
            sHTML = Left(sHTML, nULOLStartPos - 1) & sULOL & Right(sHTML, Len(sHTML) - nBlockQuoteEnd - Len("</BLOCKQUOTE>") + 1)
            Call FixBlockquote(sHTML)
        End If

    End Sub

    ''' <summary>
    ''' Adds BORDER, CELLPADDING and CELLSPACING only to the first "&lt;TABLE " tag lacking BORDER and to the
    ''' first bare "&lt;TABLE&gt;", then pads the rows of the tables.
    ''' </summary>
    Private Sub ValidateHTML(ByRef sHTML As String)
        Dim nTblEnd As Integer
        Dim nTblStart As Integer
        Dim sTableStart As String

        nTblEnd = 0
        nTblStart = InStr(1, sHTML, "<TABLE ")
        If nTblStart > 0 Then

            nTblEnd = InStr(nTblStart, sHTML, ">", CompareMethod.Text)
            ' Searching the upper-cased text up to the first ">" limits the BORDER check to this
            ' tag.
            If InStr(nTblStart, UCase(Left(sHTML, nTblEnd)), "BORDER", CompareMethod.Text) = 0 Then
                ' sTableStart stops before ">", so the defaults land inside the tag: <TABLE
                ' WIDTH=50%> becomes <TABLE WIDTH=50% BORDER="3" CELLPADDING="1" CELLSPACING="3">.
                sTableStart = Mid(sHTML, nTblStart, nTblEnd - nTblStart)
                sHTML = Replace(sHTML, sTableStart, sTableStart & " BORDER=""3"" CELLPADDING=""1"" CELLSPACING=""3""", , 1, CompareMethod.Text)
            End If
            ' Offset 1 makes ValidateTable start at the first table in the whole string, found in
            ' any case.
            ValidateTable(sHTML, 1)
        End If

        nTblStart = InStr(1, sHTML, "<TABLE>")
        If nTblStart > 0 Then
            sHTML = Replace(sHTML, "<TABLE>", "<TABLE BORDER=""3"" CELLPADDING=""1"" CELLSPACING=""3"">", , 1, CompareMethod.Text)
            ValidateTable(sHTML, 1)
        End If

    End Sub


    ''' <summary>
    ''' Scans from the table at or after nOffSet and counts TD cells per row in arCellCount (slots 0
    ''' to 100; cells seen before any TR go into slot 0). At each closing table tag it pads short
    ''' rows, then moves on to the next table. Opening table tags found along the way start a
    ''' recursive call at that position.
    ''' </summary>
    Private Sub ValidateTable(ByRef sHTML As String, ByRef nOffSet As Integer)
        Dim nStart As Integer
        Dim nRowidx As Integer
        Dim nTbStart As Integer
        Dim arCellCount(100) As Integer
        Dim sBufferStart As String

        nTbStart = InStr(nOffSet, UCase(sHTML), "<TABLE")
        nRowidx = 0
        ' Starting 7 characters in, the length of "<TABLE>", stops the table's own tag from being
        ' taken as a nested table.
        nStart = nTbStart + Len("<TABLE>")
        Do While nStart < Len(sHTML)
            nStart = InStr(nStart, sHTML, "<")
            If nStart = 0 Then Exit Do

            sBufferStart = UCase(Mid(sHTML, nStart, Len("<TABLE>")))
            If sBufferStart = "<TABLE>" Or sBufferStart = "<TABLE " Then
                Call ValidateTable(sHTML, nStart)
            End If

            sBufferStart = UCase(Mid(sHTML, nStart, Len("</TABLE>")))
            If sBufferStart = "</TABLE>" Or sBufferStart = "</TABLE " Then
                nStart = nStart + Len("</TABLE>")
                ' nStart is passed ByRef as the table end, so padding inserted by the callee also
                ' moves this scan past the added text.
                Call CheckForAndInsertMissingCells(sHTML, nTbStart, nStart, nRowidx, arCellCount)
                nRowidx = 0
                ' If no later table exists, nStart stays put and the scan runs on to the end of
                ' the string.
                nTbStart = InStr(nStart, UCase(sHTML), "<TABLE")
                If nTbStart > 0 Then
                    nStart = nTbStart + Len("<TABLE>")
                End If

            End If

            ' Only the first four upper-cased characters are compared, so <tr class=x> counts as a
            ' row and <td colspan=2> as one cell.
            sBufferStart = UCase(Mid(sHTML, nStart, Len("<TR>")))
            Select Case sBufferStart
                Case "<TR>"
                    nRowidx = nRowidx + 1
                    arCellCount(nRowidx) = 0
                Case "<TD>"
                    arCellCount(nRowidx) = arCellCount(nRowidx) + 1
                Case "<TR "
                    nRowidx = nRowidx + 1
                    arCellCount(nRowidx) = 0
                Case "<TD "
                    arCellCount(nRowidx) = arCellCount(nRowidx) + 1
            End Select

            nStart = nStart + 1
        Loop

    End Sub


    ''' <summary>
    ''' Pads every row with fewer TD cells than the widest row by adding
    ''' "&lt;TD&gt;&amp;nbsp&lt;/TD&gt;" cells just before the row's closing TR tag. nTableEnd grows
    ''' ByRef by the length inserted.
    ''' </summary>
    Private Sub CheckForAndInsertMissingCells(ByRef sHTML As String, ByRef nTableStart As Integer, ByRef nTableEnd As Integer, ByRef nNumRows As Integer, ByRef arNumOfCells() As Integer)
        Dim sBufferStart As String
        Dim nStart As Integer
        Dim idxRow As Short
        Dim nNumCellBuffer As Integer
        Dim sInsertCell As String
        Dim bInsertCell As Boolean
        Dim nMaxCells As Short

        nNumCellBuffer = 0
        nMaxCells = arNumOfCells(1)
        bInsertCell = False

        ' For rows of 3, 2 and 3 cells, nMaxCells ends at 3 and bInsertCell is set; rows of 2 and
        ' 2 leave the HTML untouched. With nNumRows 0 nothing changes.
        For idxRow = 1 To nNumRows
            If nMaxCells <> arNumOfCells(idxRow) Then
                bInsertCell = True
                If nMaxCells < arNumOfCells(idxRow) Then
                    nMaxCells = arNumOfCells(idxRow)
                End If
            End If
        Next idxRow

        If Not bInsertCell Then Exit Sub

        nStart = nTableStart + 6
        Do While nStart < nTableEnd
            nStart = InStr(nStart, sHTML, "<")

            sBufferStart = UCase(Mid(sHTML, nStart, Len("</TABLE>")))
            If sBufferStart = "</TABLE>" Or sBufferStart = "</TABLE " Then
                Exit Do
            End If

            sBufferStart = UCase(Mid(sHTML, nStart, Len("</TR>")))
            ' Closing TR tags are paired with counts in order: the first closing tag uses row 1's
            ' count, the next row 2's, and so on.
            If sBufferStart = "</TR>" Or sBufferStart = "</TR " Then

                nNumCellBuffer = nNumCellBuffer + 1
                If arNumOfCells(nNumCellBuffer) < nMaxCells Then
                    sInsertCell = ""
                    For idxRow = 1 To nMaxCells - arNumOfCells(nNumCellBuffer)
                        sInsertCell = sInsertCell & "<TD>&nbsp</TD>"
                    Next idxRow
                    sHTML = Mid(sHTML, 1, nStart - 1) & sInsertCell & Mid(sHTML, nStart)
                    ' 14 is the length of "<TD>&nbsp</TD>". Example: rows of 3 and 2 cells give
                    ' one inserted cell, so nStart and nTableEnd each move 14 characters.
                    nStart = nStart + (nMaxCells - arNumOfCells(nNumCellBuffer)) * 14
                    nTableEnd = nTableEnd + (nMaxCells - arNumOfCells(nNumCellBuffer)) * 14
                End If

            End If

            nStart = nStart + 1
        Loop

    End Sub

    ''' <summary>
    ''' Returns the temporary folder with a trailing backslash. Called with a zero-length buffer,
    ''' GetTempPathA returns the size needed, including the terminating null. The second call fills
    ''' a buffer of that size, and the last character is then cut off.
    ''' </summary>
    Public Function GetTempPath() As String
        Dim nBufferLength As Integer
        Dim nPathLength As Short
        Dim sBuffer As String
        Dim sTestBuffer As String

        nBufferLength = 0

        sTestBuffer = ""
        nPathLength = GetTempPathA(nBufferLength, sTestBuffer)

        sBuffer = Space(nPathLength)
        GetTempPathA(nPathLength, sBuffer)
        sBuffer = Left(sBuffer, nPathLength - 1)
        ' "C:\Temp" gets a backslash appended, "C:\Temp\" is kept as it is, and an empty path
        ' yields "\".
        If Len(sBuffer) > 0 Then
            If Right(sBuffer, 1) <> "\" Then
                GetTempPath = sBuffer & "\"
            Else
                GetTempPath = sBuffer
            End If
        Else
            GetTempPath = "\"
        End If

    End Function

    ''' <summary>
    ''' Copies the reader into a new table: each column is named and typed from a schema row's
    ''' ColumnName and DataType, then each remaining record becomes a row, with fields assigned by
    ''' name. The reader is left at its end, and a duplicate column name makes Columns.Add throw
    ''' DuplicateNameException.
    ''' </summary>
    Private Function ReaderToDataTable(ByVal reader As DbDataReader) As DataTable
        Dim schemaTable As DataTable = reader.GetSchemaTable

        ReaderToDataTable = New DataTable

        For Each row As DataRow In schemaTable.Rows
            ReaderToDataTable.Columns.Add(New DataColumn(CStr(row.Item("ColumnName")), row.Item("DataType")))
        Next

        While reader.Read
            Dim newDataRow As DataRow = ReaderToDataTable.NewRow

            For i As Integer = 0 To reader.FieldCount - 1
                newDataRow(reader.GetName(i)) = reader.GetValue(i)
            Next

            ReaderToDataTable.Rows.Add(newDataRow)
        End While

    End Function

    Public Sub New(ByVal eventManager As EventManager)
        Me.mEventManager = eventManager
    End Sub
#End Region

End Class

''' <summary>
''' With no handler attached to mMessage, RaiseEvent does nothing and the message is dropped.
''' </summary>
Public Class LogCallback
    Private Shared mInstance As LogCallback


    Public Delegate Sub mMessageEventHandler(ByVal group As Enums.enmLogGroup, ByVal message As String)
    Public Event mMessage As mMessageEventHandler

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates the instance on first access and returns the same one afterwards; the constructor is
    ''' private, so code outside the class can get an instance only here.
    ''' </summary>
    Public Shared ReadOnly Property DefaultInstance As LogCallback
        Get
            If mInstance Is Nothing Then
                mInstance = New LogCallback
            End If
            Return mInstance
        End Get
    End Property

    ''' <summary>
    ''' Log takes the message first, while the event passes the group first.
    ''' </summary>
    Sub Log(ByVal [message] As String, ByVal group As Enums.enmLogGroup)
        RaiseEvent mMessage(group, [message])
    End Sub

    Sub SqlLog(ByVal [message] As String)
        RaiseEvent mMessage(Enums.enmLogGroup.Sql, [message])
    End Sub

End Class
