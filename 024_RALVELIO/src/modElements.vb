''' <summary>
''' Repair passes over the doubly linked cElement list that CHTML builds from HTML text.
''' ELEMENTS_BuildFromHTML parses the text into the list. ELEMENT_FixTables then inserts missing
''' TABLE, TR and TD tags, ELEMENT_FixCanvases gives each element a CCanvas and balances paragraphs,
''' lists and formatting, and ELEMENT_RemoveEmptyTagBlocks drops paragraphs that hold no text. The
''' passes only mark unwanted elements with Delete; ELEMENT_RemoveDeletedTags unlinks them later
''' with Remove.
''' </summary>
Module modElements
''' <summary>
''' Returns a new CTableInfo, whose Valid stays False unless refElement is a TABLE start tag.
''' </summary>
Public Function ELEMENT_GetTableInfo(ByVal refElement As cElement) As CTableInfo
    Dim R As CTableInfo
    R = New CTableInfo
    R.x_Init(refElement)
    ELEMENT_GetTableInfo = R
End Function
''' <summary>
''' Rewinds to the first element so that any node of the list can be passed in. It then unlinks each
''' element marked Deleted, reading NextElement before Remove.
''' </summary>
Public Sub ELEMENT_RemoveDeletedTags(ByVal refRunner As cElement)
    Dim NextP As cElement
    If refRunner Is Nothing = False Then
        ' ROLL OVER TO HEADER
        Do While refRunner.PreviousElement Is Nothing = False
            refRunner = refRunner.PreviousElement
        Loop

        ' MAIN LOOP
        Do While refRunner Is Nothing = False
            If refRunner.Deleted Then
                NextP = refRunner.NextElement
                refRunner.Remove()
                refRunner = NextP
            Else
                refRunner = refRunner.NextElement
            End If
        Loop
    End If
End Sub
''' <summary>
''' tmpP remembers the latest paragraph start, and HasText records whether any text element after it
''' held text. When a paragraph end is reached and HasText is still False, the whole block is marked
''' deleted.
''' </summary>
Public Sub ELEMENT_RemoveEmptyTagBlocks(ByVal refRunner As cElement)
    Dim HasText As Boolean
    Dim delX As Boolean
    Dim tmpP As cElement
    Do While refRunner Is Nothing = False
        If refRunner.IsParagraphTag Then
            If refRunner.IsEndTag = False Then
                tmpP = refRunner
                HasText = False
            Else
                If HasText = False Then
                    ' delX is computed before the element is marked, so the loop marks everything
                    ' from the start tag through the first paragraph end tag, that end tag
                    ' included. refRunner is that end tag, so the condition on the next line
                    ' holds.
                    delX = ((tmpP.IsEndTag) And (tmpP.IsParagraphTag))
                    Do While delX = False
                        delX = ((tmpP.IsEndTag) And (tmpP.IsParagraphTag))
                        If refRunner.IsText Or refRunner.IsParagraphTag Then Call tmpP.Delete()
                        tmpP = tmpP.NextElement
                    Loop
                End If
            End If
        ElseIf refRunner.IsText And HasText = False Then
            ' Once text is found in the block, later text is not checked. ContainsText decides
            ' whether a text element counts.
            HasText = refRunner.ContainsText
        End If
        refRunner = refRunner.NextElement
    Loop
