' Tracks the open formatting state while a sequence of cElement tags is built: five text-style
' flags, a stack of open indent and list elements, a stack of open anchor elements, and the
' current paragraph's start, end and last element. Callers set the flags and push or pop stack
' entries as tags arrive, then call EndCanvas, which writes closing tags for whatever is still
' open and clears the state through Reset_Renamed. Both stacks start as Nothing inside the
' structure, so the constructor must run Initialize before any push, peek or count.
Imports System.Runtime.InteropServices

<ProgId("CCanvas_NET.CCanvas")> Public Class CCanvas
    Private m As udtCanvas


    Friend Sub EndCanvas()
        ' An open paragraph is closed first: its end tag is built from the start tag's name (a
        ' start P gives "/P") and appended after the last element. It then becomes both
        ' LastParagraphEnd and LastElement, so the closing steps below place their tags around it.
        If m.ParagraphStart IsNot Nothing Then
            m.LastParagraphEnd = HTML_CreateElement("/" & m.ParagraphStart.TAG, Me)
            m.LastElement.x_AddAfter(m.LastParagraphEnd)
            m.LastElement = m.LastParagraphEnd
        End If
        With m
            ' LastParagraphEnd can be the end tag of an earlier paragraph with other elements after
            ' it, so only the format closing tags go before it; the others follow the last element.
            If m.LastParagraphEnd IsNot Nothing Then
                Dim lastNode As cElement = m.LastParagraphEnd
                If m.IsBold Then
                    lastNode.x_AddBefore(HTML_CreateElement("/B", Me))
                End If
                If m.IsUnderLine Then
                    lastNode.x_AddBefore(HTML_CreateElement("/U", Me))
                End If
                If m.IsItalic Then
                    lastNode.x_AddBefore(HTML_CreateElement("/I", Me))
                End If
                If m.IsSubScript Then
                    lastNode.x_AddBefore(HTML_CreateElement("/SUB", Me))
                End If
                If m.IsSuperScript Then
                    lastNode.x_AddBefore(HTML_CreateElement("/SUP", Me))
                End If
                Dim iNode As cElement
                ' Open list and indent elements are closed after the last element, one closing tag
                ' per stacked element.
                lastNode = m.LastElement
                ' The loop only adds tags and leaves IndentStack unchanged; the stack is replaced
                ' by Reset_Renamed below.
                For Each iNode In m.IndentStack
                    lastNode.x_AddAfter(HTML_CreateElement("/" & iNode.TAG, Me))
                Next
                lastNode = Nothing
            End If
        End With

        ' The reset clears the flags, ParagraphStart, LastElement and both stacks, but
        ' LastParagraphEnd keeps its value.
        Reset_Renamed()
    End Sub


    ''' <summary>
    ''' All canvas state lives in this one structure, held in the single field m, and the public
    ''' properties read and write its members directly.
    ''' </summary>
    Private Structure udtCanvas
        Dim IsBold As Boolean
        Dim IsUnderLine As Boolean
        Dim IsItalic As Boolean
        Dim IsSubScript As Boolean
        Dim IsSuperScript As Boolean
        Dim IndentStack As CElements
        Dim RefStack As CElements
        Dim ParagraphStart As cElement
        Dim LastParagraphEnd As cElement
        Dim LastElement As cElement

        ''' <summary>
        ''' A structure's object fields start as Nothing, so the two stacks exist only after this
        ''' runs.
        ''' </summary>
        Public Sub Initialize()
            IndentStack = New CElements
            RefStack = New CElements
        End Sub


    End Structure
    ''' <summary>
    ''' Any other element, including an end tag or an A that is not Valid, is ignored, so RefCount
    ''' counts only open anchors.
    ''' </summary>
    Public Sub PushRef(ByVal refElement As cElement)
        '' push ref element if we get a start <A..> tag
        If refElement.TAG = "A" And refElement.IsEndTag = False And refElement.Valid Then ''element is not empty
            m.RefStack.Push(refElement)
        End If
    End Sub


    Public ReadOnly Property RefCount() As Integer
        Get
            Return m.RefStack.Count
        End Get
    End Property


    Public ReadOnly Property PeekRef() As cElement
        Get
            Return m.RefStack.Peek
        End Get
    End Property
    Public Property ParagraphStart() As cElement
        Get
            Return m.ParagraphStart
        End Get
        Set(ByVal value As cElement)
            m.ParagraphStart = value
        End Set
    End Property
    Public Property LastParagraphEnd() As cElement
        Get
            Return m.LastParagraphEnd
        End Get
        Set(ByVal value As cElement)
            m.LastParagraphEnd = value
        End Set
    End Property
    Public Property LastElement() As cElement
        Get
            Return m.LastElement
        End Get
        Set(ByVal value As cElement)
            m.LastElement = value
        End Set
    End Property
    Public Property IsBold() As Boolean
        Get
            Return m.IsBold
        End Get
        Set(ByVal value As Boolean)
            m.IsBold = value
        End Set
    End Property
    Public Property IsUnderLine() As Boolean
        Get
            Return m.IsUnderLine
        End Get
        Set(ByVal value As Boolean)
            m.IsUnderLine = value
        End Set
    End Property
    Public Property IsItalic() As Boolean
        Get
            Return m.IsItalic
        End Get
        Set(ByVal value As Boolean)
            m.IsItalic = value
        End Set
    End Property
    Public Property IsSubScript() As Boolean
        Get
            Return m.IsSubScript
        End Get
        Set(ByVal value As Boolean)
            m.IsSubScript = value
        End Set
    End Property
    Public Property IsSuperScript() As Boolean
        Get
            Return m.IsSuperScript
        End Get
        Set(ByVal value As Boolean)
            m.IsSuperScript = value
        End Set
    End Property
    Public ReadOnly Property PeekIndent() As cElement
        Get
            Return m.IndentStack.Peek
        End Get
    End Property
    ''' <summary>
    ''' Searches IndentStack from index Count down to 1 for the nearest UL or OL and returns it.
    ''' With stack items UL then BLOCKQUOTE (Count 2), item 2 is no list, so i drops to 1 and the UL
    ''' is returned. If no list is found, or the stack is empty, a new UL is returned.
    ''' </summary>
    Public ReadOnly Property CurrentListStyle() As cElement

        Get
            Dim i As Integer
            Dim found As Boolean
            Dim elem As cElement
            If m.IndentStack.Count = 0 Then
                ' This default UL is created with no owning canvas and is never pushed, so
                ' IndentLevel stays unchanged.
                Return HTML_CreateElement("UL", Nothing)
            Else
                i = m.IndentStack.Count
                elem = m.IndentStack.Item(i)
                found = elem.TAG = "UL" Or elem.TAG = "OL"
                Do While found = False
                    i = i - 1
                    If i > 0 Then
                        elem = m.IndentStack.Item(i)
                        found = elem.TAG = "UL" Or elem.TAG = "OL"
                    Else
                        found = True
                        Return HTML_CreateElement("UL", Nothing)
                    End If
                Loop
                Return elem
            End If
        End Get
    End Property

    Public ReadOnly Property IndentLevel() As Integer
        Get
            Return m.IndentStack.Count
        End Get
    End Property
    ''' <summary>
    ''' With an empty stack no Return runs, so the caller gets Nothing.
    ''' </summary>
    Public Function PopRef() As cElement
        If RefCount > 0 Then
            Return m.RefStack.Pop
        End If
    End Function

    Public Function PushIndent(ByVal refElement As cElement) As cElement
        m.IndentStack.Push(refElement)
    End Function
    ''' <summary>
    ''' Pops only when the top element has the same tag as refElement and returns that popped
    ''' element. A mismatched tag leaves the stack unchanged and returns Nothing, so a stray closing
    ''' tag cannot close a different open element.
    ''' </summary>
    Public Function PopIndent(ByVal refElement As cElement) As cElement
        If Not PeekIndent Is Nothing Then
            If PeekIndent.TAG = refElement.TAG Then
                PopIndent = PeekIndent
                m.IndentStack.Pop()
            End If
        End If
    End Function

    Friend Sub Reset_Renamed()
        m.IsBold = False
        m.IsItalic = False
        m.IsSuperScript = False
        m.IsSubScript = False
        m.IsUnderLine = False
        m.ParagraphStart = Nothing
        m.LastElement = Nothing
        m.IndentStack = New CElements
        m.RefStack = New CElements
    End Sub
    ''' <summary>
    ''' Initialize runs here so that the stacks exist before any method uses them.
    ''' </summary>
    Public Sub New()
        m.Initialize()
    End Sub


End Class
