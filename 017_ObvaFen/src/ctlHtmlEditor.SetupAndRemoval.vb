' Handles the editing, navigation, setup and teardown work of an editor control that keeps one TX
' Text Control editor per text type and link. Each editor is registered under a TextControlId in
' the parallel sorted lists textControls, rulers and lblHeaders. mHorizontalPanels maps each link
' to the panel that hosts its editors. The removal routines update all of these together and
' rebuild the split-container layout. Most actions work on the editor chosen by
' ActiveTextControlId, and InitializeEditor, reached through UserControl_Initialize, must run
' first because it creates the collections every other method reads.
Imports Indexing
Imports System.Runtime.InteropServices
Imports TXTextControl
Imports Velvotro
Imports Utility
Imports System.Drawing.Printing

Partial Friend Class ctlHtmlEditor
    Inherits System.Windows.Forms.UserControl


#Region "Redigeringshandlinger"
    ''' <summary>
    ''' Pastes at the caret and can reformat just the pasted range with the configured font. It then
    ''' round-trips the whole content through TextGetter and TextSetter and puts the caret back
    ''' after the pasted text, with repainting frozen by LockWindowUpdate throughout.
    ''' </summary>
    Private Sub PasteAction()
        LockWindowUpdate(Me.Handle)
        ' Caret position before pasting; the pasted range runs from here to the caret position
        ' after Paste.
        Dim iStart As Integer = textControls(ActiveTextControlId).TextControl1.Selection.start
        textControls(ActiveTextControlId).TextControl1.Paste()
        Dim iTrailerStart As Integer = textControls(ActiveTextControlId).TextControl1.Selection.start
        If Desktop.DefaultInstance.Settings.UseVelvotroFontFormat = True Then
            ' Length of the pasted range: a caret at 12 before the paste and 30 after it gives 18
            ' characters.
            Dim length As Integer = textControls(ActiveTextControlId).TextControl1.Selection.Start - iStart
            textControls(ActiveTextControlId).TextControl1.Select(iStart, length)

            textControls(ActiveTextControlId).TextControl1.Selection.FontName = Desktop.DefaultInstance.Settings.VelvotroFont
            ' The configured size is multiplied by 20 before assignment, so a setting of 10
            ' becomes 200.
            textControls(ActiveTextControlId).TextControl1.Selection.FontSize = 20 * Desktop.DefaultInstance.Settings.VelvotroFontSize
        End If
        ' Rewrites the editor's content with what TextGetter returns for it. This is why the
        ' post-paste caret position was saved beforehand.
        TextSetter(textControls(ActiveTextControlId).TextControl1, TextGetter(textControls(ActiveTextControlId).TextControl1, False), False)
        ' Restores the caret to just after the pasted text with nothing selected.
        textControls(ActiveTextControlId).TextControl1.Selection.start = iTrailerStart
        textControls(ActiveTextControlId).TextControl1.Selection.length = 0

        LockWindowUpdate(0&)
    End Sub

    Private Sub CutAction()
        textControls(ActiveTextControlId).TextControl1.Cut()
    End Sub

    ''' <summary>
    ''' Asks the host, through the RequestEntity event, which entity this editor belongs to. It then
    ''' saves that entity's root and has the desktop redraw that node, showing a wait cursor
    ''' meanwhile.
    ''' </summary>
    Private Sub SaveAction()
        Dim wait As Cursor
        wait = Me.Cursor

        Me.Cursor = Cursors.WaitCursor
        Dim refFunk As Link = Nothing
        Dim rea As RequestEntityEventArgs
        ' The link starts as Nothing; a RequestEntity handler is expected to fill refEntity, which
        ' is dereferenced right after the event.
        rea = New RequestEntityEventArgs(refFunk)
        RaiseEvent RequestEntity(Me, rea)

        rea.refEntity.RootEntity.Save()
        Desktop.DefaultInstance.RedrawItem_Renamed(CType(rea.refEntity.RootEntity, NodeLib.INode), False, False, False, True, False, "")

        Me.Cursor = wait
    End Sub
