Option Strict Off
Option Explicit On

Imports Velvotro
Imports TXTextControl

Partial Friend Class ctlHtmlEditor

#Region "Properties"
    ''' <summary>
    ''' The pane being edited. A new pane on another link raises ActiveLinkChanged.
    ''' </summary>
    Private Property ActiveTextControlId() As TextControlId
        Get
            Return mActiveTextControlId
        End Get
        Set(ByVal Value As TextControlId)
            Dim linkChanged As Boolean = mActiveTextControlId Is Nothing OrElse mActiveTextControlId.link.LinkGUID <> Value.link.LinkGUID
            mActiveTextControlId = Value
            If linkChanged Then RaiseEvent ActiveLinkChanged(Me, New ActiveLinkChangedEventArgs(Value.link))
        End Set
    End Property

    ''' <summary>
    ''' Without admin mode (or when locked) every pane is read-only.
    ''' </summary>
    Public Property AdminMode() As Boolean
        Get
            Return mAdminMode
        End Get
        Set(ByVal Value As Boolean)
            mAdminMode = Value
            If Not textControls Is Nothing Then UpdateEditModeSettings()
        End Set
    End Property

    Public Property Locked() As Boolean
        Get
            Return mLocked
        End Get
        Set(ByVal Value As Boolean)
            mLocked = Value
            UpdateToolBar(Value)
            If Not textControls Is Nothing Then UpdateEditModeSettings()
        End Set
    End Property

    ''' <summary>
    ''' Set by the host around changes it makes itself, so the handlers take them for start-up and
    ''' not for user edits.
    ''' </summary>
    Public WriteOnly Property SetInitializing() As Boolean
        Set(ByVal Value As Boolean)
            isInitializing = Value
        End Set
    End Property

    Public Property PageSizeLocked() As Boolean
        Get
            Return mLockPageSize
        End Get
        Set(ByVal Value As Boolean)
            mLockPageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 puts no limit on the number of pages.
    ''' </summary>
    Public Property MaxPages() As Integer
        Get
            Return mMaxPages
        End Get
        Set(ByVal Value As Integer)
            mMaxPages = Value
        End Set
    End Property

    Public Property PageMarginLeft() As Integer
        Get
            Return mPageMarginLeft
        End Get
        Set(ByVal Value As Integer)
            mPageMarginLeft = Value
            UpdatePageMargins()
        End Set
    End Property

    Public Property PageMarginRight() As Integer
        Get
            Return mPageMarginRight
        End Get
        Set(ByVal Value As Integer)
            mPageMarginRight = Value
            UpdatePageMargins()
        End Set
    End Property

    Public Property PageMarginTop() As Integer
        Get
            Return mPageMarginTop
        End Get
        Set(ByVal Value As Integer)
            mPageMarginTop = Value
            UpdatePageMargins()
        End Set
    End Property

    Public Property PageMarginBottom() As Integer
        Get
            Return mPageMarginBottom
        End Get
        Set(ByVal Value As Integer)
            mPageMarginBottom = Value
            UpdatePageMargins()
        End Set
    End Property
#End Region

#Region "Panes"
    ''' <summary>
    ''' The id whose AsString a text control was named with ("textType;LinkGUID"); Nothing when no
    ''' pane of that link is open.
    ''' </summary>
    Private Function TextControlIdFromString(ByVal strId As String) As TextControlId
        Dim parts() As String = Split(strId, ";", 2)
        For Each id As TextControlId In textControls.Keys
            If id.AsString = strId Then Return id
        Next
        For Each lnk As Link In mHorizontalPanels.Keys
            If lnk.LinkGUID = parts(1) Then Return New TextControlId(parts(0), lnk)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The horizontal panes are kept per link and found by the link's GUID.
    ''' </summary>
    Private Function GetHorizontalPanel(ByVal lnk As Link) As Panel
        For Each kvp As KeyValuePair(Of Link, Panel) In mHorizontalPanels
            If kvp.Key.LinkGUID = lnk.LinkGUID Then Return kvp.Value
        Next
        Return Nothing
    End Function

    Private Sub AddHorizontalPanel(ByVal lnk As Link, ByVal pnl As Panel)
        RemoveHorizontalPanel(lnk)
        mHorizontalPanels.Add(lnk, pnl)
    End Sub

    Private Sub RemoveHorizontalPanel(ByVal lnk As Link)
        For Each key As Link In New List(Of Link)(mHorizontalPanels.Keys)
            If key.LinkGUID = lnk.LinkGUID Then mHorizontalPanels.Remove(key)
        Next
    End Sub

    ''' <summary>
    ''' Gives the link's pane a new panel, as when its split container is taken away.
    ''' </summary>
    Private Sub UpdateHorizontalPanel(ByVal lnk As Link, ByVal pnl As Panel)
        AddHorizontalPanel(lnk, pnl)
    End Sub
#End Region

#Region "Text"
    ''' <summary>
    ''' The text of the textType pane of link, as RTF. Setting it loads the text into the pane as
    ''' an edit, so it is saved like one.
    ''' </summary>
    Default Public Property TextRTF(ByVal textType As String, ByVal link As Link) As String
        Get
            Return TextGetter(textControls(New TextControlId(textType, link)).TextControl1, False)
        End Get
        Set(ByVal Value As String)
            TextSetter(textControls(New TextControlId(textType, link)).TextControl1, Value, False)
        End Set
    End Property

    ''' <summary>
    ''' The pane's text as RTF. forStorage strips the trailing blank paragraphs, as the text is kept
    ''' in the entity.
    ''' </summary>
    Private Function TextGetter(ByVal tc As TextControl, ByVal forStorage As Boolean) As String
        Dim rtf As String = Nothing
        tc.Save(rtf, StringStreamType.RichTextFormat)
        If forStorage Then StripTrailingBlanks(rtf)
        Return rtf
    End Function

    ''' <summary>
    ''' Loads text (RTF, or else plain text) into the pane; right indents are dropped, as the panes
    ''' fill their width. Text fromStorage is the entity's own text: it is shown, not taken for an
    ''' edit, and leaves nothing to undo. Other text is an edit and is saved through the change
    ''' handler.
    ''' </summary>
    Private Sub TextSetter(ByVal tc As TextControl, ByVal text As String, ByVal fromStorage As Boolean)
        Dim ignoreChange As Boolean = mIgnoreChange
        If text Is Nothing Then text = ""
        mIgnoreChange = True
        Try
            If text.TrimStart().StartsWith("{\rtf") Then
                RemoveRightIndents(text)
                tc.Load(text, StringStreamType.RichTextFormat)
            Else
                tc.Load(text, StringStreamType.PlainText)
            End If
            If fromStorage Then tc.ClearUndo()
        Finally
            mIgnoreChange = ignoreChange
        End Try
        If Not fromStorage Then TXTextControl_Change(tc, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The text of the textType pane of link as it is kept in the entity. When no such pane is
    ''' open, ignoredLinks is set and the text is empty, so nothing is written.
    ''' </summary>
    Private Function GetTextHTML(ByVal textType As String, ByVal link As Link, ByRef ignoredLinks As Boolean) As String
        Dim id As New TextControlId(textType, link)
        If Not textControls.ContainsKey(id) Then
            ignoredLinks = True
            Return ""
        End If
        Return TextGetter(textControls(id).TextControl1, True)
    End Function

    ''' <summary>
    ''' Undoes the last edit of the active pane. The key press that asked for it is suppressed, so
    ''' the pane does not undo once more by itself.
    ''' </summary>
    Private Sub Undo(Optional ByRef suppressKeyPress As Boolean = False)
        With textControls(ActiveTextControlId).TextControl1
            If .CanUndo Then .Undo()
        End With
        suppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Redoes the last undone edit of the active pane; the key press is suppressed as for Undo.
    ''' </summary>
    Private Sub Redo(Optional ByRef suppressKeyPress As Boolean = False)
        With textControls(ActiveTextControlId).TextControl1
            If .CanRedo Then .Redo()
        End With
        suppressKeyPress = True
    End Sub