End Sub
''' <summary>
''' TableStatus holds the state of the innermost open table and is Nothing outside any table;
''' TableStack holds the states of the enclosing tables. When a tag is missing, x_AddBefore inserts
''' it and GoTo NextTry processes the inserted element first, so the state changes in document
''' order. NextElement then comes back to the original element. Example: a lone TD becomes TABLE,
''' TR, TD.
''' </summary>
Public Sub ELEMENT_FixTables(ByVal refRunner As cElement)
    Dim PE As cElement
    Dim TableStack As CStack
    Dim TableStatus As CTableStatus
    Dim Fixes As New Collection
    Dim tmpP As cElement

    TableStack = New CStack

    Do While refRunner Is Nothing = False
        If refRunner.Deleted = False Then
NextTry:
            PE = refRunner
            If refRunner.IsEndTag Then
                Select Case refRunner.TAG
                    ' An end tag with nothing open to close is marked deleted. A /TR inside an
                    ' open cell gets a /TD inserted first.
                    Case "TR"
                        If TableStatus Is Nothing Then
                            Call refRunner.Delete()
                        ElseIf TableStatus.InRow = False Then
                            Call refRunner.Delete()
                        ElseIf TableStatus.InCell Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("/TD"))
                            GoTo NextTry
                        Else
                            TableStatus.InRow = False
                        End If
                    Case "TD"
                        If TableStatus Is Nothing Then
                            Call refRunner.Delete()
                        ElseIf TableStatus.InCell = False Then
                            Call refRunner.Delete()
                        Else
                            TableStatus.InCell = False
                        End If
                    ' /TABLE first closes any open cell and row. It then links the table's start
                    ' tag to this end tag as TwinTag and restores the enclosing table's state.
                    Case "TABLE"
                        If TableStatus Is Nothing Then
                            Call refRunner.Delete()
                        ElseIf TableStatus.InCell Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("/TD"))
                            GoTo NextTry
                        ElseIf TableStatus.InRow Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("/TR"))
                            GoTo NextTry
                        Else
                            TableStatus.TableStartElement.TwinTag = refRunner
                            TableStatus = CType(TableStack.Pop(), CTableStatus)
                        End If
                    Case Else
                        If refRunner.IsText Then
                            If TableStatus Is Nothing = False Then
                                If TableStatus.InRow = False Then
                                    refRunner = refRunner.x_AddBefore(HTML_CreateElement("TR"))
                                    GoTo NextTry
                                ElseIf TableStatus.InCell = False Then
                                    refRunner = refRunner.x_AddBefore(HTML_CreateElement("TD"))
                                    GoTo NextTry
                                End If
                            End If
                        End If
                End Select
            Else
                Select Case refRunner.TAG
                    ' A TR outside a table gets a TABLE inserted before it. Inside a table, an
                    ' open cell and an open row are closed before the new row opens.
                    Case "TR"
                        If TableStatus Is Nothing Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("TABLE"))
                            GoTo NextTry
                        ElseIf TableStatus.InCell Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("/TD"))
                            GoTo NextTry
                        ElseIf TableStatus.InRow Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("/TR"))
                            GoTo NextTry
                        Else
                            TableStatus.InRow = True
                        End If
                    Case "TD"
                        If TableStatus Is Nothing Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("TABLE"))
                            GoTo NextTry
                        ElseIf TableStatus.InCell Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("/TD"))
                            GoTo NextTry
                        ElseIf TableStatus.InRow = False Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("TR"))
                            GoTo NextTry
                        Else
                            TableStatus.InCell = True
                        End If
                    ' A nested TABLE must sit in a cell, so a TR and a TD are inserted first. The
                    ' current state is then pushed (Nothing for a top-level table) and a fresh
                    ' state starts at this element.
                    Case "TABLE"
                        If TableStatus Is Nothing = False Then
                            If TableStatus.InRow = False Then
                                refRunner = refRunner.x_AddBefore(HTML_CreateElement("TR"))
                                GoTo NextTry
                            ElseIf TableStatus.InCell = False Then
                                refRunner = refRunner.x_AddBefore(HTML_CreateElement("TD"))
                                GoTo NextTry
                            End If
                        End If
                        TableStack.Push(TableStatus)
                        TableStatus = New CTableStatus
                        TableStatus.TableStartElement = refRunner
                    ' Any other start tag inside a table but outside a cell gets a TR and a TD
                    ' inserted, so its content lands in a cell.
                    Case Else
                        If TableStatus Is Nothing = False Then
                            If TableStatus.InRow = False Then
                                refRunner = refRunner.x_AddBefore(HTML_CreateElement("TR"))
                                GoTo NextTry
                            ElseIf TableStatus.InCell = False Then
                                refRunner = refRunner.x_AddBefore(HTML_CreateElement("TD"))
                                GoTo NextTry
                            End If
                        End If
                End Select
            End If
        End If
        refRunner = refRunner.NextElement
    Loop
    ' Tables still open at the end are closed innermost first. /TD, /TR and /TABLE are appended
    ' after PE, the last non-deleted element visited, and each TwinTag is linked. Example: TABLE,
    ' TR, TD, x ends with /TD, /TR, /TABLE after x.
    Do Until TableStatus Is Nothing
        If TableStatus.InCell Then
            PE = PE.x_AddAfter(HTML_CreateElement("/TD"))
        End If
        If TableStatus.InRow Then
            PE = PE.x_AddAfter(HTML_CreateElement("/TR"))
        End If
        PE = PE.x_AddAfter(HTML_CreateElement("/TABLE"))
        TableStatus.TableStartElement.TwinTag = PE
        TableStatus = CType(TableStack.Pop(), CTableStatus)
    Loop
End Sub

''' <summary>
''' Used for OL, UL and BLOCKQUOTE. A start tag is pushed onto the canvas's indent stack. An end tag
''' for which PopIndent returns Nothing is marked deleted.
''' </summary>
Private Sub CheckIndent(ByVal refElement As cElement)
    If refElement.IsEndTag Then
        If refElement.Canvas.PopIndent(refElement) Is Nothing Then
            Call refElement.Delete()
        End If
    Else
        Call refElement.Canvas.PushIndent(refElement)
    End If
End Sub
''' <summary>
''' Tracks the B, U, I, SUP and SUB state on the element's canvas, and marks deleted any tag that
''' would not change that state. The test flag &lt;&gt; IsEndTag is True for a start tag while the
''' flag is already on, or for an end tag while it is off. So a second B inside bold text is
''' dropped.
''' </summary>
Private Sub CheckFormatTag(ByVal refElement As cElement)
    Dim C As CCanvas
    C = refElement.Canvas
    Select Case refElement.TAG
        Case "B"
            If (C.IsBold <> refElement.IsEndTag) Then
                Call refElement.Delete()
            Else
                C.IsBold = Not C.IsBold
            End If
        Case "U"
            If (C.IsUnderLine <> refElement.IsEndTag) Then
                Call refElement.Delete()
            Else
                C.IsUnderLine = Not C.IsUnderLine
            End If
        Case "I"
            If (C.IsItalic <> refElement.IsEndTag) Then
                Call refElement.Delete()
            Else
                C.IsItalic = Not C.IsItalic
            End If
        Case "SUP"
            If (C.IsSuperScript <> refElement.IsEndTag) Then
                Call refElement.Delete()
            Else
                C.IsSuperScript = Not C.IsSuperScript
                ' SUP and SUB are kept exclusive: opening SUP inside SUB inserts /SUB before it
                ' and clears the SUB flag. The SUB case mirrors this.
                If C.IsSuperScript And C.IsSubScript Then
                    Call refElement.x_AddBefore(HTML_CreateElement("/SUB"))
                    C.IsSubScript = False
                End If
            End If
        Case "SUB"
            If (C.IsSubScript <> refElement.IsEndTag) Then
                Call refElement.Delete()
            Else
                C.IsSubScript = Not C.IsSubScript
                If C.IsSubScript And C.IsSuperScript Then
                    Call refElement.x_AddBefore(HTML_CreateElement("/SUP"))
                    C.IsSuperScript = False
                End If
            End If
        Case "A"
    End Select
    C = Nothing
End Sub

''' <summary>
''' Rewinds to the first element, then steps forward past elements marked Deleted. It returns
''' Nothing for a Nothing input or when every element is deleted. Example: deleted, deleted, P
''' returns P.
''' </summary>
Public Function ELEMENT_FindHeader(ByVal refRunner As cElement) As cElement
    If refRunner Is Nothing = False Then
        ' ROLL OVER TO HEADER
        Do While refRunner.PreviousElement Is Nothing = False
            refRunner = refRunner.PreviousElement
        Loop

        ' MOVE RUNNER OVER
        Dim delX As Boolean
        delX = (refRunner.Deleted = False)
        Do While delX = False
            refRunner = refRunner.NextElement
            If refRunner Is Nothing Then
                delX = True
            Else
                delX = (refRunner.Deleted = False)
            End If
        Loop
    End If
    ELEMENT_FindHeader = refRunner