#End Region
#Region "Navigering"
    ''' <summary>
    ''' Moves the caret to just after the next line break following the current selection, or to the
    ''' end of the text if no break follows.
    ''' </summary>
    Private Sub NextSectionAction()
        With textControls(ActiveTextControlId).TextControl1
            LockWindowUpdate(Me.Handle)
            ' Searching starts at the end of the current selection, so a selected block is skipped
            ' over.
            Dim start As Integer = .Selection.Start + .Selection.Length
            ' SelectAll is used only to read the total length.
            .SelectAll()
            Dim totlength As Int32 = .Selection.Length
            .Select(start, totlength - start)
            Dim nextPar As Integer = .Selection.Text.IndexOf(System.Environment.NewLine)
            .Selection.Length = 0
            ' Example: start 3 with the first break 4 characters into the remaining text puts the
            ' caret at 8; with no break it goes to the end.
            If (nextPar < 0) Or (start + nextPar >= .Text.Length) Then
                .Selection.Start = totlength
            Else
                .Selection.Start = start + nextPar + 1
            End If
            LockWindowUpdate(0&)
        End With
    End Sub

    ''' <summary>
    ''' Moves the caret back to just after the last line break before it, or to the start of the
    ''' text when there is none. At position 0 nothing moves.
    ''' </summary>
    Private Sub PreviousSectionAction()
        With textControls(ActiveTextControlId).TextControl1
            LockWindowUpdate(Me.Handle)
            Dim start As Integer = .Selection.Start
            If start > 0 Then
                ' Takes the text before the caret minus its last character, so a break directly
                ' before the caret is not found and the caret can move past it.
                .Select(0, start - 1)
                Dim selText As String = .Selection.Text
                Dim prevPar As Integer = selText.LastIndexOf(System.Environment.NewLine)
                .Selection.Length = 0
                If prevPar <= 0 Then
                    .Selection.Start = 0
                Else
                    ' offset is the distance from the break to the end of selText, so the new
                    ' start works out to prevPar + 2. Example: caret 20 and a break at 10 give a
                    ' 19-character selText, offset 9 and a new caret of 12.
                    Dim offset As Integer = selText.Substring(prevPar).Length
                    .Selection.Start = start - offset + 1
                End If
            End If
            LockWindowUpdate(0&)
        End With
    End Sub
