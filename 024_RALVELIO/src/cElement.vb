' Represents one piece of parsed HTML, either a run of text or a single tag, as a node in a doubly
' linked list of neighbours. A tag string goes through x_InitTAG, which normalizes the tag name
' and, for TABLE, A and FONT start tags, passes the attribute text to p_BuildProperties; text goes
' through x_InitText. Nodes are chained with x_AddAfter and x_AddBefore and unlinked with Remove,
' and TrimText reads both neighbours, so it only trims once they are linked. The read-only
' properties then classify the node for layout, and HTML rebuilds a normalized tag string. Option
' Compare Text makes every string comparison and Select Case here case-insensitive.
Option Compare Text
''' <summary>
''' Registers the class for COM under this ProgID so COM clients can create it by name.
''' </summary>
<System.Runtime.InteropServices.ProgId("cElement_NET.cElement")>  _
Public Class cElement
    ''' <summary>
    ''' One kept attribute: NAME is uppercased, and VALUE is the raw value text including any
    ''' quotes, uppercased along with the rest of the tag.
    ''' </summary>
    Private Structure udtProperty
        Dim NAME As String
        Dim VALUE As String
    End Structure
    ''' <summary>
    ''' All per-node state lives in this one structure. Properties is only filled once
    ''' PropertiesExists is True, and its slot 0 is never written.
    ''' </summary>
    Private Structure udtCElement
        Dim TAG As String
        Dim HTML As String
        Dim Canvas As CCanvas
        Dim IsText As Boolean
        Dim IsEndTag As Boolean
        Dim TwinTag As cElement
        Dim PropertiesExists As Boolean
        Dim Properties() As udtProperty
        Dim PreviousElement As cElement
        Dim NextElement As cElement
        Dim Deleted As Boolean
        Dim EndPos As Integer
        Dim StartPos As Integer
    End Structure
    Private m As udtCElement

#Region "Public Properties"
    Public ReadOnly Property ContainsText() As Boolean
        Get
            If m.IsText = True Then
                ' Removes every &nbsp; entity and then trims spaces, so "&nbsp; " counts as empty.
                ' Non-text nodes fall through and return False.
                Return (Len(Trim(Replace(m.HTML, "&nbsp;", "", , , CompareMethod.Text))) > 0)
            End If

        End Get
    End Property
    Public ReadOnly Property IsText() As Boolean
        Get
            Return m.IsText
        End Get
    End Property
    Public Property TwinTag() As cElement
        Get
            Return m.TwinTag
        End Get
        Set(ByVal Value As cElement)
            m.TwinTag = Value
        End Set
    End Property
    Public ReadOnly Property Valid() As Boolean
        Get
            If m.IsText Then
                ' Text element
                Return Len(m.HTML) > 0
            Else
                ' Element element
                Select Case m.TAG
                    Case "B", "U", "I", "SUB", "SUP", "H1", "H2", "H3", "H4", "H5", "H6", "H7", "H8", "H9"
                        Return True
                    Case "FS1", "FS2", "FS3", "FS4", "FS5", "FS6", "FS7"
                        Return True
                    Case "FONT"
                        Return True
                    Case "TABLE", "TR", "TD"
                        Return True
                    Case "UL", "OL", "LI", "BLOCKQUOTE"
                        Return True
                    Case "P", "BR", "SUB", "SUP"
                        Return True
                    Case "A"
                        If IsEndTag() Then
                            Return True
                        Else
                            ' An A start tag is only valid when its HREF has at least five
                            ' characters and contains $REF$; for example HREF="$REF$1" is eight
                            ' characters with its quotes and passes.
                            Dim strTest As String = GetProperty("HREF") & ""
                            If Len(strTest) < 5 Then
                                Return False
                            Else
                                Return (InStr(strTest, "$REF$", CompareMethod.Text) <> 0)
                            End If
                        End If
                    Case "LDIMG"
                        Return True
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property StartPos() As Integer
        Get
            Return m.StartPos
        End Get
    End Property
    Public ReadOnly Property EndPos() As Integer
        Get
            Return m.EndPos
        End Get
    End Property
    Public Property Deleted() As Boolean
        Get
            Return m.Deleted
        End Get
        Set(ByVal Value As Boolean)
            m.Deleted = Value
        End Set
    End Property
    Public ReadOnly Property [TAG]() As String
        Get
            Return m.TAG
        End Get

    End Property
    Public ReadOnly Property IsEndTag() As Boolean
        Get
            Return m.IsEndTag
        End Get
    End Property
    Public ReadOnly Property IsTextElement() As Boolean
        Get
            ' Text and inline tags count as text elements; TrimText uses this on neighbours to
            ' decide whether edge spaces matter.
            If m.IsText Then
                Return True
            Else
                Select Case m.TAG
                    Case "B", "U", "I", "A", "BR", "SUB", "SUP", "FONT"
                        Return True
                    Case "FS1", "FS2", "FS3", "FS4", "FS5", "FS6", "FS7"
                        Return True
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property IsParagraphTag() As Boolean
        Get
            ' Only a P tag, start or end, returns True; text nodes return False.
            If m.IsText Then
            Else
                Select Case m.TAG
                    Case "P"
                        Return True
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property HTML(Optional ByVal IgnoreHeadingsStyles As Boolean = False) As String
        Get
            If m.IsText Then
                Return m.HTML
            Else
                Dim i As Integer
                Dim X As String
                If m.IsEndTag Then
                    X = "</" & m.TAG
                Else
                    X = "<" & m.TAG
                End If
                If m.PropertiesExists Then

                    ' Starts one past LBound because p_BuildProperties fills from index 1 and
                    ' leaves slot 0 empty. For an A tag with one kept attribute this yields <A
                    ' HREF="$REF$1">.
                    For i = LBound(m.Properties) + 1 To UBound(m.Properties)
                        X = X & " " & m.Properties(i).NAME & "=" & m.Properties(i).VALUE
                    Next
                End If
                Return X & ">"
            End If
        End Get
    End Property
    Public Property Canvas() As CCanvas
        Get
            Return m.Canvas
        End Get
        Set(ByVal Value As CCanvas)
            m.Canvas = Value
        End Set
    End Property
    Public Property NextElement() As cElement
        Get
            Return m.NextElement
        End Get
        Set(ByVal Value As cElement)
            m.NextElement = Value
        End Set
    End Property
    Public Property PreviousElement() As cElement
        Get
            Return m.PreviousElement
        End Get
        Set(ByVal Value As cElement)
            m.PreviousElement = Value
        End Set
    End Property
    Public ReadOnly Property LastElement() As cElement
        Get
            ' Follows NextElement until it hits Nothing, so the cost is linear in the list length
            ' and a node with no successor returns itself.
            Dim elm As cElement
            Dim elm2 As cElement
            elm = Me
            Do While Not elm Is Nothing
                elm2 = elm
                elm = elm.NextElement
            Loop
            Return elm2
        End Get
    End Property
    Public ReadOnly Property FirstElement() As cElement
        Get
            ' Mirror of LastElement, walking PreviousElement back to the head.
            Dim elm As cElement
            Dim elm2 As cElement
            elm = Me
            Do While Not elm Is Nothing
                elm2 = elm
                elm = elm.PreviousElement
            Loop
            Return elm2
        End Get
    End Property
    Public ReadOnly Property NewLineBefore() As Boolean
        Get
            ' Start tags of block containers, list items, paragraphs and headings break before
            ' themselves; among end tags only table and list containers do.
            If Not m.IsEndTag Then
                Select Case m.TAG
                    Case "TABLE", "TR", "TD", "UL", "OL", "BLOCKQUOTE", "LI", "P", "LI", "H1", "H2", "H3", "H4", "H5", "H6", "H7", "H8", "H9"
                        Return True
                End Select
            Else
                Select Case m.TAG
                    Case "TABLE", "TR", "TD", "UL", "OL"
                        Return True
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property NewLineAfter() As Boolean
        Get
            ' End tags of blocks, paragraphs, BR and headings break after; among start tags only
            ' table, list, blockquote containers and BR do.
            If m.IsEndTag Then
                Select Case m.TAG
                    Case "TABLE", "TR", "TD", "UL", "OL", "BLOCKQUOTE", "P", "BR", "H1", "H2", "H3", "H4", "H5", "H6", "H7", "H8", "H9"
                        Return True
                End Select
            Else
                Select Case m.TAG
                    Case "TABLE", "TR", "TD", "UL", "OL", "BLOCKQUOTE", "BR"
                        Return True
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property LayoutIndent() As Boolean
        Get
            ' Checks only the name, so start and end tags both return True; text nodes have no TAG
            ' and return False.
            Select Case m.TAG
                Case "TABLE", "TR", "TD", "BLOCKQUOTE", "UL", "OL"
                    Return True
            End Select
        End Get
    End Property

#End Region

#Region "Internals"
    ''' <summary>
    ''' Repeatedly strips a leading space or &amp;nbsp;. Example: "  &amp;nbsp;Hi" loses one space
    ''' per pass, then the entity, giving "Hi".
    ''' </summary>
    Private Function LTrimSpaces(ByVal strText As String) As String
        Dim blnContinue As Boolean
        Do
            blnContinue = True
            ' Only strings longer than six characters are checked, so a string that is exactly
            ' "&nbsp;" is left as is.
            If Len(strText) > 6 Then
                If UCase(Left(strText, 6)) = "&NBSP;" Then
                    strText = Mid(strText, 7)
                    blnContinue = False
                End If
            End If
            If Left(strText, 1) = " " Then
                strText = Mid(strText, 2)
                blnContinue = False
            End If
            ' Ends the loop when a pass removed nothing or the string became empty.
            If blnContinue = False Then blnContinue = (Len(strText) = 0)
        Loop Until blnContinue
        Return strText
    End Function
    ''' <summary>
    ''' Same loop as LTrimSpaces, working from the right end.
    ''' </summary>
    Private Function RTrimSpaces(ByVal strText As String) As String
        Dim blnContinue As Boolean
        Do
            blnContinue = True
            If Len(strText) > 6 Then
                If UCase(Right(strText, 6)) = "&NBSP;" Then
                    strText = Left(strText, Len(strText) - 6)
                    blnContinue = False
                End If
            End If
            If Right(strText, 1) = " " Then
                strText = Left(strText, Len(strText) - 1)
                blnContinue = False
            End If
            If blnContinue = False Then blnContinue = (Len(strText) = 0)
        Loop Until blnContinue
        Return strText
    End Function
    Friend Sub TrimText()
        ' Lone carriage returns become &nbsp;; CRLF pairs were already turned into spaces by
        ' x_InitText.
        m.HTML = Replace(m.HTML, vbCr, "&nbsp;", , , CompareMethod.Text)
        If m.IsText Then
            ' Text next to a block-level tag loses edge spaces on that side; text beside inline
            ' tags, or at either end of the list, keeps them.
            If Not m.PreviousElement Is Nothing Then
                If Not m.PreviousElement.IsTextElement Then
                    m.HTML = LTrimSpaces(m.HTML)
                End If
            End If
            If Not m.NextElement Is Nothing Then
                If Not m.NextElement.IsTextElement Then
                    m.HTML = RTrimSpaces(m.HTML)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only flags the node; it stays linked until Remove is called.
    ''' </summary>
    Friend Sub Delete()
        m.Deleted = True
    End Sub
    Friend Sub x_SetPos(ByVal initStartPos As Integer, ByVal initEndPos As Integer)
        m.StartPos = initStartPos
        m.EndPos = initEndPos

    End Sub
    ''' <summary>
    ''' Example: &lt;a href="$REF$1" target=x&gt; becomes TAG "A" with property text HREF="$REF$1"
    ''' TARGET=X.
    ''' </summary>
    Friend Sub x_InitTAG(ByVal strTag As String)
        Dim strProp As String
        ' Every < and > is removed, including any inside attribute values.
        strTag = Replace(strTag, "<", "", , , CompareMethod.Text)
        strTag = Replace(strTag, ">", "", , , CompareMethod.Text)
        ' Uppercasing the whole string uppercases attribute values as well as the name.
        strTag = UCase(Trim(strTag))
        Dim i As Integer = InStr(strTag, " ", CompareMethod.Text)
        If i > 0 Then
            strProp = Trim(Mid(strTag, i))
            strTag = Left(strTag, i - 1)
        End If

        If Left(strTag, 1) = "/" Then
            m.IsEndTag = True
            m.TAG = Mid(strTag, 2)
        Else
            m.TAG = strTag
        End If
        m.IsText = False
        Select Case m.TAG
            Case "STRONG"
                m.TAG = "B"
            Case "EM"
                m.TAG = "I"
        End Select

        Select Case m.TAG
            Case "TABLE", "A", "FONT"
                ' End tags and all other tags keep no properties.
                If Not IsEndTag Then
                    Call p_BuildProperties(strProp)
                End If
        End Select

    End Sub
    Friend Sub x_InitText(ByVal strText As String)
        m.IsText = True : m.IsEndTag = False
        ' CRLF becomes a single space, so only lone CRs remain for TrimText.
        m.HTML = Replace(strText, vbCrLf, " ", , , CompareMethod.Text)
    End Sub
    ''' <summary>
    ''' Clears all four references so this node no longer points at its neighbours, canvas or twin.
    ''' </summary>
    Friend Function x_KillReferences()
        m.NextElement = Nothing
        m.PreviousElement = Nothing
        m.Canvas = Nothing
        m.TwinTag = Nothing
    End Function
    ''' <summary>
    ''' Joins the two neighbours to each other before clearing this node's links, so those links
    ''' must still be set when it is called.
    ''' </summary>
    Friend Function Remove() As cElement
        If Not m.NextElement Is Nothing Then
            m.NextElement.PreviousElement = m.PreviousElement
        End If
        If Not m.PreviousElement Is Nothing Then
            m.PreviousElement.NextElement = m.NextElement
        End If
        x_KillReferences()
    End Function
    ''' <summary>
    ''' Inserts refElement between this node and its current successor and returns it. When this
    ''' node is last, refElement's NextElement is left as it was.
    ''' </summary>
    Friend Function x_AddAfter(ByVal refElement As cElement) As cElement
        If Not m.NextElement Is Nothing Then
            m.NextElement.PreviousElement = refElement
            refElement.NextElement = m.NextElement
        End If
        m.NextElement = refElement
        refElement.PreviousElement = Me
        Return refElement
    End Function
    ''' <summary>
    ''' Mirror of x_AddAfter, inserting refElement between this node and its predecessor.
    ''' </summary>
    Friend Function x_AddBefore(ByVal refElement As cElement) As cElement
        If Not m.PreviousElement Is Nothing Then
            m.PreviousElement.NextElement = refElement
            refElement.PreviousElement = m.PreviousElement
        End If
        m.PreviousElement = refElement
        refElement.NextElement = Me
        Return refElement
    End Function
    Public Function GetProperty(ByVal PropertyName As String) As Object
        If m.PropertiesExists Then
            ' The name is trimmed and uppercased to match the stored names. The scan also visits
            ' the empty slot 0.
            PropertyName = UCase(Trim(PropertyName))
            Dim i As Integer
            For i = LBound(m.Properties) To UBound(m.Properties)
                If m.Properties(i).NAME = PropertyName Then
                    Return m.Properties(i).VALUE
                End If
            Next
            ' Returns DBNull.Value, not Nothing, when no property matches or the node has none.
            Return DBNull.Value
        Else
            Return DBNull.Value
        End If
    End Function
    ''' <summary>
    ''' Each "=" marks one attribute; its name is the text from where the last value ended up to the
    ''' "=". Example: HREF="$REF$1" TARGET=X keeps HREF with value "$REF$1" and drops TARGET.
    ''' </summary>
    Private Sub p_BuildProperties(ByVal PropText As String)
        PropText = Trim(PropText)
        Dim tmpStartPos As Integer
        Dim tmpLen As Integer
        Dim PropLen As Integer = Len(PropText)
        Dim InValue As Boolean
        Dim ValueFound As Boolean
        Dim AddProperty As Boolean
        Dim PropName As String
        Dim PropValue As Object
        Dim PropCount As Integer
        Dim tmpStartPropPos As Integer = 1
        Dim PropPos As Integer = InStr(PropText, "=", CompareMethod.Text)
        Do While PropPos > 0
            PropName = UCase(Trim(Mid(PropText, tmpStartPropPos, PropPos - tmpStartPropPos)))
            PropPos = PropPos + 1
            ' Skips spaces after the "=" so the value starts at its first real character.
            Do While Mid(PropText, PropPos, 1) = " " And PropPos <= PropLen
                PropPos = PropPos + 1
            Loop
            tmpStartPos = PropPos
            tmpLen = 0
            If PropPos <= PropLen Then
                InValue = False
                ValueFound = False
                ' The value grows one character at a time until an unquoted space or the end of
                ' the text closes it.
                Do Until (ValueFound) Or (PropPos > PropLen)
                    tmpLen = tmpLen + 1
                    If Mid(PropText, PropPos, 1) = """" Then InValue = Not (InValue)
                    ' And binds before Or, so the last character ends the value even when a quote
                    ' is still open.
                    If InValue = False And Mid(PropText, PropPos, 1) = " " Or PropPos = PropLen Then
                        PropValue = Trim(Mid(PropText, tmpStartPos, (tmpLen)))
                        AddProperty = False
                        Select Case PropName
                            ' Only these attribute names are stored; all others are parsed and
                            ' discarded.
                            Case "BORDER", "HREF", "VALIGN", "WIDTH", "STYLE"
                                AddProperty = True
                        End Select

                        If AddProperty Then
                            PropCount = PropCount + 1
                            ' Grows the array by one for each kept attribute, starting at index 1.
                            ReDim Preserve m.Properties(PropCount)
                            m.PropertiesExists = True
                            m.Properties(PropCount).NAME = PropName
                            m.Properties(PropCount).VALUE = PropValue

                        End If
                        ValueFound = True

                    End If

                    PropPos = PropPos + 1

                Loop
            End If
            ' The next name search starts just past the value, so a "=" inside a finished value is
            ' not taken as a new attribute.
            tmpStartPropPos = PropPos

            PropPos = InStr(tmpStartPropPos, PropText, "=", CompareMethod.Text)

        Loop
    End Sub
#End Region

End Class
