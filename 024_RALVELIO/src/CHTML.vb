' Holds a parsed HTML document as a linked list of cElement nodes starting at m.Head. Assigning
' HTML resets the list, strips everything outside the body, builds the list and runs the
' modElements repair passes in a fixed order. Reading HTML walks the list and writes it back out
' with two-space indentation. RemoveTagCode unlinks elements by tag, and Reset_Renamed releases
' every node. Option Compare Text makes the string comparisons in this file case-insensitive.
Option Compare Text

<System.Runtime.InteropServices.ProgId("CHTML_NET.CHTML")> Public Class CHTML
    Private Structure udtHTML
        Dim Head As cElement
        Dim RemovedTagsCount As Integer
        Dim IgnoreHeadingStyles As Boolean
    End Structure
    Private m As udtHTML


    ''' <summary>
    ''' Removes every element whose TAG matches and returns how many were removed; an empty list
    ''' returns 0. Start and end tags both carry the bare name, so both are removed. The first loop
    ''' removes matches at the head and advances m.Head before each Remove, so m.Head never points
    ''' at a removed node; the second loop removes the rest. Example: P, B, text, /B with "b"
    ''' removes 2.
    ''' </summary>
    Public Function RemoveTagCode(ByVal strCode As String) As Integer
        Dim j As Integer
        Dim delX As Boolean
        Dim tmpP As cElement

        strCode = UCase(Trim(strCode))
        tmpP = m.Head
        If tmpP IsNot Nothing Then
            delX = (tmpP.TAG <> strCode)
            Do While delX = False
                m.Head = tmpP.NextElement
                tmpP.Remove()
                j = j + 1
                tmpP = m.Head
                If tmpP Is Nothing Then
                    delX = True
                Else
                    delX = (tmpP.TAG <> strCode)
                End If
            Loop
            Do While tmpP IsNot Nothing
                If tmpP.TAG = strCode Then
                    Dim Tmp As cElement
                    Tmp = tmpP
                    tmpP = tmpP.NextElement
                    Tmp.Remove()
                    j = j + 1
                Else
                    tmpP = tmpP.NextElement
                End If
            Loop
        End If

        Return j
    End Function

    Public ReadOnly Property StartElement() As cElement
        Get
            Return m.Head
        End Get
    End Property
    Public Property IgnoreHeadingStyles() As Boolean
        Get
            Return m.IgnoreHeadingStyles
        End Get
        Set(ByVal Value As Boolean)
            m.IgnoreHeadingStyles = Value
        End Set
    End Property

    Public Property HTML() As String
        Get
            Dim I As Integer
            Dim IgnoreNewLine As Boolean
            Dim Res As String
            If m.Head Is Nothing Then
                HTML = ""
            Else
                Dim tmpP As cElement
                tmpP = m.Head
                Do While tmpP IsNot Nothing
                    ' Consecutive text stays on one line, because only the first text after a line
                    ' break starts a new indented line.
                    If Len(tmpP.TAG) = 0 Then
                        If IgnoreNewLine = False Then
                            Res = Res & vbNewLine & Space(I * 2)
                            IgnoreNewLine = True
                        End If
                        Res = Res & tmpP.ToString(False)
                    Else
                        If tmpP.NewLineBefore Then IgnoreNewLine = False
                        ' Indenting end tags step back one level before they print, never below 0.
                        ' Indenting start tags step in after they print, so content two blocks
                        ' deep starts with 4 spaces.
                        If (tmpP.LayoutIndent And tmpP.IsEndTag) Then
                            I = I - 1
                            If I < 0 Then I = 0
                        End If
                        If IgnoreNewLine = False Then
                            Res = Res & vbNewLine & Space(I * 2)
                            IgnoreNewLine = True
                        End If
                        Res = Res & tmpP.ToString(m.IgnoreHeadingStyles)
                        If tmpP.NewLineAfter Then IgnoreNewLine = False
                        If tmpP.LayoutIndent Then
                            IgnoreNewLine = False
                            If tmpP.IsEndTag = False Then
                                I = I + 1
                            End If
                        End If
                    End If
                    tmpP = tmpP.NextElement
                Loop
            End If
            ' Starting at position 3 drops the two-character vbNewLine written before the first
            ' element.
            HTML = Mid(Res, 3)
        End Get
        Set(ByVal Value As String)
            Dim tmpP As cElement
            Call Reset_Renamed()

            Value = HTML_ExtractTagBlock(Value, "BODY")
            Value = HTML_RemoveTagBlocks(Value, "STYLE")
            Value = HTML_RemoveTagBlocks(Value, "SCRIPT")
            Value = HTML_RemoveTagBlocks(Value, "FORM")
            Value = HTML_RemoveComments(Value)
            Value = Replace(Value, vbTab, "", 1, -1, vbTextCompare)
            Value = HTML_TrimTags(Value)
            m.Head = ELEMENTS_BuildFromHTML(Value)
            Call ELEMENT_FixTables(m.Head)

            ' A pass can insert elements before the head or mark it deleted, so the head is found
            ' again after each pass. FixTables runs first because FixCanvases opens a separate
            ' canvas at each TD boundary.
            m.Head = ELEMENT_FindHeader(m.Head)
            Call ELEMENT_FixCanvases(m.Head)

            m.Head = ELEMENT_FindHeader(m.Head)
            Call ELEMENT_RemoveEmptyTagBlocks(m.Head)
            m.Head = ELEMENT_FindHeader(m.Head)
            ' The passes only mark elements as deleted; this step unlinks them. m.Head was just
            ' set to a non-deleted element, so it survives.
            Call ELEMENT_RemoveDeletedTags(m.Head)

            tmpP = m.Head
            Do While tmpP IsNot Nothing
                tmpP = tmpP.NextElement
            Loop
        End Set
    End Property

    Public Function Reset_Renamed() As Object
        Dim tmpP As cElement
        Dim NextP As cElement

        m.RemovedTagsCount = 0
        tmpP = m.Head
        Do While tmpP IsNot Nothing
            ' The next node is saved before the current one's references are killed, so the walk
            ' can continue.
            NextP = tmpP.NextElement
            Call tmpP.x_KillReferences()
            tmpP = NextP
        Loop
        m.Head = Nothing
    End Function
    Private Sub Class_Terminate()
        Call Reset_Renamed()
    End Sub
End Class