#End Region
#Region "Initialisering"
    ''' <summary>
    ''' Wires one editor's events to this control's handlers. It should run once per editor, since a
    ''' repeated AddHandler attaches the same handler again and it would then fire more than once.
    ''' </summary>
    Private Sub AddTextCtlHandlers(ByRef txtCtl As TextControl, Optional ByVal addVisibleChanged As Boolean = False)
        AddHandler txtCtl.Changed, AddressOf TXTextControl_Change
        ' All four image events share a single handler.
        AddHandler txtCtl.ImageCreated, AddressOf TXTextControl_ImageChange
        AddHandler txtCtl.ImageDeleted, AddressOf TXTextControl_ImageChange
        AddHandler txtCtl.ImageMoved, AddressOf TXTextControl_ImageChange
        AddHandler txtCtl.ImageSized, AddressOf TXTextControl_ImageChange
        AddHandler txtCtl.Enter, AddressOf TXTextControl_Enter
        AddHandler txtCtl.KeyDown, AddressOf TXTextControl_KeyDownEvent
        AddHandler txtCtl.KeyUp, AddressOf TXTextControl_KeyUpEvent
        AddHandler txtCtl.MouseDown, AddressOf TXTextControl_MouseDownEvent
        AddHandler txtCtl.LocationChanged, AddressOf TXTextControl_PosChange
        AddHandler txtCtl.InputPositionChanged, AddressOf TXTextControl_InputPositionChanged
        AddHandler txtCtl.SizeChanged, AddressOf TXTextControl_SizeChanged
        AddHandler txtCtl.KeyPress, AddressOf TXTextControl_KeyPress
        AddHandler txtCtl.TextFieldDoubleClicked, AddressOf TXTextControl_TextFieldDoubleClicked
        ' InitializeEditor passes True here for the base editor.
        If addVisibleChanged Then
            AddHandler txtCtl.VisibleChanged, AddressOf BaseTextControl_VisibleChanged
        End If

        AddHandler txtCtl.GotFocus, AddressOf TXTextControl_FocusGained
        AddHandler txtCtl.LostFocus, AddressOf TXTextControl_FocusLost
    End Sub
    ''' <summary>
    ''' Builds tagDictionary, mapping a text type name to its tag names and replacing any earlier
    ''' dictionary.
    ''' </summary>
    Private Sub UserControl_ReadProperties()
        ' Læs tagsne
        tagDictionary = New Dictionary(Of String, String())
        tagDictionary.Add("Tabel", New String() {"vertikaleksport"})
        tagDictionary.Add("Tekst", New String() {"nyside"})
    End Sub
    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)

    End Sub

    ' vandrette lineaer
    ' Headers for tekst-rammerne
    ' styrer hvilke tekstkontrolreelementer, der trænger til at blive opdateret, når tekskontrollen kommer i starbejdsstytring

    Private Sub InitPanel(ByVal pnl As Panel, ByVal editor As ctlTextEditor, ByVal ctlId As TextControlId)

        AddHorizontalPanel(ctlId.link, pnl)
        textControls.Add(ctlId, editor)
        CType(textControls(ctlId).TextControl1, Control).Name = ctlId.AsString
        rulers.Add(ctlId, editor.RulerBar1)
        editor._lblHeader_0.Text = ctlId.AsHeaderText
        lblHeaders.Add(ctlId, editor._lblHeader_0)
        CType(editor.TextControl1, Control).ContextMenuStrip = ContextMenuStrip1

        ActiveTextControlId = ctlId
    End Sub

    Private Sub InitializeEditor(ByVal textType As String, ByVal lnk As Velvotro.Link)
        Dim baseTextControlId As New TextControlId(textType, lnk)
        Me.Name = baseTextControlId.textType
        SetLanguage()
        ' Forces the base editor's handle to be created before it is configured.
        CType(BaseTextControl.TextControl1, Control).CreateControl()

        ' The collections are created before InitPanel adds to them; calling InitializeEditor
        ' again discards every registered editor.
        mHorizontalPanels = New Dictionary(Of Link, Panel)
        textControls = New SortedList(Of TextControlId, ctlTextEditor)
        rulers = New SortedList(Of TextControlId, RulerBar)
        lblHeaders = New SortedList(Of TextControlId, Label)
        mTextControlNeedsUpdate = New SortedList(Of String, TextControlId)

        InitPanel(BasePanel, BaseTextControl, baseTextControlId)

        AddTextCtlHandlers(textControls(baseTextControlId).TextControl1, True)

        ' Pane position as a fraction: a BasisPercent of 60 gives 0.6, and without a desktop 0.5
        ' is used.
        If Desktop.DefaultInstance Is Nothing Then
            mPosPercent = 0.5
        Else
            mPosPercent = Desktop.DefaultInstance.Settings.BasisPercent / 100.0
        End If

        textControls(baseTextControlId).TextControl1.RulerBar = rulers(baseTextControlId)
        textControls(baseTextControlId).TextControl1.ButtonBar = ButtonBar1

        ' The font is set in two steps, first the face and then a size of 9.
        CType(textControls(baseTextControlId).TextControl1, Control).Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeName(CType(textControls(baseTextControlId).TextControl1, Control).Font, "Verdana")
        CType(textControls(baseTextControlId).TextControl1, Control).Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(CType(textControls(baseTextControlId).TextControl1, Control).Font, 9)

        textControls(baseTextControlId).TextControl1.PageMargins.Left = mPageMarginLeft
        textControls(baseTextControlId).TextControl1.PageMargins.Right = mPageMarginRight
        textControls(baseTextControlId).TextControl1.PageMargins.Top = mPageMarginTop
        textControls(baseTextControlId).TextControl1.PageMargins.Bottom = mPageMarginBottom

        CTRLKeyDown = False
        ' The context menu is only extended when mGetTextTypes is set. Each key it returns becomes
        ' an item that calls AddVerticalTextControl, followed by the hide, remove-panel and
        ' track-change items.
        If Not (mGetTextTypes Is Nothing) Then
            ContextMenuStrip1.Items.Add("-")
            For Each LType As Object In mGetTextTypes().Keys
                ContextMenuStrip1.Items.Add(LType.ToString, Nothing, AddressOf AddVerticalTextControl)
            Next
            ContextMenuStrip1.Items.Add("-")
            Dim mnuDeleteTextType As New System.Windows.Forms.ToolStripMenuItem("Skjul faneblad", Nothing, AddressOf Me.DeleteTextControl, "slet")
            ContextMenuStrip1.Items.Add(mnuDeleteTextType)

            Dim mnuRemovePanel As New System.Windows.Forms.ToolStripMenuItem(My.Resources.RES_REMOVE_PANEL, Nothing, AddressOf Me.DeletePanel, My.Resources.RES_REMOVE_PANEL)
            ContextMenuStrip1.Items.Add(mnuRemovePanel)

            'Track changes

            Dim mnuTrackChanges As New System.Windows.Forms.ToolStripMenuItem("Track Changes", Nothing, AddressOf Me.TrackChangesClicked, "Track Changes")
            mnuTrackChanges.CheckOnClick = True

            ' The four track-change items share ValidateTrackChange and differ only by their text
            ' and name.
            Dim mnuNextTrack As New System.Windows.Forms.ToolStripMenuItem("Næste ændring", Nothing, AddressOf Me.ValidateTrackChange, "Næste ændring")
            Dim mnuPrevTrack As New System.Windows.Forms.ToolStripMenuItem("Forrige ændring", Nothing, AddressOf Me.ValidateTrackChange, "Forrige ændring")
            Dim mnuValidateTrack As New System.Windows.Forms.ToolStripMenuItem("Godkend ændring", Nothing, AddressOf Me.ValidateTrackChange, "Godkend ændring")
            Dim mnuInvalidateTrack As New System.Windows.Forms.ToolStripMenuItem("Afvis ændring", Nothing, AddressOf Me.ValidateTrackChange, "Afvis ændring")
            ContextMenuStrip1.Items.Add("-")
            ContextMenuStrip1.Items.Add(mnuTrackChanges)
            ContextMenuStrip1.Items.Add("-")
            ContextMenuStrip1.Items.Add(mnuNextTrack)
            ContextMenuStrip1.Items.Add(mnuPrevTrack)
            ContextMenuStrip1.Items.Add(mnuValidateTrack)
            ContextMenuStrip1.Items.Add(mnuInvalidateTrack)

            mContentMenuPopulated = True
        End If
        SetupToolTips()
        ' Cleared only at the end, so code that checks isInitializing treats the whole setup as in
        ' progress.
        isInitializing = False
    End Sub
