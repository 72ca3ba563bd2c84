' Handles the events and actions of the rich text editors stored in textControls and keyed by
' TextControlId, where ActiveTextControlId picks the one that toolbar actions, shortcuts and
' track-changes navigation work on. Enter and right-click set ActiveTextControlId, so later
' handlers act on the editor the user last focused. Every content change goes through
' TXTextControl_Change, which writes the editor's HTML back into a property of MACRO_ENTITY,
' raises DisplayChanged and cuts text past mMaxPages. KeyDown and KeyUp keep CTRLKeyDown up to
' date, and KeyPress reads it. Pressing Enter in a numbered list sets returnedInNumList, which the
' next InputPositionChanged uses and then clears.
Imports System.Linq
Imports System.Text.RegularExpressions
Imports TXTextControl
Imports velvotro
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports ObvaFen.modClientMacros
Imports ObvaFen.modPrinters
Imports velvotroIndexer

Partial Friend Class ctlHtmlEditor
    Inherits System.Windows.Forms.UserControl


    '---replacement for TextFieldArray---


    Private Sub TrackChangesAction(ByVal text As String)
        ' The caption text picks one of four actions: select the next run of changed characters,
        ' select the previous run, accept the changes in the selection, or reject them.
        Select Case text
            Case "Næste ændring"
                ' Window redraw stays locked while the selection is moved around, so the user sees
                ' only the final selection; LockWindowUpdate(0) at the end of the case unlocks it.
                LockWindowUpdate(Handle)
                Dim Started As Boolean = False
                ' The search starts just past the end of the current selection, so a change that
                ' is already selected is skipped; with Start 10 and Length 4 the search starts at
                ' 14.
                Dim StartPos As Int32 = textControls(ActiveTextControlId).TextControl1.Selection.Start + textControls(ActiveTextControlId).TextControl1.Selection.Length
                Dim DocLength As Int32 = 0

                ' SelectAll is used only to measure the document: the selection length it gives is
                ' taken as DocLength.
                textControls(ActiveTextControlId).TextControl1.SelectAll()
                DocLength = textControls(ActiveTextControlId).TextControl1.Selection.Length

                textControls(ActiveTextControlId).TextControl1.Selection.Start = StartPos
                ' If the previous selection ended at the document end, the search wraps to the
                ' first character.
                If StartPos = DocLength Then
                    textControls(ActiveTextControlId).TextControl1.Selection.Start = 0
                End If
                ' A one-character selection at the search point is what Forward gets, together
                ' with Started and DocLength.
                textControls(ActiveTextControlId).TextControl1.Selection.Length = 1

                Forward(Started, DocLength)

                ' The selection grows to the right while the end is before DocLength and
                ' GetCharType says the selected text is not NotChanged, so it stops one character
                ' past the changed run.
                Do While textControls(ActiveTextControlId).TextControl1.Selection.Start + textControls(ActiveTextControlId).TextControl1.Selection.Length < DocLength And _
                        (GetCharType(textControls(ActiveTextControlId).TextControl1.Selection) <> CharType.NotChanged)
                    '-----Select one more char-----
                    textControls(ActiveTextControlId).TextControl1.Selection.Length += 1
                Loop


                ' Past a changed run at 20..24, the loop ends at Start 20, Length 6, which
                ' includes unchanged 25; this trims it back to Length 5. At the document end the
                ' loop stopped on length, so nothing is trimmed.
                If textControls(ActiveTextControlId).TextControl1.Selection.Start + textControls(ActiveTextControlId).TextControl1.Selection.Length < DocLength Then
                    '------Initialy one to much have been selected so remove this--------
                    textControls(ActiveTextControlId).TextControl1.Selection.Length -= 1

                End If

                LockWindowUpdate(0)
            Case "Forrige ændring"
                LockWindowUpdate(Handle)
                Dim Started As Boolean = False
                ' Going backwards, the search starts at the start of the current selection, not
                ' its end.
                Dim StartPos As Int32 = textControls(ActiveTextControlId).TextControl1.Selection.Start
                Dim DocLength As Int32 = 0

                textControls(ActiveTextControlId).TextControl1.SelectAll()
                DocLength = textControls(ActiveTextControlId).TextControl1.Selection.Length

                textControls(ActiveTextControlId).TextControl1.Selection.Start = StartPos
                textControls(ActiveTextControlId).TextControl1.Selection.Length = 1

                ' At position 0 the search wraps to the document end before Rewind runs.
                If StartPos = 0 Then
                    textControls(ActiveTextControlId).TextControl1.Selection.Start = DocLength
                End If

                Rewind(Started, DocLength)

                ' Rewind may leave any selection length, so it is set back to one character before
                ' the run grows leftwards.
                textControls(ActiveTextControlId).TextControl1.Selection.Length = 1

                ' The run grows leftwards by lowering Start and raising Length by the same amount,
                ' so the right end stays where Rewind left it.
                If textControls(ActiveTextControlId).TextControl1.Selection.Start > 0 Then
                    '-----Select one more char-----

                    textControls(ActiveTextControlId).TextControl1.Selection.Start -= 1

                    Do While textControls(ActiveTextControlId).TextControl1.Selection.Start > 0 And GetCharType(textControls(ActiveTextControlId).TextControl1.Selection) <> CharType.NotChanged
                        textControls(ActiveTextControlId).TextControl1.Selection.Start -= 1
                        textControls(ActiveTextControlId).TextControl1.Selection.Length += 1
                    Loop

                    ' The loop stops with one unchanged character at the front. Start moves past
                    ' it and Length drops by one so the end stays put: chars 5..8 with 5 unchanged
                    ' become 6..8. Near the document end the length is not reduced.
                    If GetCharType(textControls(ActiveTextControlId).TextControl1.Selection) = CharType.NotChanged And textControls(ActiveTextControlId).TextControl1.Selection.Length > 0 Then

                        textControls(ActiveTextControlId).TextControl1.Selection.Start += 1
                        If textControls(ActiveTextControlId).TextControl1.Selection.Start + textControls(ActiveTextControlId).TextControl1.Selection.Length < DocLength - 1 Then
                            textControls(ActiveTextControlId).TextControl1.Selection.Length -= 1
                        End If
                    End If

                End If
                LockWindowUpdate(0)


            ' Accept works only on a non-empty selection. AnalyzeSelection is expected to fill
            ' selQueue with changedSelection runs, and each run is handled on its own.
            Case "Godkend ændring"
                If textControls(ActiveTextControlId).TextControl1.Selection.Length > 0 Then
                    LockWindowUpdate(Handle)

                    AnalyzeSelection()
                    Do While selQueue.Count > 0
                        Dim tSelection As changedSelection = selQueue.Dequeue
                        textControls(ActiveTextControlId).TextControl1.Selection.Start = tSelection.mStartIdx
                        ' mEndIdx is used as exclusive: a run with mStartIdx 4 and mEndIdx 9
                        ' selects 5 characters.
                        textControls(ActiveTextControlId).TextControl1.Selection.Length = tSelection.mEndIdx - tSelection.mStartIdx
                        ' Accepting a deleted run removes its text for good. Any other run has its
                        ' text copied, deleted and typed in again as plain Selection.Text.
                        If tSelection.mCharType = CharType.Deleted Then
                            DeleteSelectionWithFormatting(textControls(ActiveTextControlId).TextControl1.Selection)
                        Else
                            Dim tText As String = textControls(ActiveTextControlId).TextControl1.Selection.Text
                            DeleteSelectionWithFormatting(textControls(ActiveTextControlId).TextControl1.Selection)
                            textControls(ActiveTextControlId).TextControl1.Selection.Text = tText
                        End If
                    Loop
                    LockWindowUpdate(0)

                End If


            Case "Afvis ændring"
                If textControls(ActiveTextControlId).TextControl1.Selection.Length > 0 Then
                    LockWindowUpdate(Handle)
                    AnalyzeSelection()
                    Do While selQueue.Count > 0
                        Dim tSelection As changedSelection = selQueue.Dequeue
                        textControls(ActiveTextControlId).TextControl1.Selection.Start = tSelection.mStartIdx
                        textControls(ActiveTextControlId).TextControl1.Selection.Length = tSelection.mEndIdx - tSelection.mStartIdx
                        ' Reject does the reverse of accept: an inserted run is removed, and the
                        ' other runs are rewritten through delete and reinsert.
                        If tSelection.mCharType = CharType.Inserted Then
                            '-----If inserted we simply delete it (after having recorded the change)
                            DeleteSelectionWithFormatting(textControls(ActiveTextControlId).TextControl1.Selection)
                        Else
                            '----if deleted we need to first delete and then insert(to record the event)
                            Dim tText As String = textControls(ActiveTextControlId).TextControl1.Selection.Text
                            DeleteSelectionWithFormatting(textControls(ActiveTextControlId).TextControl1.Selection)
                            textControls(ActiveTextControlId).TextControl1.Selection.Text = tText
                        End If

                    Loop
                    LockWindowUpdate(0)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' The page width follows the control width but never goes below 630, and the height is kept:
    ''' width 500 gives 630, width 800 gives 800. Nothing happens during initialization or when
    ''' mLockPageSize is set.
    ''' </summary>
    Private Sub TXTextControl_SizeChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        '--we want at least 630 pixels for the editor elsewise the pane becomes too narrow.
        If isInitializing Or mLockPageSize Then Exit Sub
        If textControls(ActiveTextControlId).TextControl1.Width > 630 Then
            textControls(ActiveTextControlId).TextControl1.PageSize = New Size(textControls(ActiveTextControlId).TextControl1.Width, textControls(ActiveTextControlId).TextControl1.PageSize.Height)
        Else
            textControls(ActiveTextControlId).TextControl1.PageSize = New Size(630, textControls(ActiveTextControlId).TextControl1.PageSize.Height)
        End If

    End Sub

    ''' <summary>
    ''' The pattern has capture groups, and Regex.Split then also puts the captured text into the
    ''' result, so the picture data caught by picdata comes back as separate entries between the
    ''' plain RTF pieces.
    ''' </summary>
    Private Function SplitImageString(ByRef strRTF As String) As String()
        ' The pattern matches an optional shape prefix up to {\sv, then {\pict, its data and a
        ' closing brace, then an optional {\shprslt{\pict...} result block. Without
        ' RegexOptions.Singleline the dot does not match a newline, so only the explicit \n? can
        ' cross a line.
        Dim splitExpression As New String("(\{\\shp.+?\{\\sv\s?)?\{\\pict(?<picdata>.+?)\}(.*?\n?\{\\shprslt\{\\pict.+?\}+)?")
        Dim res As String() = System.Text.RegularExpressions.Regex.Split(strRTF, splitExpression)
        Return res
    End Function

    ''' <summary>
    ''' Removes \ri right-indent control words from the RTF but leaves picture data alone: entries
    ''' holding \picwgoal count as pictures and get their {\pict ... } wrapper back. For example
    ''' "\ri720 text" becomes " text".
    ''' </summary>
    Private Sub RemoveRightIndents(ByRef rtfString As String)
        Dim stringBuilder As New System.Text.StringBuilder()
        For Each entry As String In Me.SplitImageString(rtfString)
            If entry.Contains("\picwgoal") Then
                stringBuilder.Append("{\pict" + entry + "}")
            Else
                Dim riMatch As System.Text.RegularExpressions.Match = Regex.Match(entry, "\\ri(\d)*")
                If riMatch.Success Then
                    stringBuilder.Append(System.Text.RegularExpressions.Regex.Replace(entry, "\\ri(\d)*", ""))
                Else
                    stringBuilder.Append(entry)
                End If

            End If
        Next
        ' The parameter is ByRef, so the joined text replaces the caller's string.
        rtfString = stringBuilder.ToString
    End Sub

    Private Sub TXTextControl_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Programmatic edits set mIgnoreChange, and initialization sets isInitializing; both skip
        ' persisting and the DisplayChanged event.
        If isInitializing Or mIgnoreChange Then Exit Sub
        '-----Persist text to relevant text type in the relevant macro entity------
        If mGetTextTypes().ContainsKey(ActiveTextControlId.textType) AndAlso MACRO_ENTITY(ActiveTextControlId.link).Properties.Contains(mGetTextTypes()(ActiveTextControlId.textType)) Then
            Dim IgnoredLinkes As Boolean = False
            Dim tText As String = GetTextHTML(ActiveTextControlId.textType, ActiveTextControlId.link, IgnoredLinkes)
            ' GetTextHTML reports through IgnoredLinkes when it left links out; the stored value
            ' is then not overwritten, so the partial HTML does not replace it.
            If Not IgnoredLinkes Then
                MACRO_ENTITY(ActiveTextControlId.link).Properties.Item(mGetTextTypes()(ActiveTextControlId.textType)).Value = tText
            End If
        End If
        RaiseEvent DisplayChanged(Me, New DisplayChangedEventArgs(ActiveTextControlId.textType))
        '#Check for page limit. If "too long" delete last line(s)
        If mMaxPages > 0 Then
            With textControls(ActiveTextControlId).TextControl1

                If .Pages > mMaxPages And .Text.Length > 0 Then
                    .InputPosition = New TXTextControl.InputPosition(1 + mMaxPages, 0, 0)
                    Dim n As Int32 = .Lines.GetItem(.InputPosition.TextPosition).Text.Length - 2
                    .Select(.InputPosition.TextPosition + n, .Text.Length - .InputPosition.TextPosition)
                    .Selection.Text = ""
                End If
            End With
        End If
    End Sub

    Private Sub TXTextControl_ImageChange(eventSender As Object, eventArgs As TXTextControl.ImageEventArgs)
        ' An image change is persisted through the same path as a text change.
        TXTextControl_Change(eventSender, eventArgs)
    End Sub


    Private Sub TXTextControl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If isInitializing Then Exit Sub
        ' The editor's control Name is turned back into its TextControlId, so each editor needs a
        ' Name that TextControlIdFromString can read.
        ActiveTextControlId = TextControlIdFromString(DirectCast(eventSender, TXTextControl.TextControl).Name)
        p_UpdateToolbar()
    End Sub

    Private Sub TXTextControl_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        ' CTRLKeyDown is kept by hand from KeyDown and KeyUp, and the shortcut and KeyPress logic
        ' reads it instead of the event's modifier flags.
        If eventArgs.KeyCode = Windows.Forms.Keys.ControlKey Then CTRLKeyDown = False
    End Sub

    ''' <summary>
    ''' Here baseline -60 means subscript and 60 superscript. Turning subscript on scales the font
    ''' by 2/3, and turning it off scales by 1.5, so 12 goes to 8 and back to 12. Going from
    ''' superscript to subscript only moves the baseline, because the size is already reduced.
    ''' </summary>
    Private Sub SubScriptAction()
        '-----Perform the action on underlying data type-----
        If textControls(ActiveTextControlId).TextControl1.Selection.Baseline = -60 Then
            textControls(ActiveTextControlId).TextControl1.Selection.Baseline = 0
            textControls(ActiveTextControlId).TextControl1.Selection.FontSize *= 1.5
        ElseIf textControls(ActiveTextControlId).TextControl1.Selection.Baseline = 60 Then
            textControls(ActiveTextControlId).TextControl1.Selection.Baseline = -60
        Else
            textControls(ActiveTextControlId).TextControl1.Selection.Baseline = -60
            textControls(ActiveTextControlId).TextControl1.Selection.FontSize *= (2 / 3)
        End If
    End Sub
    ''' <summary>
    ''' Mirror of SubScriptAction with the baseline signs swapped; switching from subscript keeps
    ''' the reduced size.
    ''' </summary>
    Private Sub SuperScriptAction()
        '-----Perform the action on underlying data type-----
        If textControls(ActiveTextControlId).TextControl1.Selection.Baseline = 60 Then
            textControls(ActiveTextControlId).TextControl1.Selection.Baseline = 0
            textControls(ActiveTextControlId).TextControl1.Selection.FontSize *= 1.5
        ElseIf textControls(ActiveTextControlId).TextControl1.Selection.Baseline = -60 Then
            textControls(ActiveTextControlId).TextControl1.Selection.Baseline = 60
        Else
            textControls(ActiveTextControlId).TextControl1.Selection.Baseline = 60
            textControls(ActiveTextControlId).TextControl1.Selection.FontSize *= (2 / 3)
        End If
    End Sub

    ''' <summary>
    ''' Any underline style other than None, not just Single, is turned off.
    ''' </summary>
    Private Sub UnderLineAction()
        '-----Perform the action on underlying data type-----

        If textControls(ActiveTextControlId).TextControl1.Selection.Underline = FontUnderlineStyle.None Then
            textControls(ActiveTextControlId).TextControl1.Selection.Underline = FontUnderlineStyle.Single
        Else
            textControls(ActiveTextControlId).TextControl1.Selection.Underline = FontUnderlineStyle.None
        End If
    End Sub

    Private Sub ItalicAction()
        '-----Perform the action on underlying data type-----
        textControls(ActiveTextControlId).TextControl1.Selection.Italic = Not textControls(ActiveTextControlId).TextControl1.Selection.Italic
    End Sub

    Private Sub BoldAction()
        '-----Perform the action on underlying data type-----
        textControls(ActiveTextControlId).TextControl1.Selection.Bold = Not textControls(ActiveTextControlId).TextControl1.Selection.Bold
    End Sub

    ''' <summary>
    ''' Shortcuts: Ctrl+Z/Y undo/redo, Ctrl+X/V or Shift+Insert cut/paste, Ctrl+A select all,
    ''' Ctrl+F/K/U bold/italic/underline, Ctrl+S save, Ctrl+Up/Down section moves, F7 spell check.
    ''' SuppressKeyPress keeps the control from also handling the key.
    ''' </summary>
    Private Sub TXTextControl_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        If isInitializing Then Exit Sub
        If eventArgs.KeyCode = Windows.Forms.Keys.ControlKey Then CTRLKeyDown = True
        If eventArgs.KeyCode = Windows.Forms.Keys.Z And CTRLKeyDown Then
            Undo(eventArgs.SuppressKeyPress)
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.Y And CTRLKeyDown Then
            ' Redo runs only when the editor reports it can redo. When bUndoRTF is set, the whole
            ' RTF in mUndoRTF is written back through TextRTF instead of calling Redo.
            If textControls(ActiveTextControlId).TextControl1.CanRedo Then
                If bUndoRTF Then
                    Me.TextRTF(ActiveTextControlId.textType, ActiveTextControlId.link) = mUndoRTF
                Else
                    Redo(eventArgs.SuppressKeyPress)
                End If
            End If
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.X And CTRLKeyDown Then
            CutAction()
            eventArgs.SuppressKeyPress = True
        ElseIf (eventArgs.KeyCode = Windows.Forms.Keys.V And CTRLKeyDown) Or (eventArgs.KeyCode = Windows.Forms.Keys.Insert And eventArgs.Shift = True) Then
            PasteAction()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.A And CTRLKeyDown Then
            textControls(ActiveTextControlId).TextControl1.SelectAll()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.F And CTRLKeyDown Then
            BoldAction()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.K And CTRLKeyDown Then
            ItalicAction()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.U And CTRLKeyDown Then
            UnderLineAction()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.S And CTRLKeyDown Then
            SaveAction()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.Up And CTRLKeyDown Then
            PreviousSectionAction()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.Down And CTRLKeyDown Then
            NextSectionAction()
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.Enter Then
            ' Only a flag is set here; the number format of the new list item is fixed in
            ' TXTextControl_InputPositionChanged once the caret has moved to it.
            If textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Numbered Then returnedInNumList = True
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.F7 Then
            SpellCheck()
            eventArgs.SuppressKeyPress = True
            '------New to handle numbered lists as normal text------
        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.Back Then
            ' Trying to do something with the bullets/numbers in the numbered list and when starting the line with
            ' something else.
            With textControls(ActiveTextControlId).TextControl1
                If (.Selection.ListFormat.Type <> TXTextControl.ListType.None) Then
                    ' First find out if we are at the start of the line before continuing
                    Dim tmpInputPosition As TXTextControl.InputPosition = .InputPosition
                    If (tmpInputPosition.Column = 0) Then
                        ' We are starting the line off with backspace and that's not allowed
                        ' in a numbered list. So we move back the current character by one and
                        ' see if we have moved from the start of the line. If yes, then we
                        ' change the format from Numbered to None and move temporarily forward
                        ' to avoid having to do more complex stuff when moving the char back.
                        ' Then we move it back and also change the format back to Numbered.
                        Dim curTextPos As Integer = tmpInputPosition.TextPosition
                        .Selection.Length = 0
                        ' Moving the selection one past the caret is a probe: if Start changes,
                        ' the caret was not at the end of the text.
                        .Selection.Start = curTextPos + 1
                        Dim origLen As Integer = .Text.Length()
                        ' Numbering is removed at the caret only when the probe moved, the next
                        ' paragraph is still numbered and the caret is not on the last character;
                        ' otherwise the caret just goes back.
                        If ((.Selection.Start <> curTextPos) And (.Selection.ListFormat.Type = ListType.Numbered) And ((curTextPos + 1) < .Text.Length())) Then
                            .Selection.Start = curTextPos
                            .Selection.ListFormat.Type = ListType.None
                        Else
                            .Selection.Start = curTextPos
                        End If
                        ' DoEvents lets the control apply the list format change before the
                        ' Backspace key itself is handled.
                        System.Windows.Forms.Application.DoEvents()
                    End If
                End If
            End With
            '------End of attempt to get a logic to this--------

        ElseIf eventArgs.KeyCode = Windows.Forms.Keys.Delete AndAlso trackChanges Then
            '-----Prevent the character from being removed-----
            ProcessSelectionOnKeyInput(Nothing, True)
            ' With tracking on, Delete is handled by ProcessSelectionOnKeyInput with a Nothing
            ' character and True, and the key is suppressed so the control does not remove the
            ' text itself.
            eventArgs.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' The toolbar is refreshed on every caret move. After Enter in a numbered list, the empty
    ''' selection at the caret continues the numbering, and Numeric lists get ")" after the number,
    ''' as in "3)".
    ''' </summary>
    Private Sub TXTextControl_InputPositionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        p_UpdateToolbar()
        If returnedInNumList = True Then

            With textControls(ActiveTextControlId).TextControl1
                .Selection.Start = .InputPosition.TextPosition
                .Selection.Length = 0

                Dim tmpNumberFormat As TXTextControl.NumberFormat = .Selection.ListFormat.NumberFormat()
                .Selection.ListFormat.RestartNumbering = False
                If (tmpNumberFormat = TXTextControl.NumberFormat.Numeric) Then
                    .Selection.ListFormat.CharAfterNumber = ")"c
                    .Selection.ListFormat.NumberFormat = TXTextControl.NumberFormat.Numeric
                End If
            End With

            ' The flag is cleared, so only the first caret move after Enter changes the list
            ' format.
            returnedInNumList = False

            Return
        End If

    End Sub
    Private Sub TXTextControl_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        If isInitializing Then Exit Sub
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click makes the clicked editor active and focuses it, so a following context
            ' action works on that editor.
            ActiveTextControlId = TextControlIdFromString(DirectCast(eventSender, TXTextControl.TextControl).Name)
            DirectCast(eventSender, TXTextControl.TextControl).Focus()
        End If
    End Sub
    Private Sub TXTextControl_PosChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If isInitializing Then Exit Sub
        p_UpdateToolbar()
    End Sub


    Private Sub TXTextControl_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        If trackChanges Then
            ' Only with track changes on: Enter (Chr(13)) and keys pressed while CTRLKeyDown is
            ' set are left alone, and every other typed character goes to
            ' ProcessSelectionOnKeyInput.
            If eventArgs.KeyChar = Chr(13) Then Exit Sub
            If CTRLKeyDown Then Exit Sub

            ProcessSelectionOnKeyInput(eventArgs.KeyChar)

        End If
    End Sub


    Private Sub TXTextControl_TextFieldDoubleClicked(sender As Object, eventArgs As TXTextControl.TextFieldEventArgs)
        ' A double-clicked text field is removed from the active editor, and the change handler
        ' then runs to persist the new content.
        textControls(ActiveTextControlId).TextControl1.TextFields.Remove(eventArgs.TextField)
        TXTextControl_Change(textControls(ActiveTextControlId).TextControl1, New EventArgs())
    End Sub



    ''' <summary>
    ''' The four mPageMargin values are copied into every editor whose host is larger than 10 by 10
    ''' pixels; smaller, not yet laid out editors are skipped. Nothing happens before textControls
    ''' exists.
    ''' </summary>
    Private Sub UpdatePageMargins()
        '------Only initialized if an input is selected-----
        If textControls Is Nothing Then Exit Sub
        For Each aKey As TextControlId In textControls.Keys
            If textControls(aKey).Width > 10 And textControls(aKey).Height > 10 Then
                textControls(aKey).TextControl1.PageMargins.Left = mPageMarginLeft
                textControls(aKey).TextControl1.PageMargins.Right = mPageMarginRight
                textControls(aKey).TextControl1.PageMargins.Top = mPageMarginTop
                textControls(aKey).TextControl1.PageMargins.Bottom = mPageMarginBottom
            End If
        Next
    End Sub

    Private Sub ctlHtmlEditor_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' BasePanel is stretched to the bottom of the control and the margins are applied again,
        ' inside SuspendLayout and ResumeLayout so layout runs once.
        Me.SuspendLayout()
        Me.BasePanel.Height = Me.Height - Me.BasePanel.Top
        UpdatePageMargins()
        Me.ResumeLayout()
    End Sub
End Class
