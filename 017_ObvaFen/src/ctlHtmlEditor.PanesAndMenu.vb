Imports ObvaFen.DockableWindows
Imports ObvaFen.Utilities
Imports TXTextControl
Imports System.IO
Imports Velvotro
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class ctlHtmlEditor
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' This holds a Boolean, but it is typed Object and shared across instances.
    ''' </summary>
    Private Shared mActiveLinkEventAllowed As Object

    Public Sub UpdatePanel(link As Link, linkToReplace As Link)

        ' The flag stays set while the lookups are rekeyed. UpdateEditModeSettings runs even when
        ' the link has not changed.
        isInitializing = True

        'Der opdateres kun hvis det er et nyt link
        If (link.LinkGUID <> linkToReplace.LinkGUID) Then

            'her skal der checkes om der er compatible typer. Det check, der findes fra før, checker om samme kolonne anvendes.
            'Men nu kan man godt have forskellige typer i forskellige kolonner. Vi går derfor fra at checke, om de to kolonner er kompatible til
            'at checke om de to linker er kompatible

            'Hvis der kun er een panel, dvs de to link ændres hvor der kun er een kolonne SKAL det være kompatible linktyper
            If mHorizontalPanels.Count > 1 Then

                'Hvis flere paneler skal typen samlet set vurderes for om det er compatible
                Dim newLinkIsCorrectRootEntity As Boolean = (TypeOf link.RootEntity Is Velvotro.BuildingPart Or
                                            TypeOf link.RootEntity Is Velvotro.WorkDescr Or
                                            TypeOf link.RootEntity Is Velvotro.Room Or
                                            TypeOf link.RootEntity Is Velvotro.Detail)
                Dim replacedLinkIsCorrectRootEntity As Boolean = (TypeOf linkToReplace.RootEntity Is Velvotro.BuildingPart Or
                            TypeOf linkToReplace.RootEntity Is Velvotro.WorkDescr Or
                            TypeOf linkToReplace.RootEntity Is Velvotro.Room Or
                            TypeOf linkToReplace.RootEntity Is Velvotro.Detail)

                If newLinkIsCorrectRootEntity <> replacedLinkIsCorrectRootEntity Then
                    'du skal skifte imellem at være kompatibel og ikke kompatibel

                    Dim baseCtlTextEditorName As String = BaseTextControl.TextControl1.Name
                    ' When one link is inside the four-entity group and the other is outside it,
                    ' the panel that gets replaced is the base editor's link, not the one passed
                    ' in.
                    linkToReplace = TextControlIdFromString(baseCtlTextEditorName).link
                End If
            End If

            'gå i gennem tabellen med textcontrolid
            Dim ctlIDtoReplace As New ArrayList()
            ' The matching ids are collected first and changed in a second loop, because the
            ' textControls keys cannot be added to or removed while they are being enumerated.
            For Each ctlId As TextControlId In textControls.Keys

                'hvis den horisonatale panel har samme id som den der skal erstattes, gem da denne id'er
                If ctlId.link.LinkGUID = linkToReplace.LinkGUID Then
                    ctlIDtoReplace.Add(ctlId)
                End If

            Next

            'gennemløb listen af gemte ctlId'er
            For Each ctlId As TextControlId In ctlIDtoReplace
                'byg en ny ctlId, sæt tabellen ind med textcontrol
                Dim newCtlId As New TextControlId(ctlId.textType, link)
                ' The new key is added before the old one is removed because the editor, ruler and
                ' label are still read through the old key. SortedList.Add throws if an editor for
                ' this text type already exists under the new link.
                textControls.Add(newCtlId, textControls(ctlId))
                rulers.Add(newCtlId, textControls(ctlId).TextControl1.RulerBar)

                lblHeaders.Add(newCtlId, lblHeaders(ctlId))

                'fjern de gamle objekter fra tabellerne
                textControls.Remove(ctlId)
                rulers.Remove(ctlId)
                lblHeaders.Remove(ctlId)

                'opdater Name for textcontrol
                textControls.Item(newCtlId).TextControl1.Name = newCtlId.AsString()
                'opdater header
                lblHeaders.Item(newCtlId).Text = newCtlId.AsHeaderText()
            Next

            'de horisontale paneler opdateres
            AddHorizontalPanel(link, GetHorizontalPanel(linkToReplace))

            RemoveHorizontalPanel(linkToReplace)

            'now let's see if there is more than one panel before we proceed
            If mHorizontalPanels.Count > 1 Then
                'now we check that the link is correct
                Dim newLinkIsCorrectRootEntity As Boolean = (TypeOf link.RootEntity Is Velvotro.BuildingPart Or
                                                TypeOf link.RootEntity Is Velvotro.WorkDescr Or
                                                TypeOf link.RootEntity Is Velvotro.Room Or
                                                TypeOf link.RootEntity Is Velvotro.Detail)

                ' This starting value is always overwritten in the loop. It is only a default.
                Dim otherLinkCorrectRootEntity As Boolean = newLinkIsCorrectRootEntity
                'go through the links in mHorizontalPanels 
                Dim linksToRemove As New ArrayList

                ' Every panel whose link falls on the other side of the four-entity group from the
                ' new link is marked for removal. For example, a Room link next to a link of
                ' another entity type removes that other panel.
                For Each linkInPanels As Link In mHorizontalPanels.Keys
                    otherLinkCorrectRootEntity = (TypeOf linkInPanels.RootEntity Is Velvotro.BuildingPart Or
                                                TypeOf linkInPanels.RootEntity Is Velvotro.WorkDescr Or
                                                TypeOf linkInPanels.RootEntity Is Velvotro.Room Or
                                                TypeOf linkInPanels.RootEntity Is Velvotro.Detail)

                    'hvis der er noget andet end det for input aktuelle link
                    If otherLinkCorrectRootEntity <> newLinkIsCorrectRootEntity Then
                        linksToRemove.Add(linkInPanels)
                    End If
                Next

                ' Panels are deleted only after the loop, so mHorizontalPanels is not changed
                ' while its keys are enumerated.
                For Each otherLink As Link In linksToRemove
                    DeletePanel(otherLink)
                Next

            End If

        End If

        isInitializing = False
        UpdateEditModeSettings()

    End Sub

    ''' <summary>
    ''' Two links are compatible when both root entities are among BuildingPart, WorkDescr, Room and
    ''' Detail, or when neither is. Compatibility is checked against the active editor's link.
    ''' </summary>
    Public Function IsCompatibleLink(link As Link) As Boolean

        Dim linkRootIsCorrectType As Boolean = (TypeOf link.RootEntity Is Velvotro.BuildingPart Or
                                                   TypeOf link.RootEntity Is Velvotro.WorkDescr Or
                                                   TypeOf link.RootEntity Is Velvotro.Room Or
                                                   TypeOf link.RootEntity Is Velvotro.Detail)
        Dim activeLinkRootIsCorrectType As Boolean = (TypeOf ActiveTextControlId.link.RootEntity Is Velvotro.BuildingPart Or
                                                   TypeOf ActiveTextControlId.link.RootEntity Is Velvotro.WorkDescr Or
                                                   TypeOf ActiveTextControlId.link.RootEntity Is Velvotro.Room Or
                                                   TypeOf ActiveTextControlId.link.RootEntity Is Velvotro.Detail)

        Dim isComp = (linkRootIsCorrectType = activeLinkRootIsCorrectType)

        Return isComp

    End Function

    ''' <summary>
    ''' Method will insert a horsiontal panel after the panel with the link of splitLink. 
    ''' When a horisontal panels is insert it will create an splitcontainer between the the panel containing the link(given as parameter) and the horizontal panel. 
    ''' That is, it will insert apanel below the panel with the splitLink if the horisontal splitcontainer isn
    ''' but it ill insert the splitcontainer between the splitlink and the existing splitcontainer
    ''' </summary>
    ''' <param name="textType"></param>
    ''' <param name="link"></param>

    Public Sub InsertHorisontalPanel(textType As String, link As Link, splitLink As Link)

        ' The flag stays set until the mirrored editors exist. UpdateEditModeSettings runs only
        ' after it is cleared.
        isInitializing = True

        ' This flag is Shared, so it is switched off for every instance of this control until the
        ' insert finishes.
        mActiveLinkEventAllowed = False

        'remove the existing content of the panel
        Dim textControlId As TextControlId = ActiveTextControlId

        Dim parentPanel As Panel = GetHorizontalPanel(splitLink)
        ' The child controls are copied before Controls.Clear, so they can be moved into Panel1 of
        ' the new split container afterwards.
        Dim ctlStorageArray As New ArrayList()
        For Each ctl As Control In parentPanel.Controls

            ctlStorageArray.Add(ctl)

        Next

        'now the panel is empty
        'the new splitcontainer
        parentPanel.Controls.Clear()
        Dim newSplitContainer As New SplitContainer()
        parentPanel.Controls.Add(newSplitContainer)


        'Settings on the newSplitContainer
        newSplitContainer.Orientation = Orientation.Horizontal
        newSplitContainer.Location = New Point(0, 0)
        newSplitContainer.Margin = New Padding(0)
        newSplitContainer.Name = "SplitContainer" & (textControls.Count - 1).ToString()
        newSplitContainer.Size = New Size(parentPanel.ClientSize.Width, parentPanel.ClientSize.Height)
        ' This gives half the height. CInt rounds halves to even, so a height of 301 gives 150.
        newSplitContainer.SplitterDistance = CInt(parentPanel.ClientSize.Height / 2)
        newSplitContainer.SplitterWidth = 2
        newSplitContainer.TabIndex = 9
        newSplitContainer.Dock = DockStyle.Fill

        'remove link from mHorizontalPanel
        Dim formerlyInsertAfterLink As Link = textControlId.link
        ' The panel entry that is removed and re-added is the active editor's link, not splitLink.
        ' Its link is saved first so it can be registered again on Panel1.
        RemoveHorizontalPanel(textControlId.link)

        'add link and newSplitContainer to mVerticalPanel
        AddHorizontalPanel(formerlyInsertAfterLink, newSplitContainer.Panel1)
        AddHorizontalPanel(link, newSplitContainer.Panel2)

        'Add ctlStorageArray
        For Each ctl As Control In ctlStorageArray
            newSplitContainer.Panel1.Controls.Add(ctl)

            If TypeOf (ctl) Is ctlTextEditor Then
                ' Each moved editor is made as tall as Panel1 minus the active editor's top
                ' offset. For example, 200 - 24 gives 176.
                ctl.Size = New Size(ctl.Size.Width, newSplitContainer.Panel1.ClientSize.Height - textControls(textControlId).TextControl1.Location.Y)
            ElseIf TypeOf (ctl) Is SplitContainer Then
                ctl.Size = New Size(ctl.Size.Width, newSplitContainer.Panel1.ClientSize.Height)
            End If
        Next


        'in the hor panels we need to add: a textcontrol, a rulerbar and a label
        'store a horisontal panel ID to the textcontrol,
        'Add it to the horisontal panels collection, where the id is given as horizontal panel collection   
        CtlIterator(ctlStorageArray, newSplitContainer.Panel2, textControls(textControlId).TextControl1.Location.Y, link)

        isInitializing = False
        UpdateEditModeSettings()

        mActiveLinkEventAllowed = True

    End Sub

    Public Sub CtlIterator(controlsCollection As ArrayList, newPanel As Panel, yLocation As Integer, newTextEditorIdLink As Link)

        For Each ctl As Control In controlsCollection
            If TypeOf ctl Is ctlTextEditor Then
                Dim textEditor As ctlTextEditor = ctl
                ' The first ";"-separated part of the editor name is used as the text type for the
                ' new id.
                Dim ctrlIdText As Object = CType(ctl, ctlTextEditor).TextControl1.Name.Split({";"}, StringSplitOptions.None)(0)
                Dim textCtrlId As TextControlId = New TextControlId(CStr(ctrlIdText), newTextEditorIdLink)

                'Add all the instances
                Dim horisontalTextEditor As New ctlTextEditor
                horisontalTextEditor.TextControl1.CreateControl()
                horisontalTextEditor.TextControl1.ResetContents()
                horisontalTextEditor.TextControl1.Name = textCtrlId.AsString()
                horisontalTextEditor.TextControl1.RulerBar = horisontalTextEditor.RulerBar1
                horisontalTextEditor.TextControl1.ButtonBar = ButtonBar1
                horisontalTextEditor.TextControl1.ContextMenuStrip = ContextMenuStrip1
                horisontalTextEditor.TextControl1.Font = textEditor.Font
                horisontalTextEditor.RulerBar1.Name = CStr(ctrlIdText)
                horisontalTextEditor._lblHeader_0.Name = CStr(ctrlIdText)
                horisontalTextEditor._lblHeader_0.Text = textCtrlId.AsHeaderText()

                horisontalTextEditor.Dock = DockStyle.Fill

                ' Add throws if this link already has an editor of this text type.
                textControls.Add(textCtrlId, horisontalTextEditor)
                lblHeaders.Add(textCtrlId, horisontalTextEditor._lblHeader_0)
                rulers.Add(textCtrlId, horisontalTextEditor.RulerBar1)

                AddTextCtlHandlers(horisontalTextEditor.TextControl1, True)


                newPanel.Controls.Add(horisontalTextEditor)

                horisontalTextEditor.Size = New Size(horisontalTextEditor.Size.Width,
                                                   newPanel.ClientSize.Height - yLocation)
            ElseIf TypeOf ctl Is SplitContainer Then
                'if the control is a splitpanel we SplitContainer
                'in the soplitcontainer there will be just the text editorElement, but in a later development there might be a horisontal or vertical splitcontainer, so we just repeat the function now
                Dim nestedSplitcontainer As New SplitContainer
                newPanel.Controls.Add(nestedSplitcontainer)


                nestedSplitcontainer.Orientation = CType(ctl, SplitContainer).Orientation
                nestedSplitcontainer.Location = CType(ctl, SplitContainer).Location
                nestedSplitcontainer.Margin = CType(ctl, SplitContainer).Margin
                nestedSplitcontainer.Name = CType(ctl, SplitContainer).Name
                nestedSplitcontainer.Size = CType(ctl, SplitContainer).Size
                ' The height is set from the target panel after Size is copied, so only the width
                ' is taken from the source container.
                nestedSplitcontainer.Height = newPanel.Height
                nestedSplitcontainer.SplitterDistance = CType(ctl, SplitContainer).SplitterDistance
                nestedSplitcontainer.SplitterWidth = CType(ctl, SplitContainer).SplitterWidth
                nestedSplitcontainer.TabIndex = 9
                nestedSplitcontainer.Dock = CType(ctl, SplitContainer).Dock


                Dim controlsCollectionSplitContainerHorisontal1 As New ArrayList()
                For Each ctlnested As Control In CType(ctl, SplitContainer).Panel1.Controls
                    controlsCollectionSplitContainerHorisontal1.Add(ctlnested)
                Next
                ' Nested containers are rebuilt recursively. yLocation stays the same at every
                ' depth.
                CtlIterator(controlsCollectionSplitContainerHorisontal1, nestedSplitcontainer.Panel1, yLocation, newTextEditorIdLink)

                Dim controlsCollectionSplitContainerHorisontal2 As New ArrayList()
                For Each ctlnested As Control In CType(ctl, SplitContainer).Panel2.Controls
                    controlsCollectionSplitContainerHorisontal2.Add(ctlnested)
                Next
                CtlIterator(controlsCollectionSplitContainerHorisontal2, nestedSplitcontainer.Panel2, yLocation, newTextEditorIdLink)


            End If

        Next
    End Sub

    Public Sub EnableTextControls()
        ' This covers editors in every panel, not only the active one.
        For Each textControl As ctlTextEditor In textControls.Values
            textControl.TextControl1.Enabled = True
        Next

    End Sub

    'Returns true if any of the horisontal panels contains a textcontrol with this link
    Public Function ContainsLink(link As Link) As Boolean

        For Each panelLink As Link In mHorizontalPanels.Keys
            ' Links are compared by LinkGUID, not by reference.
            If panelLink.LinkGUID = link.LinkGUID Then Return True
        Next

        Return False

    End Function

    Public Function ActivePanelContainsTextType(textType As String) As Boolean
        Dim textControlIdToAdd As New TextControlId(textType,
                                                ActiveTextControlId.link)
        ' A new id matches an existing key because SortedList compares keys, not references.
        Return textControls.ContainsKey(textControlIdToAdd)
    End Function

    ''' <summary>
    ''' Adds a vertical TextControl to the given textControlId. If there are already parallel controls with this type, the textcontrol is added to these as well.
    ''' </summary>
    ''' <param name="textType"></param>
    ''' <param name="existingTextControlId">The id of the textcontrol that will originate the duplicate of the textcontrol</param>
    ''' <remarks></remarks>
    Public Sub AddVerticalTextControl(textType As String, existingTextControlId As TextControlId)

        isInitializing = True

        Dim textControlId = New TextControlId(textType, existingTextControlId.link)

        Dim verticalSC As SplitContainer
        Dim newTextControl As New ctlTextEditor

        newTextControl.TextControl1.CreateControl()
        newTextControl.TextControl1.Name = textControlId.AsString()

        textControls.Add(textControlId, newTextControl)
        lblHeaders.Add(textControlId, newTextControl._lblHeader_0)
        rulers.Add(textControlId, newTextControl.RulerBar1)

        'Now we find the parent panel of the text control. It will be a container for a vertical splitcontainer
        Dim parentPanel As Panel = textControls(existingTextControlId).Parent

        AddTextCtlHandlers(newTextControl.TextControl1, False)

        'Remove all controls from the parent panel
        parentPanel.Controls.Clear()
        verticalSC = New SplitContainer()
        parentPanel.Controls.Add(verticalSC)
        verticalSC.Location = New Point(0, 0)
        verticalSC.Margin = New Padding(0)
        verticalSC.Name = "SplitContainer" & (textControls.Count - 1).ToString()
        verticalSC.Size = New Size(parentPanel.ClientSize.Width, parentPanel.ClientSize.Height)
        ' This gives half the width. For example, 801 / 2 = 400.5, which CInt rounds to 400.
        verticalSC.SplitterDistance = CInt(parentPanel.ClientSize.Width / 2)
        verticalSC.SplitterWidth = 2
        verticalSC.TabIndex = 9
        verticalSC.Dock = DockStyle.Fill

        'Re-add the controls to the new vertical SplitContainers
        verticalSC.Panel1.Controls.Add(textControls(existingTextControlId))
        textControls(existingTextControlId).Dock = DockStyle.Fill
        textControls(existingTextControlId).Location = New Point(0, 0)
        textControls(existingTextControlId).Anchor = AnchorStyles.Top Or AnchorStyles.Left

        verticalSC.Panel2.Controls.Add(newTextControl)
        newTextControl.Dock = DockStyle.Fill
        newTextControl.Location = New Point(0, 0)
        newTextControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left

        newTextControl.TextControl1.ResetContents()
        newTextControl.TextControl1.RulerBar = newTextControl.RulerBar1
        newTextControl.TextControl1.ButtonBar = ButtonBar1
        newTextControl.TextControl1.Font = FontChangeName(newTextControl.TextControl1.Font, "Times New Roman")
        newTextControl.TextControl1.ContextMenuStrip = ContextMenuStrip1
        ' This font replaces the one set two lines above, so the new editor ends up with the
        ' existing editor's font.
        newTextControl.TextControl1.Font = textControls(existingTextControlId).TextControl1.Font()
        newTextControl.TabIndex = 2
        newTextControl.RulerBar1.Name = textType
        newTextControl._lblHeader_0.Name = textType
        newTextControl._lblHeader_0.Text = textControlId.AsHeaderText()


        'if the added textcontrol is a vertical part of a link that has horisontal parts
        'we check if the link has any horisontal panels where a textcontrol of the same type
        'ought to be added

        'for all the horisontal panels of the link
        For Each horLink As Link In mHorizontalPanels.Keys

            'if the horisontal link isn't the same as the link we added the textcontrol to, we need to make a test
            If Not horLink.LinkGUID = existingTextControlId.link.LinkGUID Then

                'first check that a textcontrol of the same type hasn't
                'been added to the panel simultaneously with the addition of this control, which started the propagation
                Dim testTextControlId As New TextControlId(textType, horLink)
                'in that case, we don't want to add a textcontrol
                If Not textControls.ContainsKey(testTextControlId) Then
                    'add a textcontrol in the horisontal panel
                    AddVerticalTextControl(textType, New TextControlId(existingTextControlId.textType, horLink))

                End If
            End If

        Next

        isInitializing = False
        UpdateEditModeSettings()

        'hvis der tidligere var tilføjet et tekstfelt fra den side, der ikke er aktiv
        'svarer  textControlId til den tekstcontrol der holder de virtuelle overskrifter,
        'så skal denne citeres for hvert element på textControlIdList, og tilføjes i 
        'mTextControlNeedsUpdate med key'en som string value af de textControlId. 
        'det er meget vigtigt at der tilføjes en virtuel overskrift for hvert element

        If Not mTextControlNeedsUpdate.ContainsKey(newTextControl.TextControl1.Name) Then
            ' The key is the editor name and the value is its id. Only the first entry for a name
            ' is kept.
            mTextControlNeedsUpdate.Add(newTextControl.TextControl1.Name, textControlId)
        End If

        'set ActiveTextController to the new text controller.
        ActiveTextControlId = New TextControlId(textType, ActiveTextControlId.link)

    End Sub

    Private Sub TabelEgenskaber_Click(sender As Object, e As System.EventArgs) Handles TabelEgenskaber.Click

        textControls(ActiveTextControlId).TextControl1.TableFormatDialog()

    End Sub

    Private Sub PunktopstillingToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PunktopstillingToolStripMenuItem.Click

        textControls(ActiveTextControlId).TextControl1.FormattingStylesDialog()

    End Sub

    Private Sub AfsnitToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AfsnitToolStripMenuItem.Click

        textControls(ActiveTextControlId).TextControl1.ParagraphFormatDialog()
        'dette vil sikre at der kan skrives i det sidste felt
        textControls(ActiveTextControlId).TextControl1.Selection.ParagraphFormat.PageBreakBefore = True

    End Sub


    Private Sub SkrifttypeToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SkrifttypeToolStripMenuItem.Click

        textControls(ActiveTextControlId).TextControl1.FontDialog()

    End Sub

    Private Sub DeletePanel(sender As Object, e As System.EventArgs)
        ' The event always carries the active link, whichever control raised it.
        RaiseEvent DeletePanelEvent(sender, New DeletePanelEventArgs(ActiveTextControlId.link))

    End Sub

    Private Sub DeleteTextControl(sender As Object, e As System.EventArgs)
        'vi sparer det nuværende ActiveTextControlId
        Dim currentTextControlId As TextControlId = ActiveTextControlId
        'vi bygger et helt nyt textControlId
        ActiveTextControlId = New TextControlId(Me.Name, currentTextControlId.link)
        ' The old id was saved because ActiveTextControlId is overwritten before this call.
        DeleteTextControl(currentTextControlId, True)

    End Sub

    Private Sub AddVerticalTextControl(sender As Object, e As System.EventArgs)
        'i sender oplyses det valgte textType
        'læs ud samtidig med, at textcontrollen tilføjes
        'hvis det er nødvendigt/ønskeligt(?) skal der for hver parallel tekstcontrol også last ens tekst, men dette tager sig
        'indirekte af openFile, hvis man ønsker skal der være flere,... Der vil derfor rulles af, at der kun tjekkes for 
        'tekstcontrols i eet horisontalt element

        AddVerticalTextControl(CType(sender, ToolStripMenuItem).Text, ActiveTextControlId)
        ' This runs after the whole propagation to the other panels has finished.
        ForceUpdate()

    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening

        Dim contextMnueStrpItemsEnumator As System.Collections.IEnumerator
        contextMnueStrpItemsEnumator = ContextMenuStrip1.Items.GetEnumerator()

        'gør alle items i denne enabled
        While contextMnueStrpItemsEnumator.MoveNext
            ' Every item is enabled again here, so states from the last opening do not carry over.
            ' The checks below can only disable items.
            DirectCast(contextMnueStrpItemsEnumator.Current, ToolStripItem).Enabled() = True

            'hvis der i ActivePanelset findes en tekstkontrolid som indeholder en textType som ikke findes 
            'i ctrMnueStrp skal det menitems med dete text disable
            'disable all text types that are already present in the panel

            Dim sourceEntityTextTypes As List(Of String) = New List(Of String)()

            For Each entry As String In Velvotro.TextTypes.ReadDescriptions(ActiveLink.RootEntity.EntityType.Key).Keys
                sourceEntityTextTypes.Add(entry)
            Next


            'test for all textcontrols on the panel
            For Each txtCtrlId As TextControlId In textControls.Keys
                'if the activeTextControlId contains the textcontrol
                'AND the text type of the textcontrolId is the same as the name of the textcontext menu item
                If ActiveTextControlId.link.LinkGUID = txtCtrlId.link.LinkGUID And txtCtrlId.textType =
                    DirectCast(contextMnueStrpItemsEnumator.Current, ToolStripItem).Text Then
                    'disable the item in the contextMenue Strip
                    DirectCast(contextMnueStrpItemsEnumator.Current, ToolStripItem).Enabled = False
                End If
            Next

            'Disable the items in the ContextMenuStrip if allready present in the root enitity
            'and if the link is not an xreferencelink
            If Not mGetTextTypes.Invoke().ContainsKey(DirectCast(contextMnueStrpItemsEnumator.Current, ToolStripItem).Text) And sourceEntityTextTypes.Contains(DirectCast(contextMnueStrpItemsEnumator.Current, ToolStripItem).Text) Then
                'disable the item in the contextMenue Strip
                DirectCast(contextMnueStrpItemsEnumator.Current, ToolStripItem).Enabled = False
            End If

        End While

        'If the path of the text control clicked is the same as the path of the base
        'text control we disable the delete panel button
        If TextControlIdFromString(BaseTextControl.TextControl1.Name).textType = ActiveTextControlId.textType Then
            ' Deleting is blocked for any editor whose text type matches the base editor's text
            ' type, whatever its link is.
            ContextMenuStrip1.Items("slet").Enabled = False
        End If

        If TextControlIdFromString(BaseTextControl.TextControl1.Name).link.LinkGUID = ActiveTextControlId.link.LinkGUID Then
            ' The panel of the base editor's link can never be removed.
            ContextMenuStrip1.Items(My.Resources.RES_REMOVE_PANEL).Enabled = False
        End If

        ' Tables.GetItem() returns Nothing when the input position is not inside a table.
        If textControls(ActiveTextControlId).TextControl1.Tables.GetItem() Is Nothing Then
            TabelEgenskaber.Enabled = False

        End If

        If textControls(ActiveTextControlId).TextControl1.EditMode = EditMode.ReadOnly Then
            ' This clears the field itself, not just the menu, so tracking stays off after the
            ' menu closes.
            trackChanges = False
            ContextMenuStrip1.Items("Track Changes").Enabled = False
            TabelEgenskaber.Enabled = False
            SkrifttypeToolStripMenuItem.Enabled = False
            AfsnitToolStripMenuItem.Enabled = False
            PunktopstillingToolStripMenuItem.Enabled = False
        End If

        ' These run after the read-only check, so a read-only editor always disables the four
        ' review items. Each string key must exist as an item name, or the indexer returns Nothing
        ' and this line throws.
        ContextMenuStrip1.Items("Næste ændring").Enabled = trackChanges
        ContextMenuStrip1.Items("Forrige ændring").Enabled = trackChanges
        ContextMenuStrip1.Items("Godkend ændring").Enabled = trackChanges
        ContextMenuStrip1.Items("Afvis ændring").Enabled = trackChanges

    End Sub

    Private Sub ValidateTrackChange(sender As Object, e As EventArgs)

        Dim contextMenuStripItem As ToolStripMenuItem = sender


        ' The item's visible Text is passed on as the action name.
        TrackChangesAction(contextMenuStripItem.Text)

    End Sub

    Private Sub TrackChangesClicked(sender As Object, e As EventArgs) Handles BtnTrackChanges.Click

        ' This cast throws if the sender is not a ToolStripItem.
        Dim currentTrackChanges As ToolStripItem = CType(sender, ToolStripItem)
        'the sender can be either a toolstripmenuitem or a toolstripbutton
        If TypeOf (sender) Is ToolStripMenuItem Then
            trackChanges = (CType(sender, ToolStripMenuItem)).Checked
            ' Undo is switched off while changes are tracked, and only on the active editor.
            textControls(ActiveTextControlId).TextControl1.AllowUndo = Not trackChanges
        ElseIf TypeOf (sender) Is ToolStripButton Then
            trackChanges = (CType(sender, ToolStripButton)).Checked
            textControls(ActiveTextControlId).TextControl1.AllowUndo = Not trackChanges
        End If

        ' The toolbar review buttons follow the flag, even when the sender was neither of the two
        ' handled types.
        BtnAcceptChange.Enabled = trackChanges
        BtnNextChange.Enabled = trackChanges
        BtnPrevChange.Enabled = trackChanges
        BtnRejectChange.Enabled = trackChanges


    End Sub

End Class