#End Region
    ''' <summary>
    ''' Collects every registered id whose link has the same LinkGUID as lnk, comparing GUIDs rather
    ''' than Link references. The list is empty when nothing matches.
    ''' </summary>
    Private Function GetTextControlIdFromLink(ByVal lnk As Link) As ArrayList
        Dim aList As New ArrayList
        For Each txtCtlId As TextControlId In textControls.Keys
            If txtCtlId.link.LinkGUID = lnk.LinkGUID Then
                aList.Add(txtCtlId)
            End If
        Next
        Return aList
    End Function

#Region "Panelhåndtering"
    ''' <summary>
    ''' Removes the horizontal pane of dyingLink and every editor in it, but only when a panel is
    ''' registered for that link.
    ''' </summary>
    Public Sub DeletePanel(ByVal dyingLink As Link)
        LockWindowUpdate(Me.Handle)
        isInitializing = True
        If mHorizontalPanels.ContainsKey(dyingLink) Then
            ' Points the active id at the base editor's link, parsed from the name InitPanel gave
            ' it, while keeping the current text type. The resize and focus at the end of
            ' DeleteHorizontalPane then act on an editor that survives.
            ActiveTextControlId = New TextControlId(ActiveTextControlId.textType, TextControlIdFromString(CType(BaseTextControl.TextControl1, Control).Name).link)
            DeleteHorizontalPane(dyingLink)
        End If
        isInitializing = False
        LockWindowUpdate(0&)
    End Sub

    ''' <summary>
    ''' Removes the split container holding dyingLink's panel and lifts the other half's controls
    ''' into that container's parent, then updates the registrations.
    ''' </summary>
    Private Sub DeleteHorizontalPane(ByVal dyingLink As Link)
        LockWindowUpdate(Me.Handle)
        isInitializing = True
        ' 1. bestem hvilken af panelerne der elimineres (panel1 eller panel2 i parent-containeren)
        Dim dyingPanel As SplitContainer = GetHorizontalPanel(dyingLink).Parent
        Dim surviver As Panel = Nothing
        Dim parentPanel As Panel = dyingPanel.Parent
        If CType(GetHorizontalPanel(dyingLink).Parent, SplitContainer).Panel1 Is GetHorizontalPanel(dyingLink) Then
            surviver = CType(GetHorizontalPanel(dyingLink).Parent, SplitContainer).Panel2
        Else
            surviver = CType(GetHorizontalPanel(dyingLink).Parent, SplitContainer).Panel1
        End If
        ' 2. Flyt alle kontroller i parent-container til en liste
        Dim conList As New LinkedList(Of Control)
        For Each con As Control In dyingPanel.Parent.Controls
            conList.AddLast(con)
        Next
        ' 3. flyt kontrollerne i den overlevende panel til listen
        For Each con As Control In surviver.Controls
            ' The survivor's controls go right before the split container so they take its place
            ' in the parent's control order, which WinForms uses for z-order and docking.
            conList.AddBefore(conList.Find(dyingPanel), New LinkedListNode(Of Control)(con))
        Next
        ' 4. fjern det uønskede panel og panelet, der skal opbevare de overlevende kontroller, fra listen
        conList.Remove(dyingPanel)
        ' 5. tøm parent-panelet for kontroller
        parentPanel.Controls.Clear()
        ' 6. overfør de overlevende kontroller til parent-containeren
        For Each con As Control In conList
            parentPanel.Controls.Add(con)
        Next
        ' 7. ryd op
        RemoveHorizontalPanel(dyingLink)
        ' The surviving half is gone, so the link that was registered to it is remapped to
        ' parentPanel.
        Dim newLinkInPane As Link = Nothing
        For Each lnk In mHorizontalPanels.Keys
            If GetHorizontalPanel(lnk) Is surviver Then
                newLinkInPane = lnk
            End If
        Next
        If Not (newLinkInPane Is Nothing) Then
            UpdateHorizontalPanel(newLinkInPane, parentPanel)
        End If
        ' Drops every editor of the removed link from the three parallel lists.
        For Each tcId As TextControlId In GetTextControlIdFromLink(dyingLink)
            textControls.Remove(tcId)
            lblHeaders.Remove(tcId)
            rulers.Remove(tcId)
        Next
        ' Growing and then shrinking the active editor by one pixel leaves its size unchanged but
        ' raises size changes so it lays itself out again.
        textControls(ActiveTextControlId).TextControl1.Size = New System.Drawing.Size(textControls(ActiveTextControlId).TextControl1.Size.Width, textControls(ActiveTextControlId).TextControl1.Size.Height + 1)
        textControls(ActiveTextControlId).TextControl1.Size = New System.Drawing.Size(textControls(ActiveTextControlId).TextControl1.Size.Width, textControls(ActiveTextControlId).TextControl1.Size.Height - 1)
        isInitializing = False
        LockWindowUpdate(0&)
        ' Focus is set after repainting is unlocked.
        textControls(ActiveTextControlId).TextControl1.Focus()
    End Sub

    ''' <summary>
    ''' Removes one editor by collapsing the SplitContainer around its panel. With recurse, it also
    ''' removes editors of the same text type under every other registered link. If the panel's
    ''' parent is not a SplitContainer, nothing is removed and only the flags are reset.
    ''' ActiveTextControlId must name an editor that stays registered.
    ''' </summary>
    Private Sub DeleteTextControl(ByVal dyingTextControlId As TextControlId, Optional recurse As Boolean = True)
        LockWindowUpdate(Me.Handle)
        isInitializing = True
        Dim parentPanel As Panel
        parentPanel = textControls(dyingTextControlId).Parent
        If Not (TypeOf parentPanel.Parent Is SplitContainer) Then
            isInitializing = False
            LockWindowUpdate(0&)
        Else
            Dim surviver As Panel

            If CType(parentPanel.Parent, SplitContainer).Panel1 Is parentPanel Then
                surviver = CType(parentPanel.Parent, SplitContainer).Panel2
            Else
                surviver = CType(parentPanel.Parent, SplitContainer).Panel1
            End If
            If TypeOf parentPanel.Parent.Parent Is Panel Then
                Dim grandparent As Panel = parentPanel.Parent.Parent
                ' Clearing the grandparent removes the split container. The survivor's children
                ' are then moved up one at a time, always from index 0, because each Add removes
                ' the control from survivor.
                grandparent.Controls.Clear()
                While surviver.Controls.Count > 0
                    grandparent.Controls.Add(surviver.Controls(0))
                End While
                ' Only when the removed half was the link's own registered panel is the link
                ' dropped and the survivor's link moved onto the grandparent.
                If GetHorizontalPanel(dyingTextControlId.link) Is parentPanel Then
                    RemoveHorizontalPanel(dyingTextControlId.link)
                    Dim newLinkInPane As Link = Nothing
                    For Each lnk In mHorizontalPanels.Keys
                        If GetHorizontalPanel(lnk) Is surviver Then
                            newLinkInPane = lnk
                        End If
                    Next
                    If Not (newLinkInPane Is Nothing) Then
                        UpdateHorizontalPanel(newLinkInPane, grandparent)
                    End If
                End If
                textControls.Remove(dyingTextControlId)
                lblHeaders.Remove(dyingTextControlId)
                rulers.Remove(dyingTextControlId)
            End If
            textControls(ActiveTextControlId).TextControl1.Size = New System.Drawing.Size(textControls(ActiveTextControlId).TextControl1.Size.Width, textControls(ActiveTextControlId).TextControl1.Size.Height + 1)
            textControls(ActiveTextControlId).TextControl1.Size = New System.Drawing.Size(textControls(ActiveTextControlId).TextControl1.Size.Width, textControls(ActiveTextControlId).TextControl1.Size.Height - 1)
            If recurse Then
                ' Keys are copied into a new list because nested calls may remove links from
                ' mHorizontalPanels during the loop. Ids already removed are skipped by
                ' ContainsKey.
                For Each lnk In New List(Of Link)(mHorizontalPanels.Keys)
                    If lnk.LinkGUID <> dyingTextControlId.link.LinkGUID Then
                        Dim tcId As New TextControlId(dyingTextControlId.textType, lnk)
                        If textControls.ContainsKey(tcId) Then
                            DeleteTextControl(tcId)
                        End If
                    End If
                Next
            End If

            isInitializing = False
            LockWindowUpdate(0&)
            textControls(ActiveTextControlId).TextControl1.Focus()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Link of the editor that actions currently target.
    ''' </summary>
    ReadOnly Property ActiveLink() As Link
        Get
            Return ActiveTextControlId.link
        End Get
    End Property

    ''' <summary>
    ''' Inserts a Rows x Cols table at the active editor's input position. If either count is
    ''' missing, the insert-table dialog is shown, and cancelling it inserts nothing.
    ''' </summary>
    Public Sub InsertTable(Optional ByVal Rows As Object = Nothing, Optional ByVal Cols As Object = Nothing)
        If IsNothing(Rows) Or IsNothing(Cols) Then
            frmInsertTable.ShowDialog(Me)
            If Not frmInsertTable.Cancelled Then
                Rows = frmInsertTable.Rows
                Cols = frmInsertTable.Cols
            Else
                Exit Sub
            End If
        End If
        ' The dialog's export flag is read even when counts were passed in, so its last state
        ' applies.
        If frmInsertTable.VerticalTableExport = True Then
            ' Marker field placed ahead of the table; its tag matches the "vertikaleksport" entry
            ' listed for Tabel in tagDictionary. DoubleClickEvent lets double clicks reach
            ' TXTextControl_TextFieldDoubleClicked, wired in AddTextCtlHandlers.
            Dim exportField As TextField = New TextField("##vertikaleksport## (Dobbeltklik for at fjerne markeringen)")
            exportField.Editable = False
            textControls(ActiveTextControlId).TextControl1.TextFields.Add(exportField)
            exportField.DoubleClickEvent = True
        End If
        textControls(ActiveTextControlId).TextControl1.Tables.Add(Rows, Cols)
    End Sub


    ''' <summary>
    ''' Trims trailing \par, \pard, \tab, space and \sa tokens from strRTF in place, repeating until
    ''' none is left at the end. The trimmed text reaches the caller through the ByRef argument, and
    ''' empty input is left untouched.
    ''' </summary>
    Public Function StripTrailingBlanks(ByRef strRTF) As Boolean

        Dim strLen As Integer
        Dim startLen As Integer
        Dim rtfHitLoc As Integer
        Dim startHitLoc As Integer
        Dim tabHitLoc As Integer
        Dim spaceHitLoc As Integer
        Dim namedStyleHitLoc As Integer

        If Len(strRTF) > 0 Then

            startLen = Len(strRTF)
            ' InStrRev gives the 1-based position of the last occurrence, or 0 when absent.
            rtfHitLoc = InStrRev(strRTF, "\par")
            startHitLoc = InStrRev(strRTF, "\pard")
            tabHitLoc = InStrRev(strRTF, "\tab")
            spaceHitLoc = InStrRev(strRTF, " ")
            namedStyleHitLoc = InStrRev(strRTF, "\sa")

            ' \par, \pard and \tab count as trailing when exactly two characters follow them. A
            ' space counts when it is the next-to-last character, and \sa when it starts within
            ' the last seven positions.
            Do While rtfHitLoc + 5 = startLen Or startHitLoc + 6 = startLen Or tabHitLoc + 5 = startLen Or spaceHitLoc + 1 = startLen Or namedStyleHitLoc + 7 > startLen

                If rtfHitLoc + 5 = startLen Then
                    ' Example: with \par at position 10 in a 15-character string ending "\par }",
                    ' the first 9 characters are kept and " }" is appended. The next pass then
                    ' removes that space before the brace.
                    strRTF = Strings.Left(strRTF, rtfHitLoc - 1) & " }"
                ElseIf startHitLoc + 6 = startLen Then
                    strRTF = Strings.Left(strRTF, startHitLoc - 1) & " }"
                ElseIf tabHitLoc + 5 = startLen Then
                    strRTF = Strings.Left(strRTF, tabHitLoc - 1) & " }"
                ElseIf spaceHitLoc + 1 = startLen Then
                    strRTF = Strings.Left(strRTF, spaceHitLoc - 1) & "}"
                ElseIf namedStyleHitLoc + 7 > startLen Then
                    strRTF = Strings.Left(strRTF, namedStyleHitLoc - 1) & " }"
                End If

                ' Positions are recomputed on the shortened text before the loop tests again.
                startLen = Len(strRTF)
                rtfHitLoc = InStrRev(strRTF, "\par")
                startHitLoc = InStrRev(strRTF, "\pard")
                tabHitLoc = InStrRev(strRTF, "\tab")
                spaceHitLoc = InStrRev(strRTF, " ")
                namedStyleHitLoc = InStrRev(strRTF, "\sa")
            Loop
        End If
    End Function

    ''' <summary>
    ''' Public entry point that sets up the editor for a text type and link; it must be called
    ''' before any other member is used.
    ''' </summary>
    Public Sub UserControl_Initialize(ByVal textType As String, ByVal link As Velvotro.Link)
        InitializeEditor(textType, link)
    End Sub

End Class