End Function
''' <summary>
''' MyCanvas is the current canvas. Each TD start pushes it and opens a new canvas for the cell, and
''' each /TD ends the cell canvas and pops the outer one, so FixTables must balance the cells first.
''' Both TD and /TD get the cell's canvas. Missing tags are inserted with x_AddBefore and then
''' processed through GoTo NextTry.
''' </summary>
Public Function ELEMENT_FixCanvases(ByVal refRunner As cElement) As cElement
    Dim PE As cElement
    Dim CanvasStack As CStack
    Dim MyCanvas As CCanvas

    CanvasStack = New CStack
    MyCanvas = New CCanvas
    Do While (refRunner Is Nothing = False)
NextTry:
        ' Text is trimmed first. Text that is no longer Valid is marked deleted and gets no
        ' canvas.
        If refRunner.IsText Then
            Call refRunner.TrimText()
            If refRunner.Valid = False Then
                refRunner.Delete()
            End If
        End If

        If refRunner.Deleted = False Then
            refRunner.Canvas = MyCanvas
            If refRunner.TAG = "TD" Then
                If refRunner.IsEndTag = False Then
                    'ENTER TABLE CELL
                    CanvasStack.Push(MyCanvas)
                    MyCanvas = New CCanvas
                    refRunner.Canvas = MyCanvas
                Else
                    MyCanvas.EndCanvas()
                    MyCanvas = CType(CanvasStack.Pop(), CCanvas)
                End If
                refRunner = refRunner.NextElement
                GoTo NextTry
            Else
                MyCanvas.LastElement = refRunner

                ' Text and inline elements need an open paragraph, so a P is inserted before the
                ' first one found outside a paragraph. Inline tags inside a paragraph go through
                ' CheckFormatTag.
                If refRunner.IsTextElement Then
                    If MyCanvas.ParagraphStart Is Nothing Then
                        refRunner = refRunner.x_AddBefore(HTML_CreateElement("P"))
                        GoTo NextTry
                    Else
                        If refRunner.IsText = False Then CheckFormatTag(refRunner)
                    End If
                ElseIf refRunner.IsParagraphTag Then
                    ' A paragraph start first closes any open paragraph with that paragraph's end
                    ' tag. An LI at indent level 0 gets a UL inserted before it.
                    If (refRunner.IsEndTag = False) Then
                        If Not MyCanvas.ParagraphStart Is Nothing Then
                            refRunner = refRunner.x_AddBefore(HTML_CreateElement("/" & MyCanvas.ParagraphStart.TAG))
                            GoTo NextTry
                        Else
                            If refRunner.TAG = "LI" And MyCanvas.IndentLevel = 0 Then
                                refRunner = refRunner.x_AddBefore(HTML_CreateElement("UL"))
                                GoTo NextTry
                            Else
                                MyCanvas.ParagraphStart = refRunner
                                MyCanvas.LastParagraphEnd = Nothing
                            End If
                        End If
                    Else
                        ' A paragraph end is marked deleted unless a paragraph is open and its tag
                        ' matches.
                        If MyCanvas.ParagraphStart Is Nothing Then
                            refRunner.Delete()
                        ElseIf MyCanvas.ParagraphStart.TAG <> refRunner.TAG Then
                            refRunner.Delete()
                        Else
                            MyCanvas.ParagraphStart = Nothing
                            MyCanvas.LastParagraphEnd = refRunner
                        End If
                    End If
                Else
                    ' Any other tag closes an open paragraph first. After that, OL, UL and
                    ' BLOCKQUOTE update the indent stack.
                    If Not MyCanvas.ParagraphStart Is Nothing Then
                        refRunner = refRunner.x_AddBefore(HTML_CreateElement("/" & MyCanvas.ParagraphStart.TAG))
                        GoTo NextTry
                    Else
                        Select Case refRunner.TAG
                            Case "OL", "UL", "BLOCKQUOTE"
                                Call CheckIndent(refRunner)
                        End Select
                    End If
                End If
            End If
        End If
        If refRunner.Canvas Is Nothing And refRunner.Deleted = False Then
            Stop
        End If

        refRunner = refRunner.NextElement
    Loop
    MyCanvas.EndCanvas()
