' Hosts the dialog that exports an entity to a document file or shows it as a preview, using an
' EntityDocument for the export and the form's controls for its options. The form needs SetEntity
' before it is shown, since the Load handler reads the document's entity type to build the
' text-type choices. SetEntity and ShowPreview feed the entity, driver list and defaults.
' btnOK_Click and DoShowPreview run the export, bracketed by p_GUIPrinting(True) and
' p_GUIPrinting(False). While the export runs, the document raises Progress, SendMessage and
' Newchapter, which update the progress bars, message list and chapter tree.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Collections
Imports NodeLib
Imports Velvotro
Imports Utility
Partial Friend Class frmPrint
    Inherits System.Windows.Forms.Form

    Private previewDriver As String
    ''' <summary>
    ''' Declared WithEvents so its Progress, SendMessage and Newchapter events reach the handlers
    ''' below; FormClosed sets it to Nothing, so the next SetEntity creates a new one.
    ''' </summary>
    Private WithEvents mEntityDoc As EntityDocument
    ''' <summary>
    ''' Guard flag: the driver-selection and check-state handlers exit while it is True, so filling
    ''' or resetting controls in code does not write back into the document.
    ''' </summary>
    Private mInit As Boolean
    ''' <summary>
    ''' False until the chapter tree on tab 2 has been bound to the current entity; SetEntity clears
    ''' it so the tree is rebound for a new entity.
    ''' </summary>
    Private mViewInit As Boolean
    Private mUseColoumsEnabled As Boolean

    Private Shared mInstance As frmPrint
    ''' <summary>
    ''' Text-type names for the current entity type, filled in Load and shared by both column combo
    ''' boxes and the XML check boxes.
    ''' </summary>
    Private faner As New ArrayList

    ''' <summary>
    ''' Copies a node subtree under a new parent, depth first. Items are read with indexes 1 to
    ''' Count. Each added child becomes the parent for that node's own SubNodes(""). A Nothing
    ''' collection ends that branch.
    ''' </summary>
    Private Sub AddChildren(ByRef children As INodes, ByRef document As IEntity)
        If Not children Is Nothing Then
            Dim n As Integer = 1
            Dim child As IEntity
            For n = 1 To children.Count
                child = document.AddChild(children.Item(n))
                AddChildren(children.Item(n).SubNodes(""), child)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks i parent links up from l. For example, with l whose parent is P, nup(l, 1) gives P and
    ''' nup(l, 0) gives l; running past the top gives Nothing.
    ''' </summary>
    Private Function nup(ByRef l As Link, ByRef i As Short) As Link
        If i <= 0 Then
            Return l
        Else
            If l Is Nothing Then
                Return Nothing
            Else
                Return nup(l.ParentLink, i - 1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Counts l and all of its ancestors, so a link with one parent and no grandparent has depth 2.
    ''' </summary>
    Private Function depth(ByRef l As Link) As Short
        If l Is Nothing Then
            Return 0
        Else
            Return depth(l.ParentLink) + 1
        End If
    End Function
    ''' <summary>
    ''' A root, a Work or Nothing is previewed directly. Any other item is wrapped in a temporary
    ''' ET_DOCUMENT root that rebuilds its ancestor chain as chapters, so it prints at its original
    ''' nesting level. The temporary root is deleted after the preview.
    ''' </summary>
    Public Sub ShowPreview(ByRef refItem As NodeLib.INode)
        Dim d As IEntity
        If refItem Is Nothing Or CType(refItem, IEntity).IsRoot Or TypeOf CType(refItem, IEntity) Is Work Then
            SetEntity(CType(refItem, IEntity), False)
        Else
            Dim c As Chapter
            Dim f As Link
            Dim s As String
            Dim e As IEntity
            Dim upLevel As Short
            Dim l As Link = refItem
            Dim n As Short = depth(l)
            Dim db As Velvotro.Database = CType(refItem, IEntity).DataBase
            Dim p As Project = CType(refItem, IEntity).Project
            ' Temporary root owned by this method and removed by the Delete at the end.
            d = p.CreateRootEntity("ET_DOCUMENT")
            e = d
            e = e.CreateChild("RL_DOCCHAPTER", Nothing)
            ' Adds one unnamed RL_DOCCHAPTER per ancestor level below the first chapter. For n = 3
            ' the loop runs for upLevel 2 and 1, giving three nested chapters in all.
            For upLevel = n - 1 To 1 Step -1
                If Not (nup(l, upLevel) Is Nothing) Then
                    s = nup(l, upLevel).RoleType
                    e = e.CreateChild("RL_DOCCHAPTER", Nothing)
                    f = e
                    c = f.ChildEntity
                    c.ChapterName = ""
                End If
            Next upLevel
            ' The item is placed under the deepest placeholder chapter, and its whole subtree is
            ' copied under it.
            e = e.AddChild(refItem)
            If Not (refItem.SubNodes("") Is Nothing OrElse refItem.SubNodes("").Count <= 0) Then
                AddChildren(refItem.SubNodes(""), e)
            End If
            ' Uses the wrapper only when its all-level count exceeds n - 1; otherwise it falls
            ' back to previewing the item itself. Both paths pass completeExport True, so no
            ' revision id is set.
            If d.Children("ALL").CountAllLevels > (n - 1) Then
                SetEntity(d, True)
            Else
                SetEntity(refItem, True)
            End If
        End If
        Me.mEntityDoc.Driver = CStr(Desktop.DefaultInstance.Settings.PreviewDriver)
        Me.DoShowPreview()
        If Not d Is Nothing Then
            d.Delete()
        End If

    End Sub

    ''' <summary>
    ''' Exports to a temporary file with the preview driver and template, and includes only the
    ''' project-specific description text. The document's other options are left as SetEntity and
    ''' the check boxes set them.
    ''' </summary>
    Public Sub DoShowPreview()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        p_GUIPrinting(True)
        ctlMessage.Clear()
        Me.mEntityDoc.Driver = CStr(Desktop.DefaultInstance.Settings.PreviewDriver)

        ' Ensures one trailing backslash, so "C:\T" and "C:\T\" both give "C:\T\" before the
        ' template name is appended.
        Dim templatepath As String = Desktop.DefaultInstance.Settings.TemplatePath + IIf(Desktop.DefaultInstance.Settings.TemplatePath.EndsWith("\"), "", "\")
        Dim templateName As String
        ' An empty preview template setting passes an empty template name instead of a bare folder
        ' path.
        If Desktop.DefaultInstance.Settings.PreviewTemplate = "" Then
            templateName = ""
        Else
            templateName = templatepath & Desktop.DefaultInstance.Settings.PreviewTemplate
        End If

        Me.mEntityDoc.IncludeTexts.Clear()
        Me.mEntityDoc.IncludeTexts.Add("Projektspecifik beskrivelse")
        ' The preview is written to a temp file name with the driver's extension appended, and
        ' opened in the program the system gives that kind of file.
        Dim previewFile As String = My.Computer.FileSystem.GetTempFileName & Me.mEntityDoc.GetFileExtension
        If Me.mEntityDoc.Start(previewFile, templateName, 1, 0) Then Utility.Shell.Open(previewFile)

        p_GUIPrinting(False)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        ' Raises the document's Cancelled flag before closing, so an export in progress can see
        ' the request.
        Me.mEntityDoc.Cancelled = True
        Me.Close()

    End Sub
    ''' <summary>
    ''' True locks the option controls and switches to the document tree (tab 2) for a Document
    ''' entity, or else to messages (tab 1). False re-enables controls according to the entity type
    ''' and driver. In both modes it leaves mInit False when it returns.
    ''' </summary>
    Private Sub p_GUIPrinting(ByVal bPrinting As Boolean)

        If bPrinting Then
            btnCancel.Enabled = True
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.AppStarting
            btnOK.Enabled = False
            btnCancel.Text = My.Resources.RES_CANCEL
            ctlDrivers.Enabled = False
            ctlStyles.Enabled = False
            chkMarkedOnly.Enabled = False
            chkUseHighlightComments.Enabled = False
            SplitDescrSettings.Enabled = False
            If TypeOf Me.mEntityDoc.Entity Is Document Then
                tabMain.SelectedIndex = 2
            Else
                tabMain.SelectedIndex = 1
            End If
            tabMain.Refresh()
        Else
            ' Held True while controls are re-enabled, so the check-state handlers ignore any
            ' change this causes.
            mInit = True
            btnCancel.Text = My.Resources.ResourceManager.GetString("str104")
            SplitDescrSettings.Enabled = True

            ' TORTALIN exports have no description column choice, so that half of the splitter is
            ' hidden.
            If Me.mEntityDoc.IsTortalin = True Then
                SplitDescrSettings.Panel1Collapsed = True
            Else
                SplitDescrSettings.Panel1Collapsed = False
            End If

            SplitDescrSettings.Visible = True
            chkMarkedOnly.Enabled = Me.mEntityDoc.IsDocument Or Me.mEntityDoc.IsProject Or Me.mEntityDoc.IsWork
            ' Highlight comments are offered only for non-LDXML drivers and only for document,
            ' work, building part or TORTALIN entities.
            chkUseHighlightComments.Enabled = (Me.mEntityDoc.Driver <> "LDXML") And (Me.mEntityDoc.IsDocument Or Me.mEntityDoc.IsWork Or Me.mEntityDoc.IsBuildingPart Or Me.mEntityDoc.IsTortalin)
            btnOK.Enabled = True
            ctlDrivers.Enabled = True
            If Me.mEntityDoc.Driver <> "LDXML" Then
                ctlStyles.Enabled = True
            End If

            mInit = False
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End If
        ' Runs in both modes: the second work description option applies only to the two TORTALIN
        ' entity types.
        ckbMedtagArb2.Enabled = (TypeOf Me.mEntityDoc.Entity Is TortalinAnvisning) Or (TypeOf Me.mEntityDoc.Entity Is TortalinBasisBeskrivelse)

    End Sub


    ''' <summary>
    ''' Takes the document folder from the folder dialog unless the dialog reports cancel, in which
    ''' case the setting is kept.
    ''' </summary>
    Private Sub btnDocFolderSelect_Click()
        frmFolderSelect.SelectedFolder = Desktop.DefaultInstance.Settings.DocPath
        frmFolderSelect.ShowDialog()
        If Not frmFolderSelect.CancelError Then
            Desktop.DefaultInstance.Settings.DocPath = frmFolderSelect.SelectedFolder
        End If
    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' Every driver except LDXML needs a template; the user is told and nothing is exported.
        If Me.ctlStyles.SelectedItem Is Nothing And Not (Me.mEntityDoc.Driver = "LDXML") Then
            MessageBox.Show("Der skal vælges en skabelon til denne type eksport.", "Vælg skabelon", MessageBoxButtons.OK)
            Exit Sub
        End If

        Dim l As String
        Dim c As String
        ' TORTALIN documents keep whatever IncludeTexts already holds. Otherwise LDXML uses the
        ' names of the ticked check boxes, which Load named after the text types. Other drivers
        ' use the left column and, unless the "no right column" entry is chosen, the right one.
        If Not Me.mEntityDoc.IsTortalin Then
            Me.mEntityDoc.IncludeTexts.Clear()
            If Me.mEntityDoc.Driver = "LDXML" Then
                For Each chk As CheckBox In PanelXmlExp.Controls
                    If chk.Checked Then
                        Me.mEntityDoc.IncludeTexts.Add(chk.Name)
                    End If
                Next
            Else
                Me.mEntityDoc.IncludeTexts.Add(cmbFirstColumn.SelectedItem)
                If cmbSecondColumn.SelectedItem <> "Ingen højre kolonne" Then
                    Me.mEntityDoc.IncludeTexts.Add(cmbSecondColumn.SelectedItem)
                End If
            End If
        End If

        c = ""
        l = ""
        ' Suggested file name: an optional prefix from PROP_BTALPREFIX plus a space, then the
        ' entity type's node name, " - " and the lowercased entity name. The characters / \ : | *
        ' become spaces, so a name "A/B" gives "a b".
        If Me.mEntityDoc.Entity.Properties.Contains("PROP_BTALPREFIX") Then
            l = Me.mEntityDoc.Entity.Properties.Item("PROP_BTALPREFIX").ValueText & " "
        End If
        l = l & Me.mEntityDoc.Entity.EntityType.RegistryNode.NodeName & " - " & Me.mEntityDoc.Entity.EntityName.ToLower
        l = Replace(l, "/", " ")
        l = Replace(l, "\", " ")
        l = Replace(l, ":", " ")
        l = Replace(l, "|", " ")
        l = Replace(l, "*", " ")

        cdSave.OverwritePrompt = True
        cdSave.InitialDirectory = MACRO_FIXPATH(Desktop.DefaultInstance.Settings.DocPath)
        cdSave.FileName = l
        cdSave.Filter = Me.mEntityDoc.FileFilter
        cdSave.FilterIndex = 1
        cdSave.Title = "Gem dokument som"
        If cdSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            l = cdSave.FileName
        Else
            Exit Sub
        End If
        ' The extension is added only when the chosen path does not already contain it anywhere.
        If Not l.Contains(Me.mEntityDoc.GetFileExtension) Then
            l = l & Me.mEntityDoc.GetFileExtension()
        End If


        ' An existing file is opened for writing once to find out whether another program holds
        ' it. A lock aborts with a message that puts the path in place of %1; otherwise the file
        ' is deleted so the export starts from nothing.
        If System.IO.File.Exists(l) Then
            Try
                Dim s As IO.Stream = System.IO.File.OpenWrite(l)
                s.Close()
            Catch e As System.IO.IOException
                MessageBox.Show(My.Resources.RES_FILE_IS_LOCKED.Replace("%1", l))
                Exit Sub
            End Try
            System.IO.File.Delete(l)
        End If


        p_GUIPrinting(True)
        ctlMessage.Clear()
        ' The template key stays empty when no style is selected, which btnOK allows only for
        ' LDXML.
        If Not ctlStyles.SelectedItem Is Nothing Then
            c = ctlStyles.SelectedItem.Key
        End If
        ' Reset so a cancel from an earlier run does not stop this one.
        Me.mEntityDoc.Cancelled = False
        Me.mEntityDoc.Start(l, c, 1, 0)
        p_GUIPrinting(False)

    End Sub


    ''' <summary>
    ''' Changing the driver reloads the template list, because AvailableTemplates depends on Driver.
    ''' It switches between the XML check-box panel and the column panel and stores the choice for
    ''' the next SetEntity. The mInit check ignores selections made while SetEntity fills the list.
    ''' </summary>
    Private Sub ctlDrivers_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles ctlDrivers.ItemSelected

        Dim l As INode
        Dim s As String
        l = e.refItem

        If Me.mInit Then Exit Sub
        mInit = True

        s = Me.mEntityDoc.Driver
        Me.mEntityDoc.Driver = l.Key

        p_GUIPrinting(False)
        Me.ctlStyles.SetRootItem(Me.mEntityDoc.AvailableTemplates, Nothing, True)
        ctlStyles.Enabled = True
        btnOK.Enabled = True

        If Me.mEntityDoc.IsTortalin Then
            PanelXmlExp.Visible = False
            PanelUserExp.Visible = False
            SplitDescrSettings.Panel1Collapsed = True
        Else
            SplitDescrSettings.Panel1Collapsed = False
            PanelXmlExp.Visible = (Me.mEntityDoc.Driver = "LDXML")
            PanelUserExp.Visible = Not PanelXmlExp.Visible
        End If
        My.Settings.LastSelectedDriver = Me.mEntityDoc.Driver

        If Me.mEntityDoc.Driver = "LDXML" Then
            chkUseHighlightComments.Enabled = False
            chkChapterizedPageNumbering.Enabled = False
            ctlStyles.Enabled = False
        Else
            chkUseHighlightComments.Enabled = True
            chkChapterizedPageNumbering.Enabled = True
            ctlStyles.Enabled = True
        End If

        Me.mInit = False

    End Sub

    ''' <summary>
    ''' Builds the text-type list for the entity type and loads it into both column combos and into
    ''' one auto-sized check box per type. The right column starts with a "no right column" entry,
    ''' and building parts get no right column.
    ''' </summary>
    Private Sub frmPrint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SetLanguage()
        ctlProgress(1).Value = 0
        faner.Clear()

        Dim tekstType As String
        Dim aktivKolonne As String
        For Each tekstType In TextTypes.ReadDescriptions(Me.mEntityDoc.EntityType()).Keys
            faner.Add(tekstType)
        Next

        cmbFirstColumn.Items.Clear()
        cmbFirstColumn.Items.AddRange(faner.ToArray)
        cmbFirstColumn.SelectedItem = "Projektspecifik beskrivelse"
        If TypeOf Me.mEntityDoc.Entity Is Velvotro.BuildingPart Then
            cmbSecondColumn.Enabled = False
        End If
        cmbSecondColumn.Items.Clear()
        cmbSecondColumn.Items.Add("Ingen højre kolonne")
        cmbSecondColumn.Items.AddRange(faner.ToArray)
        cmbSecondColumn.SelectedItem = "Ingen højre kolonne"

        Dim xmlChBox As CheckBox
        PanelXmlExp.Controls.Clear()
        For Each aktivKolonne In faner
            xmlChBox = New CheckBox
            xmlChBox.Name = aktivKolonne
            xmlChBox.Text = aktivKolonne
            xmlChBox.AutoSize = True
            PanelXmlExp.Controls.Add(xmlChBox)
        Next
    End Sub
    ''' <summary>
    ''' Binds the form to an entity and resets the export options. The document is created once and
    ''' then reused, and the last driver used is chosen again when it is still available.
    ''' </summary>
    Public Sub SetEntity(ByVal refEntity As IEntity, Optional ByVal completeExport As Boolean = False)

        If Me.mEntityDoc Is Nothing Then
            Me.mEntityDoc = Desktop.DefaultInstance.CreateDocument(New Utility.Reflection, refEntity)
        End If
        ' Set first, as the document may be reused: IsTortalin below and p_GUIPrinting read the
        ' entity to decide which controls to show and enable.
        Me.mEntityDoc.Entity = refEntity

        ' A revision id is taken only when PROP_REVISIONNO exists and holds a non-DBNull value,
        ' and never for a complete export such as the wrappers built in ShowPreview.
        If refEntity.BaseEntity.Properties.Contains("PROP_REVISIONNO") AndAlso Not IsDBNull(refEntity.BaseEntity.Properties.Item("PROP_REVISIONNO").Value) AndAlso Not refEntity.BaseEntity.Properties.Item("PROP_REVISIONNO") Is Nothing AndAlso Not completeExport Then
            Me.mEntityDoc.RevisionId = CStr(refEntity.BaseEntity.Properties.Item("PROP_REVISIONNO").Value)
        Else
            Me.mEntityDoc.RevisionId = Nothing
        End If

        ' Raised so that filling the driver list and selecting the saved driver do not run
        ' ctlDrivers_ItemSelected.
        mInit = True
        Me.ctlDrivers.SetRootItem(Me.mEntityDoc.AvailableDrivers, Nothing, False)
        If Me.mEntityDoc.AvailableDrivers.Contains(My.Settings.LastSelectedDriver) Then
            Me.ctlDrivers.SelectedItem = Me.mEntityDoc.AvailableDrivers.Item(My.Settings.LastSelectedDriver)
        End If
        Me.mEntityDoc.Driver = Me.ctlDrivers.SelectedItem.Key
        Me.ctlStyles.SetRootItem(Me.mEntityDoc.AvailableTemplates, Nothing, True)
        Me.lblEntity.Text = refEntity.EntityName
        ' Defaults applied on every call, whatever the check boxes showed for the previous entity.
        Me.mEntityDoc.FinishedChaptersOnly = False
        Me.mEntityDoc.ChapterizedPageNumbering = False
        Me.mEntityDoc.SkipUnNumberedHeadings = True
        Me.mEntityDoc.ExcludeEmptySubChapters = True
        Me.mEntityDoc.ExcludeEmptyBuildingparts = True
        Me.mEntityDoc.UseHighlightComment = False
        If Me.mEntityDoc.IsTortalin Then
            SplitDescrSettings.Panel1Collapsed = True
            PanelXmlExp.Visible = False
            PanelUserExp.Visible = False
            If Me.mEntityDoc.Driver = "LDXML" Then
                chkUseHighlightComments.Enabled = False
                chkChapterizedPageNumbering.Enabled = False
                ctlStyles.Enabled = False
            End If
        Else
            SplitDescrSettings.Panel1Collapsed = False
            If Me.mEntityDoc.Driver = "LDXML" Then
                PanelXmlExp.Visible = True
                PanelUserExp.Visible = False
            Else
                PanelXmlExp.Visible = False
                PanelUserExp.Visible = True
                cmbFirstColumn.SelectedText = Me.mEntityDoc.FirstColumnText
                cmbSecondColumn.SelectedText = Me.mEntityDoc.SecondColumnText
            End If
        End If

        If Me.mEntityDoc.Driver = "LDXML" Then
            chkUseHighlightComments.Enabled = False
            chkChapterizedPageNumbering.Enabled = False
            ctlStyles.Enabled = False
        Else
            chkUseHighlightComments.Enabled = True
            chkChapterizedPageNumbering.Enabled = True
            ctlStyles.Enabled = True
        End If

        mInit = False

        p_GUIPrinting(False)
        ' The options tab is shown first, and the chapter tree is marked for rebinding on its next
        ' display.
        tabMain.SelectedIndex = 0
        mViewInit = False

    End Sub

    ''' <summary>
    ''' Sets the header, window title, tab captions and button texts from resources; tab 2 and the
    ''' two labels use fixed text.
    ''' </summary>
    Private Sub SetLanguage()

        lblHeader.Text = NOAMP(My.Resources.ResourceManager.GetString("str203"))
        Text = lblHeader.Text

        lblEntity.Text = ""
        tabMain.TabPages(0).Text = NOAMP(My.Resources.ResourceManager.GetString("str161"))
        tabMain.TabPages(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str371"))
        tabMain.TabPages(2).Text = NOAMP("Dokument")
        lblDocFormat.Text = "&Format"
        lblTemplate.Text = "&Skabelon"

        btnOK.Text = My.Resources.ResourceManager.GetString("str212")
        btnCancel.Text = My.Resources.ResourceManager.GetString("str104")
        btnHelp.Text = My.Resources.ResourceManager.GetString("str105")

        lblProgress(1).Text = ""

    End Sub

    Private Sub frmPrint_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean
        Dim UnloadMode As CloseReason
        Cancel = eventArgs.Cancel
        UnloadMode = eventArgs.CloseReason

        ' A close for any other reason than the user's (the application, Windows or the owner form
        ' closing) also cancels a running export, and the form closes.
        If UnloadMode <> System.Windows.Forms.CloseReason.UserClosing Then
            Me.mEntityDoc.Cancelled = True
        End If
        ' The Cancel value is written back unchanged, so this handler never keeps the form open.
        eventArgs.Cancel = Cancel

    End Sub


    Private Sub frmPrint_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.mEntityDoc = Nothing
    End Sub


    ''' <summary>
    ''' Follows the export's current chapter in the tree. Switching to tab 2 runs tabMain_Switch,
    ''' which binds the tree on its first display.
    ''' </summary>
    Private Sub mEntityDoc_Newchapter(ByVal refLink As Velvotro.Link) Handles mEntityDoc.Newchapter

        ctlDocument.SelectedItem = refLink
        tabMain.SelectedIndex = 2

    End Sub

    ''' <summary>
    ''' dwLevel picks the progress bar and label from the control arrays. The explicit Refresh calls
    ''' repaint them while the export keeps the form busy.
    ''' </summary>
    Private Sub mEntityDoc_Progress(ByVal dwLevel As Integer, ByVal strText As String, ByVal iPercent As Short) Handles mEntityDoc.Progress
        Me.ctlProgress(dwLevel).Value = iPercent
        Me.lblProgress(dwLevel).Text = strText
        Me.ctlProgress(dwLevel).Refresh()
        Me.lblProgress(dwLevel).Refresh()
    End Sub
    Private Sub mEntityDoc_SendMessage(ByVal refMsg As SystemMessage) Handles mEntityDoc.SendMessage

        ctlMessage.AddMessage(refMsg)
        tabMain.SelectedIndex = 1

    End Sub

    ''' <summary>
    ''' Binds the tree lazily, once per SetEntity, the first time the document tab is shown; it
    ''' lists RL_DOCCHAPTER children of the document's entity without the root.
    ''' </summary>
    Private Sub tabMain_Switch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabMain.SelectedIndexChanged

        If tabMain.SelectedIndex = 2 And Not mViewInit Then
            ctlDocument.RoleType = "RL_DOCCHAPTER"
            ctlDocument.ShowRoot = False
            ctlDocument.ShowRootLines = False
            ctlDocument.RootItem = Me.mEntityDoc.Entity
            mViewInit = True
        End If

    End Sub

    Private Sub chkMarkedOnly_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMarkedOnly.CheckStateChanged

        If mInit Then Exit Sub

        ' Indeterminate counts as checked; only Unchecked turns the option off.
        Me.mEntityDoc.FinishedChaptersOnly = chkMarkedOnly.CheckState <> System.Windows.Forms.CheckState.Unchecked

    End Sub
    Private Sub chkUseHighlightComments_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseHighlightComments.CheckStateChanged

        If mInit Then Exit Sub

        Me.mEntityDoc.UseHighlightComment = chkUseHighlightComments.CheckState <> System.Windows.Forms.CheckState.Unchecked


    End Sub

    Private Sub chkChapterizedPageNumbering_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChapterizedPageNumbering.CheckedChanged
        Me.mEntityDoc.ChapterizedPageNumbering = chkChapterizedPageNumbering.Checked
    End Sub

    Private Sub cbIncludeUnNumberedHeadings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIncludeUnNumberedHeadings.CheckedChanged
        ' The check box asks to include, while the document property skips, so the value is
        ' inverted; the two IncludeEmpty handlers below work the same way.
        Me.mEntityDoc.SkipUnNumberedHeadings = Not cbIncludeUnNumberedHeadings.Checked
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Me.mEntityDoc.TortalinParadigme = CheckBox1.Checked
    End Sub

    Private Sub IncludeEmptySubChapters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncludeEmptySubChapters.CheckedChanged
        Me.mEntityDoc.ExcludeEmptySubChapters = Not IncludeEmptySubChapters.Checked
    End Sub

    Private Sub IncludeEmptyBuildingparts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncludeEmptyBuildingparts.CheckedChanged
        Me.mEntityDoc.ExcludeEmptyBuildingparts = Not IncludeEmptyBuildingparts.Checked
    End Sub

    Private Sub ckbMedtagArb2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbMedtagArb2.CheckedChanged
        Me.mEntityDoc.IncludeSecondWork = ckbMedtagArb2.Checked
    End Sub
End Class
