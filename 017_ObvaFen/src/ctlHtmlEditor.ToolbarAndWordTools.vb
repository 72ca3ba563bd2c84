' Keeps the editor's toolbars and per-section text controls in step with the lock state and the
' active section, and drives a hidden Word instance through late-bound COM to insert symbols and
' run spell checks. Every toolbar and Word routine looks up the active section by
' ActiveTextControlId in textControls and, for the toolbar, in rulers, so that id must map to an
' entry in each before p_UpdateToolbar, InsertSymbol or SpellCheck runs. Text moves between this
' control and Word only through the system clipboard, so each Word routine replaces whatever the
' user had copied. SetLanguage and p_UpdateToolbar address buttons by fixed index, so adding or
' reordering toolbar items means changing both together.
Imports System.IO
Imports TXTextControl
Imports AxMSComctlLib
Imports DRAWINGPROCESSORLib
Imports VB = Microsoft.VisualBasic

Partial Friend Class ctlHtmlEditor
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Resets colour, underline and strikeout before clearing the text, so the caret is left black,
    ''' with no strikeout, and with the underline value 20992 that p_UpdateToolbar reads as not
    ''' underlined. Setting Length to 0 then collapses the now-empty selection to a caret.
    ''' </summary>
    Private Sub DeleteSelectionWithFormatting(ByVal sel As TXTextControl.Selection)
        sel.ForeColor = Color.Black
        sel.Underline = 20992
        sel.Strikeout = False
        sel.Text = ""
        sel.Length = 0
    End Sub

    ''' <summary>
    ''' Setup edit mode for "Basisbeskrivelse" when appropriate and not in TORTALIN mode
    ''' </summary>
    Private Sub UpdateEditModeSettings()
        ' Locked or non-admin makes every section read-only and gray. Otherwise only
        ' "Basisbeskrivelse" stays read-only, and in TORTALIN mode it is editable too.
        If mLocked = True Or mAdminMode = False Then
            ' Only ButtonBar1 is switched here; tlbStandard and tlbFormat keep their state, which
            ' EnableToolbars and UpdateToolBar control.
            ButtonBar1.Enabled = False
            Dim id As TextControlId
            For Each id In textControls.Keys
                ' ReadAndSelect lets the user select text but not change it, and the grey
                ' background marks each section that is read-only.
                textControls(id).TextControl1.EditMode = TXTextControl.EditMode.ReadAndSelect
                textControls(id).TextControl1.BackColor = Color.LightGray
            Next

        Else

            ButtonBar1.Enabled = True
            Dim id As TextControlId

            For Each id In textControls.Keys

                ' "And" does not short-circuit, so the TortalinMode setting is read on every pass.
                If id.textType.Equals("Basisbeskrivelse") And Velvotro.Desktop.DefaultInstance.Settings.TortalinMode = False Then
                    textControls(id).TextControl1.EditMode = TXTextControl.EditMode.ReadAndSelect
                    textControls(id).TextControl1.BackColor = Color.LightGray
                Else
                    textControls(id).TextControl1.EditMode = TXTextControl.EditMode.Edit
                    textControls(id).TextControl1.BackColor = Color.White
                End If

            Next id

        End If
    End Sub

    ' EnableToolbars
    '
    Private Sub EnableToolbars(ByVal b As Boolean)

        ' All three bars are switched as whole controls and each item's own Enabled flag is left
        ' alone, so items that UpdateToolBar or p_UpdateToolbar disabled stay disabled when b is
        ' True.
        tlbFormat.Enabled = b
        ButtonBar1.Enabled = b
        tlbStandard.Enabled = b

    End Sub

    '*******************************************************************************
    ' UpdateToolBar
    '*******************************************************************************
    Private Sub UpdateToolBar(ByVal bLocked As Boolean)
        ' Unlike EnableToolbars, this sets each item's Enabled flag as well as the bars'. After a
        ' locked call, every item stays disabled until this runs again with False, even if the
        ' bars themselves are re-enabled.
        Dim i As Integer
        tlbFormat.Enabled = Not bLocked
        tlbStandard.Enabled = Not bLocked
        tlbFormat.Enabled = Not bLocked
        ButtonBar1.Enabled = Not Locked
        For i = 0 To tlbStandard.Items.Count - 1
            tlbStandard.Items(i).Enabled = Not bLocked
        Next
        For i = 0 To tlbFormat.Items.Count - 1
            tlbFormat.Items(i).Enabled = Not bLocked
        Next
    End Sub

    ''' <summary>
    ''' Reports the lock flag alone; admin mode, which UpdateEditModeSettings also checks, plays no
    ''' part in the result.
    ''' </summary>
    Private Function ControlEnabled() As Boolean

        ControlEnabled = Not mLocked

    End Function

    ''' <summary>
    ''' Recomputes every button's enabled and checked state from the active section's text control,
    ''' so the buttons show the text as it was at the last call. Most buttons are enabled only while
    ''' that section's ruler is visible, and check marks mirror the current selection's formatting.
    ''' </summary>
    Private Sub p_UpdateToolbar()

        Dim bEnable As Boolean = True
        'Standard toolbar
        tlbStandard.Items(0).Enabled = rulers(Me.ActiveTextControlId).Visible
        ' The ruler test for item 2 is overwritten just below by the CanCopy test, so the last
        ' assignment decides: cut follows copy availability.
        tlbStandard.Items(2).Enabled = rulers(Me.ActiveTextControlId).Visible

        ' Cut (2) and copy (3) both depend on CanCopy, so both turn on and off together with the
        ' selection.
        If textControls(Me.ActiveTextControlId).TextControl1.CanCopy Then
            tlbStandard.Items(3).Enabled = True
            tlbStandard.Items(2).Enabled = True
        Else
            tlbStandard.Items(3).Enabled = False
            tlbStandard.Items(2).Enabled = False
        End If

        If textControls(Me.ActiveTextControlId).TextControl1.CanPaste Then
            tlbStandard.Items(4).Enabled = True
        Else
            tlbStandard.Items(4).Enabled = False
        End If

        tlbStandard.Items(18).Enabled = rulers(Me.ActiveTextControlId).Visible

        If textControls(Me.ActiveTextControlId).TextControl1.CanUndo Then
            tlbStandard.Items(6).Enabled = True
        Else
            tlbStandard.Items(6).Enabled = False
        End If
        If textControls(Me.ActiveTextControlId).TextControl1.CanRedo Then
            tlbStandard.Items(7).Enabled = True
        Else
            tlbStandard.Items(7).Enabled = False
        End If

        'Format toolbar
        tlbFormat.Items(0).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(1).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(2).Enabled = rulers(Me.ActiveTextControlId).Visible

        CType(tlbFormat.Items(0), System.Windows.Forms.ToolStripButton).Checked = textControls(Me.ActiveTextControlId).TextControl1.Selection.Bold
        CType(tlbFormat.Items(1), System.Windows.Forms.ToolStripButton).Checked = textControls(Me.ActiveTextControlId).TextControl1.Selection.Italic
        ' Underline counts as on for any value except 20992, the value
        ' DeleteSelectionWithFormatting writes. Only that exact value leaves the button unchecked.
        CType(tlbFormat.Items(2), System.Windows.Forms.ToolStripButton).Checked = Not textControls(Me.ActiveTextControlId).TextControl1.Selection.Underline = 20992
        tlbFormat.Items(3).Enabled = rulers(Me.ActiveTextControlId).Visible
        ' A baseline of 60 checks the raised-text button (item 3) and -60 the lowered-text button
        ' (item 4). Any other offset, such as 0 or 30, leaves both unchecked.
        If textControls(Me.ActiveTextControlId).TextControl1.Selection.Baseline = 60 Then
            CType(tlbFormat.Items(3), System.Windows.Forms.ToolStripButton).Checked = True
        Else
            CType(tlbFormat.Items(3), System.Windows.Forms.ToolStripButton).Checked = False
        End If

        tlbFormat.Items(4).Enabled = rulers(Me.ActiveTextControlId).Visible
        If textControls(Me.ActiveTextControlId).TextControl1.Selection.Baseline = -60 Then
            CType(tlbFormat.Items(4), System.Windows.Forms.ToolStripButton).Checked = True
        Else
            CType(tlbFormat.Items(4), System.Windows.Forms.ToolStripButton).Checked = False
        End If

        tlbFormat.Items(6).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(8).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(7).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(9).Enabled = rulers(Me.ActiveTextControlId).Visible

        tlbFormat.Items(13).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(12).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(16).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(17).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(18).Enabled = rulers(Me.ActiveTextControlId).Visible
        tlbFormat.Items(19).Enabled = rulers(Me.ActiveTextControlId).Visible

        ' All four alignment buttons are cleared first, so at most one ends up checked; an
        ' alignment outside the four cases leaves none checked.
        CType(tlbFormat.Items(6), System.Windows.Forms.ToolStripButton).Checked = False
        CType(tlbFormat.Items(8), System.Windows.Forms.ToolStripButton).Checked = False
        CType(tlbFormat.Items(7), System.Windows.Forms.ToolStripButton).Checked = False
        CType(tlbFormat.Items(9), System.Windows.Forms.ToolStripButton).Checked = False

        Select Case textControls(Me.ActiveTextControlId).TextControl1.Selection.ParagraphFormat.Alignment
            Case TXTextControl.HorizontalAlignment.Left
                CType(tlbFormat.Items(6), System.Windows.Forms.ToolStripButton).Checked = True
            Case TXTextControl.HorizontalAlignment.Right
                CType(tlbFormat.Items(8), System.Windows.Forms.ToolStripButton).Checked = True
            Case TXTextControl.HorizontalAlignment.Center
                CType(tlbFormat.Items(7), System.Windows.Forms.ToolStripButton).Checked = True
            Case TXTextControl.HorizontalAlignment.Justify
                CType(tlbFormat.Items(9), System.Windows.Forms.ToolStripButton).Checked = True
        End Select

        ' List type 2 checks the bullet button (13). Type 4 checks the numbers button (12) for
        ' NumberFormat 3 or the letters button (14) for NumberFormat 4, so type 4 with format 4
        ' checks only 14.
        If textControls(Me.ActiveTextControlId).TextControl1.Selection.ListFormat.Type = 2 Then
            CType(tlbFormat.Items(13), System.Windows.Forms.ToolStripButton).Checked = True
        Else
            CType(tlbFormat.Items(13), System.Windows.Forms.ToolStripButton).Checked = False
        End If

        If textControls(Me.ActiveTextControlId).TextControl1.Selection.ListFormat.Type = 4 And textControls(Me.ActiveTextControlId).TextControl1.Selection.ListFormat.NumberFormat = 3 Then
            CType(tlbFormat.Items(12), System.Windows.Forms.ToolStripButton).Checked = True
        Else
            CType(tlbFormat.Items(12), System.Windows.Forms.ToolStripButton).Checked = False
        End If

        If textControls(Me.ActiveTextControlId).TextControl1.Selection.ListFormat.Type = 4 And textControls(Me.ActiveTextControlId).TextControl1.Selection.ListFormat.NumberFormat = 4 Then
            CType(tlbFormat.Items(14), System.Windows.Forms.ToolStripButton).Checked = True
        Else
            CType(tlbFormat.Items(14), System.Windows.Forms.ToolStripButton).Checked = False
        End If


        ' With the caret outside a table, button 9 inserts one. Inside a table its tooltip becomes
        ' table properties, and it is disabled when Tables.CanAdd is False.
        If textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing Then
            tlbStandard.Items(9).Enabled = bEnable And rulers(Me.ActiveTextControlId).Visible
            tlbStandard.Items(9).ToolTipText = "Indsæt tabel"
        Else
            If textControls(Me.ActiveTextControlId).TextControl1.Tables.CanAdd Then
                tlbStandard.Items(9).Enabled = bEnable And rulers(Me.ActiveTextControlId).Visible
                tlbStandard.Items(9).ToolTipText = "Tabelegenskaber"
            Else
                tlbStandard.Items(9).Enabled = False
            End If
        End If
        ' Vis/Skjul tabelelementer efter behov
        tlbStandard.Items(10).Visible = Not (textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing)
        ' The column and row insert and delete buttons (10 to 16) are hidden rather than disabled
        ' outside a table, so the toolbar shrinks.
        tlbStandard.Items(11).Visible = Not (textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing)
        tlbStandard.Items(12).Visible = Not (textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing)
        tlbStandard.Items(13).Visible = Not (textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing)
        tlbStandard.Items(14).Visible = Not (textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing)
        tlbStandard.Items(15).Visible = Not (textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing)
        tlbStandard.Items(16).Visible = Not (textControls(Me.ActiveTextControlId).TextControl1.Tables.GetItem Is Nothing)

        Dim c As Color
        ' Color.Equals also compares how a colour was named, so a back colour with yellow's ARGB
        ' value that was not created as the named colour leaves button 17 unchecked.
        c = textControls(Me.ActiveTextControlId).TextControl1.TextBackColor
        If c.Equals(Color.Yellow) Then
            CType(tlbFormat.Items(17), System.Windows.Forms.ToolStripButton).Checked = True
        Else
            CType(tlbFormat.Items(17), System.Windows.Forms.ToolStripButton).Checked = False
        End If
        ' Refresh redraws both bars at once after the many individual state changes above.
        tlbStandard.Refresh()
        tlbFormat.Refresh()
    End Sub

    ''' <summary>
    ''' Sets Danish tooltips at the same fixed indexes p_UpdateToolbar reads; items 1 and 14 come
    ''' from resources instead. p_UpdateToolbar later rewrites item 9's tooltip as the caret enters
    ''' or leaves a table.
    ''' </summary>
    Private Sub SetLanguage()
        'Toolbar standard
        With Me.tlbStandard.Items
            .Item(0).ToolTipText = "Stavekontrol"
            .Item(2).ToolTipText = "Klip (Ctrl+X)"
            .Item(3).ToolTipText = "Kopier (Ctrl+C)"
            .Item(4).ToolTipText = "Sæt ind (Ctrl+V)"
            .Item(6).ToolTipText = "Fortryd indtastning (Ctrl+Z)"
            .Item(7).ToolTipText = "Annuler fortryd indtastning (Ctrl+Y)"
            .Item(9).ToolTipText = "Indsæt tabel"
            .Item(10).ToolTipText = "Indsæt kolonne til venstre"
            .Item(11).ToolTipText = "Indsæt kolonne til højre"
            .Item(12).ToolTipText = "Indsæt række ovenfor"
            .Item(13).ToolTipText = "Indsæt række nedenfor"
            .Item(14).ToolTipText = "Slet tabel"
            .Item(15).ToolTipText = "Slet kolonner"
            .Item(16).ToolTipText = "Slet rækker"
            .Item(18).ToolTipText = "Vis/Skjul"
        End With

        'Toolbar formatering
        With Me.tlbFormat.Items
            .Item(0).ToolTipText = "Fed (Ctrl+F)"
            .Item(1).ToolTipText = My.Resources.RES_ITALIC
            .Item(2).ToolTipText = "Understregning (Ctrl+U)"
            .Item(3).ToolTipText = "Hævet skrift"
            .Item(4).ToolTipText = "Sænket skrift"
            .Item(6).ToolTipText = "Juster til ventre"
            .Item(8).ToolTipText = "Juster til højre"
            .Item(7).ToolTipText = "Centreret"
            .Item(9).ToolTipText = "Lige margener"
            .Item(12).ToolTipText = "Opstilling med tal"
            .Item(13).ToolTipText = "Opstilling med punkttegn"
            .Item(17).ToolTipText = "Fremhæv"
            .Item(16).ToolTipText = "Indsæt symbol..."
            .Item(18).ToolTipText = "Indsæt billede..."
            .Item(19).ToolTipText = "Indsæt formateringsmarkering"
            .Item(14).ToolTipText = My.Resources.RES_LIST_WITH_LETTERS
        End With
    End Sub

    Private Sub InsertSymbol()
        Dim i As Short
        Dim WinWord As Object
        Dim WordDocument As Object
        Dim ChosenFont As String
        Dim FontSize As Integer
        Dim StartPos As Integer
        Dim IsEqual As Boolean
        Dim RangeStart As Integer
        Dim FontDialog As Object

        ' Each call starts a separate hidden Word instance, which is quit at the end. Where Word
        ' can't be had, the program's own symbol page (frmSpecial) leaves the chosen symbol on the
        ' clipboard instead, and it is pasted the same way.
        FontSize = textControls(Me.ActiveTextControlId).TextControl1.Selection.FontSize
        ' Errors are suppressed only around CreateObject, so a missing Word leaves WinWord as
        ' Nothing instead of raising.
        On Error Resume Next
        WinWord = CreateObject("Word.Application")
        On Error GoTo 0
        If WinWord Is Nothing Then
            frmSpecial.ShowDialog(Me)
            ' The jump skips every Word step. At CloseWord the Nothing check then exits before any
            ' Word cleanup is attempted.
            GoTo PasteSymbol
        End If

        WinWord.Visible = False

        ' The following example works only with Word 95 or later.
        If (VB.Left(WinWord.Version, 2) >= 9) Then
            ' Use the Documents property of the Word Application object to
            ' add a new document based on the Normal template. (Don't include
            ' the template argument to base document on current default template).
            WordDocument = WinWord.Documents.Add()
        Else
            ' Should assign object to new document or error occurs in VB 4.0.
            ' Add a new document based on the Normal template.
            On Error Resume Next
            ' Documents.Add is retried up to six times, with the message loop run between tries; i
            ' starts at 0 and the loop exits once it passes 5.
            Do While WordDocument Is Nothing

                WordDocument = WinWord.Documents.Add
                System.Windows.Forms.Application.DoEvents()

                i = i + 1
                If i > 5 Then Exit Do
            Loop
            On Error GoTo 0
        End If

        Dim tmpFontName As String

        ' Any language id other than 1030, for example 1033, falls through to the English label.
        If WinWord.language = 1030 Then 'Danish
            tmpFontName = "(normal tekst)"
        Else
            tmpFontName = "(normal text)"
        End If

        WinWord.WindowState = 2 'wdWindowStateMinimize

        IsEqual = False
        FontDialog = WinWord.Dialogs.Item(162) 'wdDialogInsertSymbol
        FontDialog.Font = tmpFontName

        FontDialog.Tab = 0

        FontSize = textControls(Me.ActiveTextControlId).TextControl1.Selection.FontSize

        With FontDialog
            .Font = tmpFontName   'Word 97 specific. Try 300 for Word 95
            .Update()
        End With

        WinWord.Visible = True
        WinWord.WindowState = 1

        WinWord.Visible = False

        ' Display shows the dialog modally and returns -1 when the user confirms. Only then does
        ' Execute insert the chosen symbol into the empty document.
        StartPos = FontDialog.display

        WinWord.Visible = False

        ' The font is read after the dialog has closed, so the log shows the font the user finally
        ' picked.
        modVelvotro.WriteLog("Chosen font for symbol is:" + FontDialog.Font, False)

        If (StartPos = -1) Then

            WinWord.Visible = False
            On Error Resume Next
            FontDialog.Execute()

            WinWord.Visible = False
            On Error GoTo 0

        End If
        ' A cancelled dialog leaves the document blank, so nothing is copied or pasted.
        If (StartPos <> -1) Then GoTo CloseWord

        ' Range(0, 1) is the first character, where Execute placed the symbol in the empty
        ' document. Copying it puts the symbol on the clipboard together with its Word formatting.
        WordDocument.range(0, 1).Copy()