End Function

''' <summary>
''' Parses the text line by line. strHTML is trimmed in place because it is passed ByRef, then split
''' on vbNewLine, and each trimmed line gets vbCr appended. HTML_FindNextElement scans each line,
''' starting each search just after the previous element's EndPos. Invalid elements are skipped; the
''' first valid one becomes the head. Later elements are appended with x_AddAfter, whose returned
''' element keeps PE at the tail. Returns Nothing when no valid element is found.
''' </summary>
Public Function ELEMENTS_BuildFromHTML(ByRef strHTML As String) As cElement
    Dim I As Integer
    Dim tmpP As cElement
    Dim HeadP As cElement
    Dim PE As cElement
    Dim tmp() As String
    Dim strTMP As String

    strHTML = Trim(strHTML)
    tmp = Split(strHTML, vbNewLine, -1, CompareMethod.Binary)
    For I = LBound(tmp) To UBound(tmp)
        strTMP = Trim(tmp(I)) & vbCr

        tmpP = HTML_FindNextElement(strTMP, 0)
        If (tmpP Is Nothing = False) Then
            If HeadP Is Nothing Then
                Do While tmpP Is Nothing = False
                    If tmpP.Valid Then
                        HeadP = tmpP
                        PE = tmpP
                        tmpP = HTML_FindNextElement(strTMP, tmpP.EndPos + 1)
                        Do While tmpP Is Nothing = False
                            If tmpP.Valid Then
                                PE = PE.x_AddAfter(tmpP)
                            End If
                            tmpP = HTML_FindNextElement(strTMP, tmpP.EndPos + 1)
                        Loop
                    Else
                        tmpP = HTML_FindNextElement(strTMP, tmpP.EndPos + 1)
                    End If
                Loop
            Else
                Do While tmpP Is Nothing = False
                    If tmpP.Valid Then
                        PE = PE.x_AddAfter(tmpP)
                    End If
                    tmpP = HTML_FindNextElement(strTMP, tmpP.EndPos + 1)
                Loop
            End If
        End If
    Next
    Return HeadP
End Function

End Module
