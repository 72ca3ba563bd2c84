' Routes clicks from the format toolbar, the standard toolbar and the track-changes buttons to
' editing actions on the active rich-text pane. It also keeps several panes that show texts of the
' same link in step when focus moves between them. The toolbar handlers focus the pane found
' through ActiveTextControlId, set mIgnoreChange while they work, choose the action by the
' button's position in its toolbar, and refresh the toolbar after the action. Focus handling
' shares the flags mFocusChangeAllowed, mUpdateNeeded and mForceUpdate and the pending-name map
' mTextControlNeedsUpdate: a gained focus may reload the pane's text and then focus sibling panes
' so they reload too. TextControlId is the type-plus-link key for the panes, and the nested
' EventArgs classes carry a link or a text type to event handlers.
Imports TXTextControl
Imports System.Runtime.InteropServices
Imports System.Collections.Generic


Partial Friend Class ctlHtmlEditor
	Inherits System.Windows.Forms.UserControl
	
	Private Enum CharType
		Inserted = 0
		Deleted = 1
		NotChanged = 2
	End Enum

	''' <summary>
	''' Pairs a CharType with a start index and an end index.
	''' </summary>
	Private Structure changedSelection
		Dim mCharType As CharType
		Dim mStartIdx As Integer
		Dim mEndIdx As Integer
		Sub New(ByVal type As CharType, ByVal startIdx As Integer, ByVal endIx As Integer)
			mCharType = type
			mStartIdx = startIdx
			mEndIdx = endIx
		End Sub
	End Structure


	''' <summary>
	''' This is Shared, so every editor instance reads and writes the same flag. It starts True, so
	''' the first window of a run loads its texts as the later ones do.
	''' </summary>
	Private Shared mFocusChangeAllowed As Boolean = True

	''' <summary>
	''' The action is picked by the clicked button's index in its owner's Items, which counts every
	''' item in the strip, so adding, removing or reordering items shifts which action a button
	''' triggers. An index with no Case still focuses the pane and refreshes the toolbar. Clicks
	''' from a sender that isn't a ToolStripButton are ignored.
	''' </summary>
	Private Sub tlbFormat_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _tlbFormat_Button2.Click, _tlbFormat_Button3.Click, _tlbFormat_Button4.Click, _tlbFormat_Button5.Click, _tlbFormat_Button6.Click, _tlbFormat_Button7.Click, _tlbFormat_Button8.Click, _tlbFormat_Button9.Click, _tlbFormat_Button10.Click, _tlbFormat_Button11.Click, _tlbFormat_Button12.Click, _tlbFormat_Button13.Click, _tlbFormat_Button14.Click, _tlbFormat_Button15.Click, _tblFormat_Button20.Click, _tlbFormat_Button17.Click, _tlbFormat_Button18.Click, _tlbFormat_Button19.Click, ToolStripBtnInsertTag.Click
		If TypeOf eventSender Is ToolStripButton Then
			Dim tsb As ToolStripButton = eventSender
			Try
				textControls(ActiveTextControlId).TextControl1.Focus()
				' mIgnoreChange is True while the action runs if the pane did not take focus or is
				' hidden; the Finally block clears it again even when an action throws.
				mIgnoreChange = Not (textControls(ActiveTextControlId).TextControl1.Focused AndAlso textControls(ActiveTextControlId).TextControl1.Visible)
				Select Case tsb.Owner.Items.IndexOf(tsb)
					Case 0
						BoldAction()

					Case 1
						ItalicAction()

					Case 2
						UnderLineAction()

					Case 3
						SuperScriptAction()

					Case 4
						SubScriptAction()

					Case 6
						textControls(ActiveTextControlId).TextControl1.Selection.ParagraphFormat.Alignment = TXTextControl.HorizontalAlignment.Left

					Case 8
						textControls(ActiveTextControlId).TextControl1.Selection.ParagraphFormat.Alignment = TXTextControl.HorizontalAlignment.Right

					Case 7
						textControls(ActiveTextControlId).TextControl1.Selection.ParagraphFormat.Alignment = TXTextControl.HorizontalAlignment.Center

					Case 9
						textControls(ActiveTextControlId).TextControl1.Selection.ParagraphFormat.Alignment = TXTextControl.HorizontalAlignment.Justify

					' Toggles: an existing bulleted or numbered list is switched off; otherwise a
					' numbered list with arabic numbers followed by ")" is applied.
					Case 14
						'Numbered list
						If textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Bulleted Or textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Numbered Then
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.None
						Else
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Numbered
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.CharAfterNumber = ")"c
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.NumberFormat = NumberFormat.ArabicNumbers
							' Below the first line, the selection is collapsed to the caret and
							' numbering restarts at 1 there, so the new list doesn't carry on from
							' an earlier one; the number style is set again for the collapsed
							' selection.
							If textControls(ActiveTextControlId).TextControl1.InputPosition.Line > 1 Then
								textControls(ActiveTextControlId).TextControl1.Selection.Length = 0
								textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.RestartNumbering = True
								textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.FirstNumber = 1
								textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.CharAfterNumber = ")"c
								textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.NumberFormat = NumberFormat.ArabicNumbers
							End If
						End If

					' Same toggle as index 14, but it keeps the control's default number format
					' and the character after the number.
					Case 12
						If textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Bulleted Or textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Numbered Then
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.None
						Else
							'numbered list
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Numbered
							If textControls(ActiveTextControlId).TextControl1.InputPosition.Line > 1 Then
								textControls(ActiveTextControlId).TextControl1.Selection.Length = 0
								textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.RestartNumbering = True
								textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.FirstNumber = 1
							End If
						End If

					' Switching a list off here also resets its hanging indent to 0; otherwise a
					' bulleted list is applied.
					Case 13
						'bulleted list
						If textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Bulleted Or textControls(ActiveTextControlId).TextControl1.ListFormat.Type = ListType.Numbered Then
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.None
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.HangingIndent = 0
						Else
							textControls(ActiveTextControlId).TextControl1.Selection.ListFormat.Type = ListType.Bulleted
						End If

					' Toggles a yellow highlight. Colors are compared through ToArgb because Color
					' equality also compares names, so a yellow read back from the control might
					' not equal Color.Yellow. Removing the highlight sets the window background
					' color.
					Case 17
						Dim col As System.Drawing.Color = textControls(ActiveTextControlId).TextControl1.Selection.TextBackColor

						If col.ToArgb = Color.Yellow.ToArgb Then
							textControls(ActiveTextControlId).TextControl1.Selection.TextBackColor = SystemColors.Window
						Else
							textControls(ActiveTextControlId).TextControl1.Selection.TextBackColor = Color.Yellow
						End If

					Case 16
						InsertSymbol()

					' The filter index the user picked serves both as the import filter for
					' reading the file and as the image's export filter index. Cancel or an empty
					' file name inserts nothing.
					Case 18
						Dim ImportImage As TXTextControl.Image
						dlgFileOpen.Title = "Indsæt billede"
						dlgFileOpen.FileName = ""
						dlgFileOpen.Filter = textControls(ActiveTextControlId).TextControl1.Images.ImportFilters
						dlgFileOpen.FilterIndex = 1
						dlgFileOpen.CheckFileExists = True
						dlgFileOpen.CheckPathExists = True
						dlgFileOpen.ShowReadOnly = False

						If dlgFileOpen.ShowDialog <> DialogResult.Cancel Then
							If dlgFileOpen.FileName <> "" Then
								ImportImage = New TXTextControl.Image(dlgFileOpen.FileName, dlgFileOpen.FilterIndex)
								ImportImage.SaveMode = ImageSaveMode.Auto
								ImportImage.ExportFilterIndex = dlgFileOpen.FilterIndex
								textControls(ActiveTextControlId).TextControl1.Images.Add(ImportImage, - 1)
							End If
						End If

					' Repainting of the editor is suspended with LockWindowUpdate while the caret
					' moves and a table is cut and pasted, and it is released with 0 at the end.
					' The offered tags come from tagDictionary under "Tabel" when the caret is in
					' a table, otherwise under "Tekst".
					Case 19  ' Indsæt tag
						LockWindowUpdate(Me.Handle)
						If textControls(ActiveTextControlId).TextControl1.Tables.GetItem() IsNot Nothing Then
							frmInsertTag.Populate(tagDictionary("Tabel"))
						Else
							frmInsertTag.Populate(tagDictionary("Tekst"))
						End If
						If DialogResult.OK = frmInsertTag.ShowDialog(Me) Then

							' The tag is wrapped in "##" markers plus a hint text, and the field
							' is made read-only.
							Dim tf As TextField = New TextField("##" & frmInsertTag.SelectedTag & "##(Dobbeltklik for at fjerne markeringen)")
							tf.Editable = False
							If textControls(ActiveTextControlId).TextControl1.Tables.GetItem() Is Nothing Then
								textControls(ActiveTextControlId).TextControl1.TextFields.Add(tf)
							Else
								' We'll have to move the input position
								While Not textControls(ActiveTextControlId).TextControl1.Tables.GetItem() Is Nothing And textControls(ActiveTextControlId).TextControl1.InputPosition.Line > 1
									textControls(ActiveTextControlId).TextControl1.InputPosition = New InputPosition(textControls(ActiveTextControlId).TextControl1.InputPosition.Page, textControls(ActiveTextControlId).TextControl1.InputPosition.Line - 1, 0)
								End While
								If textControls(ActiveTextControlId).TextControl1.Tables.GetItem() Is Nothing Then
									textControls(ActiveTextControlId).TextControl1.InputPosition = New InputPosition(textControls(ActiveTextControlId).TextControl1.InputPosition.Page, textControls(ActiveTextControlId).TextControl1.InputPosition.Line + 1, 0)
								End If
								' The field is not added inside the table: the whole table is
								' selected, cut with CutAction and removed, the field is added at
								' the caret, and the table is pasted back with PasteAction.
								textControls(ActiveTextControlId).TextControl1.Tables.GetItem.Select()
								CutAction()
								textControls(ActiveTextControlId).TextControl1.Tables.Remove()

								textControls(ActiveTextControlId).TextControl1.TextFields.Add(tf)
								PasteAction()
							End If
						End If
						LockWindowUpdate(0&)

				End Select
				' Runs after any handled index, so the toolbar reflects the formatting now at the
				' caret.
				p_UpdateToolbar()

			Finally
				mIgnoreChange = False
			End Try
		End If


	End Sub

	''' <summary>
	''' Works like the format toolbar handler: the index of the clicked item in its owner's Items,
	''' separators included, selects the action, and mIgnoreChange is set from whether the pane took
	''' focus and is visible, then cleared in Finally. The sender is cast to ToolStripItem without a
	''' type check.
	''' </summary>
	Private Sub tlbStandard_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _tlbStandard_Button1.Click, _tlbStandard_Button2.Click, _tlbStandard_Button3.Click, _tlbStandard_Button4.Click, _tlbStandard_Button5.Click, _tlbStandard_Button6.Click, _tlbStandard_Button7.Click, _tlbStandard_Button8.Click, _tlbStandard_Button9.Click, _tlbStandard_Button10.Click, _tlbStandard_Button11.Click, _tlbStandard_Button12.Click, _tlbStandard_Button13.Click, _tlbStandard_Button14.Click, _tlbStandard_Button15.Click, _tlbStandard_Button16.Click, _tlbStandard_Button17.Click, _tlbStandard_Button18.Click, _tlbStandard_Button19.Click
		Dim b As ToolStripItem = eventSender
		Try
			textControls(ActiveTextControlId).TextControl1.Focus()
			mIgnoreChange = Not (textControls(ActiveTextControlId).TextControl1.Focused AndAlso textControls(ActiveTextControlId).TextControl1.Visible)
			Select Case b.Owner.Items.IndexOf(b)
				Case 0
					SpellCheck()

				Case 2
					CutAction()

				Case 3
					textControls(ActiveTextControlId).TextControl1.Copy()

				Case 4
					If textControls(ActiveTextControlId).TextControl1.CanPaste Then
						PasteAction()
					End If

				' When bUndoRTF is set, undo assigns the saved mUndoRTF back through this
				' control's default indexer for the active text type and link instead of calling
				' Undo. The other path undoes one step and disables _tlbStandard_Button7. Either
				' path needs the pane's CanUndo.
				Case 6
					If textControls(ActiveTextControlId).TextControl1.CanUndo Then
						If bUndoRTF Then
							Me(ActiveTextControlId.textType, ActiveTextControlId.link) = mUndoRTF
						Else
							Undo()
							_tlbStandard_Button7.Enabled = False
						End If
					End If


				Case 7
					If textControls(ActiveTextControlId).TextControl1.CanRedo Then
						Redo()
					End If

				' Inside a table this opens the table format dialog; outside one it inserts a new
				' table when the control allows adding one.
				Case 9
					If textControls(ActiveTextControlId).TextControl1.Tables.GetItem() IsNot Nothing Then
						textControls(ActiveTextControlId).TextControl1.TableFormatDialog()
					Else
						If textControls(ActiveTextControlId).TextControl1.Tables.CanAdd Then
							InsertTable(Nothing, Nothing)
						End If
					End If

				' The guard only checks that the document has any table; the column is added after
				' (index 10) or before (index 11) the one at the caret.
				Case 10
					If textControls(ActiveTextControlId).TextControl1.Tables.Count > 0 Then
						If textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Columns.CanAdd Then
							textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Columns.Add(TableAddPosition.After)
						End If
					End If

				Case 11
					If textControls(ActiveTextControlId).TextControl1.Tables.Count > 0 Then
						If textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Columns.CanAdd Then
							textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Columns.Add(TableAddPosition.Before)
						End If
					End If

				' Rows are added one at a time, after (index 12) or before (index 13) the caret's
				' row.
				Case 12
					If textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Rows.CanAdd Then
						textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Rows.Add(TableAddPosition.After, 1)
					End If

				Case 13
					If textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Rows.CanAdd Then
						textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Rows.Add(TableAddPosition.Before, 1)
					End If

				' Removes the table at the caret, then looks three characters back for a text
				' field and removes that too. Example: if removal leaves the caret at position
				' 120, position 117 is checked; with no field there, the caret goes back to 120.
				Case 14
					Dim t As Table = textControls(ActiveTextControlId).TextControl1.Tables.GetItem
					If Not t Is Nothing Then
						textControls(ActiveTextControlId).TextControl1.Tables.Remove()
						Dim ip = textControls(ActiveTextControlId).TextControl1.InputPosition
						textControls(ActiveTextControlId).TextControl1.InputPosition = New InputPosition(textControls(ActiveTextControlId).TextControl1.InputPosition.TextPosition - 3)
						Dim tf As TextField = textControls(ActiveTextControlId).TextControl1.TextFields.GetItem()
						If Not tf Is Nothing Then
							textControls(ActiveTextControlId).TextControl1.TextFields.Remove(tf)
						Else
							textControls(ActiveTextControlId).TextControl1.InputPosition = ip
						End If
					End If

				Case 15
					If textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Columns.CanRemove Then
						textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Columns.Remove()
					End If

				Case 16
					If textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Rows.CanRemove Then
						textControls(ActiveTextControlId).TextControl1.Tables.GetItem().Rows.Remove()
					End If

				Case 18
					textControls(ActiveTextControlId).TextControl1.ControlChars = Not textControls(ActiveTextControlId).TextControl1.ControlChars

			End Select
			p_UpdateToolbar()
		Finally
			mIgnoreChange = False
		End Try
	End Sub


	''' <summary>
	''' Maps each button's Name to a Danish command text passed to TrackChangesAction; a renamed
	''' button matches no Case and does nothing.
	''' </summary>
	Private Sub TrackChangesActionClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
		BtnNextChange.Click, BtnPrevChange.Click, BtnAcceptChange.Click, BtnRejectChange.Click
		Select Case CType(sender, ToolStripButton).Name()
			Case "BtnNextChange"
				Me.TrackChangesAction("Næste ændring")
			Case "BtnPrevChange"
				Me.TrackChangesAction("Forrige ændring")
			Case "BtnRejectChange"
				Me.TrackChangesAction("Afvis ændring")
			Case "BtnAcceptChange"
				Me.TrackChangesAction("Godkend ændring")
		End Select
	End Sub

	''' <summary>
	''' Finds the text type by comparing control names, not references, so pane names must be
	''' unique; the first match in enumeration order wins. If no pane has the name, the function
	''' ends without Return and yields Nothing.
	''' </summary>
	Private Function TextControlToType(ByVal tc As TXTextControl.TextControl) As String
		For Each kvp As KeyValuePair(Of TextControlId, ctlTextEditor) In textControls
			If kvp.Value.TextControl1.Name = tc.Name Then
				WriteLog("for " & kvp.Value.TextControl1.Name & kvp.Key.textType)
				Return kvp.Key.textType
			End If
		Next
	End Function


	''' <summary>
	''' Acts only when a pane becomes visible. While no FocusGained is in progress, mUpdateNeeded is
	''' True only during the Focus call, so a FocusGained raised by that call reloads the pane and
	''' its siblings. Toolbars are enabled unless the pane is in ReadAndSelect mode, which is read
	''' late-bound from sender.
	''' </summary>
	Private Sub BaseTextControl_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)


		Dim TC = CType(sender, TextControl)
		WriteLog("Visible changed for " & TC.Name & " status " & TC.Visible, Enums.enmLogGroup.DataAccess)

		If TC.Visible Then
			If mFocusChangeAllowed Then
				mUpdateNeeded = True
				TC.Focus()
				mUpdateNeeded = False
			End If
			Dim bEnable As Boolean = Not (sender.EditMode = EditMode.ReadAndSelect)
			EnableToolbars(bEnable)
		End If

	End Sub

	Private Sub TXTextControl_FocusLost(ByVal sender As Object, ByVal e As System.EventArgs)
		WriteLog(" Focus Lost:  " & CType(sender, TextControl).Name)
	End Sub

	''' <summary>
	''' mFocusChangeAllowed is cleared for the whole handler, so VisibleChanged and ForceUpdate on
	''' any editor instance won't start another focus cascade meanwhile. The active id is set from
	''' the sender's name before anything else uses it.
	''' </summary>
	Private Sub TXTextControl_FocusGained(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim TextType As String
		WriteLog(" First entry TXTextControl_FocusGained " & mFocusChangeAllowed.ToString)
		mFocusChangeAllowed = False


		ActiveTextControlId = TextControlIdFromString(CType(sender, TextControl).Name)

		' A reload happens when an update was asked for outside a forced cascade, or when the
		' pane's name is in mTextControlNeedsUpdate. The entry is removed so that each mark causes
		' one reload.
		If (mUpdateNeeded And Not mForceUpdate) Or mTextControlNeedsUpdate.ContainsKey(CType(sender, TextControl).Name) Then
			TextType = ""
			mTextControlNeedsUpdate.Remove(CType(sender, TextControl).Name)

			' The type text passed to TextSetter stays empty for links whose child entity type key
			' is ET_WORKDESCR. For other links it is the value of the child property named by the
			' ctlEditChapter description for this text type, reached three parents up.
			If ActiveTextControlId.link.ChildEntity.EntityType.Key <> "ET_WORKDESCR" Then
				TextType = ActiveTextControlId.link.ChildEntity.Properties.Item(CType(Me.Parent.Parent.Parent, ctlEditChapter).mTextTypeDescriptions(ActiveTextControlId.textType)).ValueText
			End If
			TextSetter(CType(sender, TextControl), CStr(TextType), "True")
		End If
		' Deny later focus changes until textControl has got input focus
		mFocusChangeAllowed = True

		' Toolbar enabling and refresh are skipped for panes focused during a forced cascade.
		' ReferenceEquals compares identity, not the = operator of TextControlId, so
		' p_UpdateToolbar runs whenever the two lookups return different instances.
		If Not mForceUpdate Then
			EnableToolbars(Not (sender.EditMode = EditMode.ReadAndSelect))
			' This is rather ugly
			Dim tei = TextControlIdFromString(CType(sender, TextControl).Name)
			If Not ReferenceEquals(tei, ActiveTextControlId) Then
				p_UpdateToolbar()
			End If
		End If
		' Every other pane sharing the active link's GUID is marked in mTextControlNeedsUpdate,
		' without duplicate keys. The visible ones are focused with mForceUpdate set, so their own
		' FocusGained reloads them through the mark but neither starts a cascade nor touches the
		' toolbars. Hidden panes keep the mark until they next gain focus. Example: if panes A, B
		' and C share a link and B is hidden, an update focus on A reloads A and C now and B
		' later.
		If mUpdateNeeded And Not mForceUpdate Then
			' This may change sender's size  making it scroll
			Dim ctlToFocus As List(Of TextControl) = New List(Of TextControl)
			For Each kvp As KeyValuePair(Of TextControlId, ctlTextEditor) In textControls
				If kvp.Value.TextControl1.Name <> CType(sender, TextControl).Name _
				    AndAlso kvp.Key.link.LinkGUID = ActiveTextControlId.link.LinkGUID Then
					If Not mTextControlNeedsUpdate.ContainsKey(kvp.Value.TextControl1.Name) Then
						mTextControlNeedsUpdate.Add(kvp.Value.TextControl1.Name, kvp.Key)
					End If
					If kvp.Value.TextControl1.Visible Then _
					ctlToFocus.Add(kvp.Value.TextControl1)
				End If
			Next
			mForceUpdate = True
			ctlToFocus.ForEach(AddressOf SetFocus)
			mForceUpdate = False
		End If
	End Sub

	''' <summary>
	''' Shared so that List.ForEach can take it as the delegate applied to each pane.
	''' </summary>
	Private Shared Sub SetFocus(ByVal t As TextControl)
		t.Focus()
	End Sub

	''' <summary>
	''' Replaces the active id with one that keeps the text type and uses the given link. It writes
	''' the field directly and neither focuses nor reloads a pane.
	''' </summary>
	Public Sub SetActive(ByVal link As Velvotro.Link)
		mActiveTextControlId = New TextControlId(ActiveTextControlId.textType, link)
	End Sub

	Public Sub ForceUpdate()
		' Skipped during a forced cascade or while a FocusGained is running. Otherwise
		' mUpdateNeeded is held True only across these calls, so the reload and cascade of
		' TXTextControl_FocusGained run once for the active pane.
		If mForceUpdate Or Not mFocusChangeAllowed Then Exit Sub

		mUpdateNeeded = True
		' A pane that has the focus already gets no GotFocus from Focus, so it is reloaded here.
		If textControls(ActiveTextControlId).TextControl1.Focused Then TXTextControl_FocusGained(textControls(ActiveTextControlId).TextControl1, EventArgs.Empty)
		textControls(ActiveTextControlId).TextControl1.Focus()
		mUpdateNeeded = False
	End Sub

	''' <summary>
	''' The tooltip created here is reused by ButtonBar1_MouseMove for each tab-stop zone.
	''' </summary>
	Private Sub SetupToolTips()
		mTabulationTooltip = New ToolTip
	End Sub

	''' <summary>
	''' Resetting to -1 lets the tooltip show again when the pointer re-enters, even over the same
	''' zone.
	''' </summary>
	Private Sub ButtonBar1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

		mLastActive = -1
	End Sub

	''' <summary>
	''' The bar is split into four zones 25 pixels wide from the left edge: left, right, center and
	''' decimal tabulation. mLastActive holds the zone last shown, so moving within a zone doesn't
	''' re-show the tooltip. Example: x = 60 is below 3 × 25 = 75 but not below 50, so zone 2 shows
	''' the center text; an x of 100 or more shows nothing and keeps mLastActive.
	''' </summary>
	Private Sub ButtonBar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Dim w As Object = 25
		If ButtonBar1.PointToClient(Cursor.Position).X < 1 * w Then
			If mLastActive <> 0 Then
				mLastActive = 0
				mTabulationTooltip.InitialDelay = 1000
				mTabulationTooltip.ShowAlways = True
				mTabulationTooltip.Show(My.Resources.RES_LEFT_TABULATION, ButtonBar1, 1000)
			End If
		ElseIf ButtonBar1.PointToClient(Cursor.Position).X < 2 * w Then
			If mLastActive <> 1 Then
				mLastActive = 1
				mTabulationTooltip.InitialDelay = 1000
				mTabulationTooltip.ShowAlways = True
				mTabulationTooltip.Show(My.Resources.RES_RIGHT_TABULATION, ButtonBar1, 1000)
			End If
		ElseIf ButtonBar1.PointToClient(Cursor.Position).X < 3 * w Then
			If mLastActive <> 2 Then
				mLastActive = 2
				mTabulationTooltip.InitialDelay = 1000
				mTabulationTooltip.ShowAlways = True
				mTabulationTooltip.Show(My.Resources.RES_CENTER_TABULATION, ButtonBar1, 1000)
			End If
		ElseIf ButtonBar1.PointToClient(Cursor.Position).X < 4 * w Then
			If mLastActive <> 3 Then
				mLastActive = 3
				mTabulationTooltip.InitialDelay = 1000
				mTabulationTooltip.ShowAlways = True
				mTabulationTooltip.Show(My.Resources.RES_DECIMAL_TABULATION, ButtonBar1, 1000)
			End If
		End If

	End Sub

	''' <summary>
	''' refEntity is a public field that a handler can overwrite. ByRef on the constructor parameter
	''' only lets the constructor change the caller's variable; the field keeps its own copy of the
	''' reference.
	''' </summary>
	<System.Runtime.InteropServices.ProgId("RequestEntityEventArgs_NET.RequestEntityEventArgs")> _
	Public NotInheritable Class RequestEntityEventArgs
		Inherits System.EventArgs
		Public refEntity As Velvotro.Link
		Public Sub New(ByRef refEntity As Velvotro.Link)
			Me.refEntity = refEntity
		End Sub
	End Class

	<System.Runtime.InteropServices.ProgId("DisplayChangedEventArgs_NET.DisplayChangedEventArgs")> _
	Public NotInheritable Class DisplayChangedEventArgs
		Inherits System.EventArgs
		Public TextType As String
		Public Sub New(ByVal TextType As String)
			Me.TextType = TextType
		End Sub
	End Class

	<System.Runtime.InteropServices.ProgId("ActiveLinkChangedEventArgs_NET.ActiveLinkChangedEventArgs")> _
	Public NotInheritable Class ActiveLinkChangedEventArgs
		Inherits System.EventArgs
		Public link As Velvotro.Link
		Public Sub New(ByVal link As Velvotro.Link)
			Me.link = link
		End Sub
	End Class

	<System.Runtime.InteropServices.ProgId("DeletePanelEventArgs_NET.DeletePanelEventArgsEventArgs")> _
	Public NotInheritable Class DeletePanelEventArgs
		Inherits System.EventArgs
		Public link As Velvotro.Link
		Public Sub New(ByVal link As Velvotro.Link)
			Me.link = link
		End Sub
	End Class

	''' <summary>
	''' Identifies a pane by text type plus link. The = and &lt;&gt; operators compare link GUID and
	''' text type by value and throw if either operand or its link is Nothing. Equals and
	''' GetHashCode are inherited from Object and still compare identity.
	''' </summary>
	Public Class TextControlId
		Implements IComparable

		Public textType As String
		Public link As Velvotro.Link

		Public Sub New(ByVal textType As String, ByVal link As Velvotro.Link)
			Me.textType = textType
			Me.link = link
		End Sub

		Public Shared Operator <>(ByVal lhs As TextControlId, ByVal rhs As TextControlId) As Boolean
			Return Not (lhs.link.LinkGUID = rhs.link.LinkGUID And lhs.textType = rhs.textType)
		End Operator

		Public Shared Operator =(ByVal lhs As TextControlId, ByVal rhs As TextControlId) As Boolean
			Return lhs.link.LinkGUID = rhs.link.LinkGUID And lhs.textType = rhs.textType
		End Operator

		''' <summary>
		''' Example: text type "Note" with GUID "G1" gives "Note;G1".
		''' </summary>
		Public Function AsString() As String
			Return textType & ";" & link.LinkGUID
		End Function

		Public Function AsHeaderText() As String
			Return textType & " (" & link.ChildEntity.EntityName & ")"
		End Function

		''' <summary>
		''' Orders by link GUID first, then by text type, using culture-sensitive String.Compare. An
		''' argument that isn't a TextControlId throws InvalidCastException. Example: equal GUIDs
		''' with types "A" and "B" give a negative result.
		''' </summary>
		Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
			Dim result As Integer = String.Compare(link.LinkGUID, CType(obj, TextControlId).link.LinkGUID)
			If result = 0 Then
				result = String.Compare(textType, CType(obj, TextControlId).textType)
			End If
			Return result
		End Function
	End Class

	''' <summary>
	''' Handler signature for events that carry an ActiveLinkChangedEventArgs.
	''' </summary>
	Public Delegate Sub ActiveLinkChangedEventHandler(ByVal Sender As Object, ByVal e As ActiveLinkChangedEventArgs)
End Class