PasteSymbol:
        ' The Word path and the symbol-page path meet here. If the clipboard holds nothing
        ' pasteable, nothing is inserted, but Word is still closed below.
        If textControls(Me.ActiveTextControlId).TextControl1.CanPaste Then

            ' The control is focused and pending messages are processed before Paste, so the paste
            ' goes to the active section.
            textControls(Me.ActiveTextControlId).TextControl1.Focus()
            System.Windows.Forms.Application.DoEvents()

            textControls(Me.ActiveTextControlId).TextControl1.Paste()

            ' After a one-character paste the caret sits just past the symbol, so Start - 1 with
            ' length 1 selects it. For example, a caret at 10 selects position 9, which then gets
            ' the font size read before Word was started instead of any size that came with the
            ' paste.
            textControls(Me.ActiveTextControlId).TextControl1.Select(textControls(Me.ActiveTextControlId).TextControl1.Selection.Start - 1, 1)
            textControls(Me.ActiveTextControlId).TextControl1.Selection.FontSize = FontSize

            ' Collapsing the selection keeps the next keystroke from overwriting the symbol.
            textControls(Me.ActiveTextControlId).TextControl1.Selection.Length = 0

        End If

CloseWord:
        If WinWord Is Nothing Then Exit Sub
        ' The document is discarded unsaved and the instance quit; without Quit the hidden Word
        ' process would keep running after each call.
        WordDocument.Close(SaveChanges:=False)
        WordDocument = Nothing
        WinWord.Quit()
        FontDialog = Nothing
        WinWord = Nothing
    End Sub

    Private Sub SpellCheck()

        ' An empty section returns before Word is started.
        If Len(textControls(Me.ActiveTextControlId).TextControl1.Text) = 0 Then Exit Sub

        Dim i As Short
        Dim WinWord As Object
        Dim WordDocument As Object
        Dim File As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Unlike in InsertSymbol, this CreateObject is not guarded, so a missing Word raises an
        ' error to the caller.
        WinWord = CreateObject("Word.Application")

        'funktionen WinWord.visible er en ekstra sikring i forhold til
        'at undgå at Word vises i et vindue
        WinWord.Visible = False

        ' Use the Documents property of the Word Application object to
        ' add a new document based on the Normal template. (Don't include
        ' the template argument to base document on current default template).

        ' Should assign object to new document or error occurs in VB 4.0.
        ' Add a new document based on the Normal template.

        If (VB.Left(WinWord.Version, 2) >= 9) Then
            WordDocument = WinWord.Documents.Add()
        Else
            On Error Resume Next
            Do While WordDocument Is Nothing
                WordDocument = WinWord.Documents.Add
                System.Windows.Forms.Application.DoEvents()
                i = i + 1
                If i > 5 Then Exit Do
            Loop
            On Error GoTo 0
        End If

        ' When no document could be added, the user is told and the Word instance is quit before
        ' returning.
        If WordDocument Is Nothing Then

            MsgBox("Kunne ikke starte stavekontrollen." + vbCrLf + vbCrLf + "Stavekontrol ikke gennemført.", _
                    MsgBoxStyle.Information, "Fejl stavekontrol")

            WordDocument = Nothing
            WinWord.Quit()
            WinWord = Nothing

            Kill(File)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Me.Focus()
            Exit Sub

        End If

        ' Start 0 with Length -1 selects the whole text, so the entire section is sent to Word
        ' through the freshly cleared clipboard.
        My.Computer.Clipboard.Clear()

        With textControls(Me.ActiveTextControlId).TextControl1
            .Selection.Start = 0
            .Selection.Length = -1
            .Copy()
        End With

        With WordDocument
            ' CheckSpelling runs Word's spelling check over the pasted content, and the corrected
            ' range is copied back with its formatting.
            .range().Paste()
            .CheckSpelling()
        End With

        WinWord.Visible = False


        With WordDocument
            .range().Copy()
        End With

        WinWord.Visible = False

        ' The section is emptied and refilled from the corrected copy. The result is then saved as
        ' RTF, passed through StripTrailingBlanks and reloaded, so the control shows the processed
        ' file.
        If textControls(Me.ActiveTextControlId).TextControl1.CanPaste Then

            textControls(Me.ActiveTextControlId).TextControl1.Text = ""
            textControls(Me.ActiveTextControlId).TextControl1.Focus()
            PasteAction()
            textControls(Me.ActiveTextControlId).TextControl1.Save(File, StringStreamType.RichTextFormat)
            Me.StripTrailingBlanks(File)
            textControls(Me.ActiveTextControlId).TextControl1.Load(File, StringStreamType.RichTextFormat)

        End If

        If (VB.Left(WinWord.Version, 2) >= 9) Then
            WordDocument.ActiveWindow.SetFocus()
        End If

        ' As in InsertSymbol, the document is discarded unsaved and the hidden instance quit once
        ' the text is back in the control.
        WordDocument.Close(SaveChanges:=False)
        WordDocument = Nothing
        WinWord.Quit()
        WinWord = Nothing

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Focus goes back to this control, since the Word window had it last.
        Me.Focus()

        On Error GoTo 0

    End Sub

End Class