#End Region

#Region "Track changes"
    ''' <summary>
    ''' Inserted text has insertedColor and is underlined (with insertedUnderline); deleted text has
    ''' deletedColor. Colours are compared by ARGB value. A selection of mixed formatting, for
    ''' which the control gives no single colour, counts as not changed.
    ''' </summary>
    Private Function GetCharType(ByVal sel As Selection) As CharType
        If sel.ForeColor.ToArgb = insertedColor.ToArgb AndAlso sel.Underline <> FontUnderlineStyle.None Then Return CharType.Inserted
        If sel.ForeColor.ToArgb = deletedColor.ToArgb Then Return CharType.Deleted
        Return CharType.NotChanged
    End Function

    ''' <summary>
    ''' Moves the one-character selection forward to the first changed character. At the end of the
    ''' text the search starts over from the top once (started is then set); a second time it
    ''' stops on the last character.
    ''' </summary>
    Private Sub Forward(ByRef started As Boolean, ByVal docLength As Integer)
        Dim tc As TextControl = textControls(ActiveTextControlId).TextControl1
        Dim pos As Integer = tc.Selection.Start
        Do While GetCharType(tc.Selection) = CharType.NotChanged
            If pos + 1 >= docLength Then
                If started Then Exit Do
                started = True
                pos = 0
            Else
                pos += 1
            End If
            tc.Select(pos, 1)
        Loop
    End Sub

    ''' <summary>
    ''' Moves the selection back to just after the previous changed character, so that it starts
    ''' on the first character after that change. At the start of the text the search goes on from
    ''' the end once (started is then set); a second time it stops at the start.
    ''' </summary>
    Private Sub Rewind(ByRef started As Boolean, ByVal docLength As Integer)
        Dim tc As TextControl = textControls(ActiveTextControlId).TextControl1
        Dim pos As Integer = tc.Selection.Start
        Do
            If pos = 0 Then
                If started Or docLength = 0 Then Exit Do
                started = True
                pos = docLength
            End If
            tc.Select(pos - 1, 1)
            If GetCharType(tc.Selection) <> CharType.NotChanged Then Exit Do
            pos -= 1
        Loop
        tc.Select(pos, 1)
    End Sub

    ''' <summary>
    ''' Splits the active pane's selection into runs of inserted and of deleted text and queues
    ''' them in selQueue, the last run first: handling a run can delete its text, which leaves the
    ''' indexes of the runs before it valid. Unchanged text is not queued; the selection is kept.
    ''' </summary>
    Private Sub AnalyzeSelection()
        Dim tc As TextControl = textControls(ActiveTextControlId).TextControl1
        Dim selStart As Integer = tc.Selection.Start
        Dim selEnd As Integer = selStart + tc.Selection.Length
        Dim runs As New List(Of changedSelection)
        Dim runType As CharType = CharType.NotChanged
        Dim runStart As Integer = selStart
        selQueue.Clear()
        For i As Integer = selStart To selEnd
            Dim typeAt As CharType = CharType.NotChanged
            If i < selEnd Then
                tc.Select(i, 1)
                typeAt = GetCharType(tc.Selection)
            End If
            If typeAt <> runType Then
                If runType <> CharType.NotChanged Then runs.Add(New changedSelection(runType, runStart, i))
                runType = typeAt
                runStart = i
            End If
        Next
        For i As Integer = runs.Count - 1 To 0 Step -1
            selQueue.Enqueue(runs(i))
        Next
        tc.Select(selStart, selEnd - selStart)
    End Sub

    ''' <summary>
    ''' With track changes on, typing or deleting keeps the text and marks it. The selection (for
    ''' Delete with none, the character after the caret) is marked deleted and the caret goes past
    ''' it; text that was itself inserted is removed for real. A typed character then gets the
    ''' inserted marking. Backspace and other control keys are left to the pane.
    ''' </summary>
    Private Sub ProcessSelectionOnKeyInput(ByVal keyChar As Char, Optional ByVal isDelete As Boolean = False)
        If Not isDelete AndAlso Char.IsControl(keyChar) AndAlso keyChar <> ControlChars.Tab Then Exit Sub
        With textControls(ActiveTextControlId).TextControl1
            If isDelete AndAlso .Selection.Length = 0 Then
                If .Selection.Start >= .TextLength Then Exit Sub
                .Selection.Length = 1
            End If
            If .Selection.Length > 0 Then
                If GetCharType(.Selection) = CharType.Inserted Then
                    DeleteSelectionWithFormatting(.Selection)
                Else
                    Dim selEnd As Integer = .Selection.Start + .Selection.Length
                    .Selection.ForeColor = deletedColor
                    .Selection.Underline = FontUnderlineStyle.None
                    .Selection.Strikeout = True
                    .Select(selEnd, 0)
                End If
            End If
            If Not isDelete Then
                .Selection.ForeColor = insertedColor
                .Selection.Underline = insertedUnderline
                .Selection.Strikeout = False
            End If
        End With
    End Sub
#End Region

End Class
