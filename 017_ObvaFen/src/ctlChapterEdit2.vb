' Hosts a chapter editor made of a tree of chapter links (ctlTree), a chapter-info panel (ctlCI)
' whose auto-text list sits in a collapsible split panel, and a toolbar for creating, deleting,
' moving and numbering chapters. SetRootEntity receives the root entity and, optionally, a role
' string; the role decides the tree style and whether the toolbar and split panel are shown, and
' changing RoleType rebuilds the tree around the same root. Tree selections go through
' ctlTree_ItemSelected into m.SelectedItem, the chapter-info panel, the auto-text caption and the
' ItemSelected event. m.Init is raised around programmatic changes so these handlers skip their
' work. For Work roots, building-part descriptions found by a document search are added to the
' tree as extra links, either at once or the first time the building-part root is expanded, and
' p_UpdateToolbar recomputes button states after selection, role or enabled-state changes.
Option Strict Off
Option Explicit On
Imports ObvaFen.modClientMacros
Imports ObvaFen.ctlChapterInfo
Imports ObvaFen.ctlTree
Imports ObvaFen.ctlNavigator
Imports ObvaFen.ctlInfoNavigator
Imports ObvaFen.frmImageEdit
Imports ObvaFen.ctlFindReplace
Imports ObvaFen.modVelvotro
Imports ObvaFen.modTemp
Imports ObvaFen.ctlWork

Friend Class ctlChapterEdit2
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Per-instance state. Init is the suppression flag: while it is True, ctlTree_ItemSelected and
    ''' the write in ctlCI_NewAutoTextSelected do nothing. ShowToolbar gates p_UpdateToolbar, and
    ''' ShowSplit feeds the collapse rule of the auto-text panel.
    ''' </summary>
    Private Structure udtChapterEdit2
        Dim RoleType As String
        Dim RootEntity As Velvotro.IEntity
        Dim SelectedItem As Velvotro.Link
        ''' <summary>
        ''' Stored only when SetRootEntity is given a role; it enables the expand/collapse button.
        ''' </summary>
        Dim NotBuildPart As Boolean
        Dim Enabled_Renamed As Boolean
        Dim Init As Boolean
        Dim Resized As Boolean
        Dim ShowSplit As Boolean
        Dim ShowToolbar As Boolean
    End Structure

    ''' <summary>
    ''' Holds a Boolean. It becomes True once building-part links have been added for the current
    ''' root, and it is reset by SetRootEntity and by deleting a building-part chapter so that
    ''' UpdateBuildingParts can run again.
    ''' </summary>
    Private mBuildingPartsExpanded As Object
    ''' <summary>
    ''' Shared, so the single held control is shared by every instance of this editor, not kept per
    ''' instance.
    ''' </summary>
    Private Shared mLockedWindow As Control

    ''' <summary>
    ''' In place of user32's LockWindowUpdate: holds back the layout of the control with that
    ''' handle until a call with 0, which lays it out and redraws it whole. One control is held at
    ''' a time: while one is, another call gives 0 and holds nothing.
    ''' </summary>
    Private Shared Function LockWindowUpdate(ByVal hwnd As IntPtr) As Long
        ' A call with 0 releases whichever control is held, even if that control was locked by
        ' another caller or another instance.
        If hwnd = IntPtr.Zero Then
            If Not mLockedWindow Is Nothing Then
                mLockedWindow.ResumeLayout()
                mLockedWindow.Invalidate(True)
            End If
            mLockedWindow = Nothing
            LockWindowUpdate = 1
        ElseIf mLockedWindow Is Nothing Then
            mLockedWindow = Control.FromHandle(hwnd)
            ' A handle that is already held, or any handle while another control is held, falls
            ' through both branches, so the function returns its default of 0.
            mLockedWindow.SuspendLayout()
            LockWindowUpdate = 1
        End If
    End Function

    Private mAutoText As String
    Private m As udtChapterEdit2

    Public Event RoleTypeChange()
    Public Event LinkDeleted(ByVal Sender As Object, ByVal e As LinkDeletedEventArgs)
    Public Event ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs)
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Event UpdateVisuals(ByVal Sender As Object, ByVal e As UpdateVisualsEventArgs)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        ' Kept as an Object holding a Boolean; with Option Strict Off, the Not tests in
        ' BuildingPartsExpanded and UpdateBuildingParts convert it implicitly.
        mBuildingPartsExpanded = False
        mAutoText = ""
        ' isInitializing stays True only while the designer builds the child controls, so any
        ' event they raise then (for example CheckedChanged) is ignored by the handlers below.
        isInitializing = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        isInitializing = False
        'Add any initialization after the InitializeComponent() call
        UserControl_ReadProperties()
        ctlTree.AllowAutoEnumerate = True 'Enable autonumerate for the parts
    End Sub

    Public Sub Redisplay()
        ' Init keeps the selection events raised while the root and selection are reassigned from
        ' changing m.SelectedItem or raising ItemSelected.
        m.Init = True
        ctlTree.RootItem = MACRO_LINKENTITY(m.RootEntity)
        ctlTree.SelectedItem = m.SelectedItem
        m.Init = False
    End Sub

    Public Sub DetachFromDeskTop()
        ctlCI.DetachFromDeskTop()
        ctlTree.DetachFromDesktop()
    End Sub

    Public Sub SelectedItemNameChanged(ByVal strNewName As String)
        ctlTree.SelectedItemNameChanged(strNewName)
    End Sub

    Public Property ControlEnabled() As Boolean
        Get
            ControlEnabled = m.Enabled_Renamed
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the same value again does nothing, so the child controls and the toolbar
            ' are not touched.
            If Value <> m.Enabled_Renamed Then
                m.Enabled_Renamed = Value
                ctlCI.ControlEnabled = Value
                ctlTree.ControlEnabled = Value
                ' Only the RL_DOCCHAPTER role ties toolbar visibility to the enabled state. For
                ' example, disabling it sets ShowToolbar to False, so the p_UpdateToolbar call
                ' below returns at once and leaves the hidden buttons as they were.
                If m.RoleType = "RL_DOCCHAPTER" Then
                    m.ShowToolbar = Value
                    tlbChapters.Visible = Value
                End If
                p_UpdateToolbar()
            End If
        End Set
    End Property

    Public Property SelectedTreeItem() As Velvotro.Link
        Get
            SelectedTreeItem = CType(ctlTree.SelectedItem, Velvotro.Link)
        End Get
        Set(ByVal Value As Velvotro.Link)
            ctlTree.SelectedItem = Value
        End Set
    End Property

    Public Property SelectedItem() As Velvotro.Link
        Get
            SelectedItem = CType(ctlTree.SelectedItem, Velvotro.Link)
        End Get
        Set(ByVal Value As Velvotro.Link)
            ' Init keeps any ItemSelected raised by the tree during these assignments from
            ' overwriting m.SelectedItem. The link goes to the tree when the tree has focus and to
            ' the auto-text list otherwise, and the other one is cleared.
            m.Init = True
            If ctlTree.Focused Then
                ctlTree.SelectedItem = Value
                ctlCI.lstAutoTexts.SelectedItem = Nothing
            Else
                ctlTree.SelectedItem = Nothing
                ctlCI.lstAutoTexts.SelectedItem = Value
            End If
            p_UpdateToolbar()
            m.Init = False
        End Set
    End Property

    Public Property RoleType() As String
        Get
            RoleType = m.RoleType
        End Get
        Set(ByVal Value As String)
            If Value <> m.RoleType Then
                m.RoleType = Value
                ' Clearing m.RootEntity first defeats the same-root early exit in SetRootEntity,
                ' so the tree is rebuilt with the new role. If the root was Nothing,
                ' SetRootEntity(Nothing) still matches and returns immediately, as happens when
                ' ReadProperties restores the role at startup.
                Dim entRoot As Velvotro.IEntity = m.RootEntity
                m.RootEntity = Nothing
                SetRootEntity(entRoot)
                Select Case m.RoleType
                    Case "RL_DOCCHAPTER"
                        tlbChapters.Visible = m.Enabled_Renamed
                        ctlTree.Top = tlbChapters.Height
                        p_UpdateToolbar()
                    ' The toolbar's visibility is left as SetRootEntity set it; for this role that
                    ' is always shown.
                    Case "RL_CHAPTER"
                        ctlTree.Top = tlbChapters.Height
                        p_UpdateToolbar()
                    Case Else
                        tlbChapters.Visible = False
                        ' The tree is placed at the top edge when there is no toolbar, and under
                        ' the toolbar otherwise.
                        ctlTree.Top = 0
                End Select
                Me.Invalidate()
                RaiseEvent RoleTypeChange()
            End If
        End Set
    End Property

    Private Sub p_UpdateToolbar()
        Dim i As Integer
        ' Without a toolbar the buttons are left untouched. Items are addressed by the Name given
        ' in UserControl_ReadProperties.
        If Not m.ShowToolbar Then Exit Sub
        With tlbChapters.Items
            ' A TortalinDescription root disables every button here, and the trailing assignments keep
            ' import, export and expand/collapse disabled; STARTAUTONUM still follows the enabled
            ' state.
            If TypeOf m.RootEntity Is Velvotro.TortalinDescription Then
                For i = 0 To .Count - 1
                    .Item(i).Enabled = False
                Next
            ElseIf m.SelectedItem Is Nothing Then
                For i = 0 To .Count - 1
                    .Item(i).Enabled = False
                Next
                .Item("NEWCHAPTER").Enabled = m.Enabled_Renamed
            Else
                ' A selected link whose child is ET_WORKDESCR cannot receive new chapters or
                ' subchapters and cannot be moved to its parent.
                .Item("NEWSUBCHAPTER").Enabled = (m.Enabled_Renamed AndAlso m.SelectedItem.ChildEntity.EntityType.Key <> "ET_WORKDESCR")
                .Item("NEWCHAPTER").Enabled = (m.Enabled_Renamed AndAlso m.SelectedItem.ChildEntity.EntityType.Key <> "ET_WORKDESCR")
                .Item("DELETECHAPTER").Enabled = m.Enabled_Renamed
                .Item("MOVEUP").Enabled = m.SelectedItem.CanMoveUp And m.Enabled_Renamed
                .Item("MOVEDOWN").Enabled = m.SelectedItem.CanMoveDown And m.Enabled_Renamed
                .Item("MOVELEFT").Enabled = m.SelectedItem.CanMoveToParent And m.Enabled_Renamed And (m.SelectedItem.ChildEntity.EntityType.Key <> "ET_WORKDESCR")
            End If
            .Item("IMPORTDISP").Enabled = m.Enabled_Renamed And Not TypeOf m.RootEntity Is Velvotro.TortalinDescription
            ' Export stays enabled while the control is disabled, because only the root type is
            ' tested here.
            .Item("EXPORTDISP").Enabled = True And Not TypeOf m.RootEntity Is Velvotro.TortalinDescription
            .Item("EXPANDCOLLAPSE").Enabled = m.NotBuildPart And Not TypeOf m.RootEntity Is Velvotro.TortalinDescription
            .Item("STARTAUTONUM").Enabled = m.Enabled_Renamed
        End With
    End Sub

    Private isInitializing As Boolean
    Private Sub ctlCI_NewAutoTextSelected(ByVal Sender As Object, ByVal e As ctlChapterInfo.NewAutoTextSelectedEventArgs) Handles ctlCI.NewAutoTextSelected
        Dim refItem As NodeLib.INode
        refItem = e.refItem
        ' refItem is read before this check, but nothing is done with it while the designer is
        ' initializing.
        If isInitializing Then Exit Sub
        ' Precondition: m.SelectedItem must be set, because its child entity is dereferenced
        ' without a check.
        If m.SelectedItem.ChildEntity.Properties.Contains("PROP_USERDESCRIPTIONTYPE") Then
            ' The description type is written only when no programmatic update is running, the
            ' control is enabled, the root is in edit mode, and the chosen node is a different
            ' object from the stored one (reference comparison).
            If Not m.Init And m.Enabled_Renamed And m.RootEntity.EditMode Then
                If m.SelectedItem.ChildEntity.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value IsNot refItem Then
                    m.SelectedItem.ChildEntity.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value = refItem
                    ' Changing the type of a building-part chapter on a Work refreshes the
                    ' building-part links; UpdateBuildingParts returns at once if they were
                    ' already added.
                    If (TypeOf m.RootEntity Is Velvotro.Work) AndAlso m.SelectedItem.IsBuildingPartLink Then
                        UpdateBuildingParts(m.RootEntity)
                    End If
                End If
            End If
            ' The caption shows the registry node's name; anything else, including Nothing, shows
            ' the fixed caption.
            If (Not refItem Is Nothing) And TypeOf refItem Is Velvotro.RegistryNode Then
                AutoText = (CType(refItem, Velvotro.RegistryNode)).NodeName
            Else
                AutoText = "(Autotekst)"
            End If
        End If
    End Sub

    Private Sub ctlTree_ItemAction(ByVal Sender As Object, ByVal e As ctlTree.ItemActionEventArgs) Handles ctlTree.ItemAction
        Dim refItem As NodeLib.INode
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions
        refItem = e.refItem
        dwAction = e.dwAction
        If isInitializing Then Exit Sub
        Select Case dwAction
            Case Velvotro.Enums.enmVelvotroFunctions.VELVOTRO_INFO_FINALGROUP
                ' Replays a click on toolbar item 3, the fourth button added in
                ' UserControl_ReadProperties (DELETESUBCHAPTERS). The handler is called directly,
                ' so the button does not need to be visible or enabled.
                tlbChapters_ButtonClick(tlbChapters.Items.Item(3), New System.Windows.Forms.ToolStripItemClickedEventArgs(tlbChapters.Items.Item(3)))
        End Select
        'REMARK: this action event doesn't belong to the ctlChapterEdit2 as action are handled 
        'who is the owner of this control?
        Select Case dwAction
            ' The owner receives the action first and then a request to refresh visuals for the
            ' same item as a Link. Actions not listed here are not passed on.
            Case Velvotro.Enums.enmVelvotroFunctions.VELVOTRO_RENDER_CALCULATEEXCLUSION
                RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
                RaiseEvent UpdateVisuals(Me, New UpdateVisualsEventArgs(CType(refItem, Velvotro.Link)))
            Case Velvotro.Enums.enmVelvotroFunctions.LF_CONTEXTMENU
                ' A chapter's context menu is shown by the window the editor lies in.
                RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
        End Select
    End Sub

    Private Sub ctlTree_ItemSelected(ByVal Sender As Object, ByVal e As ctlTree.ItemSelectedEventArgs) Handles ctlTree.ItemSelected
        Dim refItem As NodeLib.INode
        refItem = e.refItem
        Dim AutotextType As NodeLib.INode
        Dim lnk As Velvotro.Link
        Dim entText As Velvotro.RegistryNode
        If isInitializing Then Exit Sub
        ' Programmatic selections made while Init is set skip all of this. SetRootEntity therefore
        ' calls this handler itself once Init is cleared.
        If Not m.Init = True Then
            ' Layout and redraw of the editor are held until the end, including while ItemSelected
            ' handlers run. If another control is already held, this call holds nothing.
            LockWindowUpdate(Me.Handle)
            ctlCI.EnableAutoTexts = True
            ' In the RL_CHAPTER role the link is not passed to the chapter-info panel, and the
            ' caption is reset. A Nothing selection in this role takes the Else branch.
            If (m.RoleType = "RL_CHAPTER" And Not refItem Is Nothing) Then
                m.SelectedItem = CType(refItem, Velvotro.Link)
                p_UpdateToolbar()
                AutoText = "Autotekst"
                chkAutoText.Checked = False
            Else
                m.SelectedItem = CType(refItem, Velvotro.Link)
                ctlCI.SetLink(CType(refItem, Velvotro.Link))
                p_UpdateToolbar()
                If Not refItem Is Nothing Then
                    lnk = CType(refItem, Velvotro.Link)
                    ' A link without a description-type property disables the auto-text list.
                    ' AutotextType then stays Nothing and the caption shows the no-auto-text text.
                    If lnk.ChildEntity.Properties.Contains("PROP_USERDESCRIPTIONTYPE") Then
                        AutotextType = CType(lnk.ChildEntity.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value, NodeLib.INode)
                    Else
                        ctlCI.EnableAutoTexts = False
                    End If
                    If (AutotextType Is Nothing) Then
                        AutoText = "(ingen autotekst)"
                    Else
                        ' The stored node is only a key; the displayed name comes from the
                        ' matching entry in the link's AutoTextOptions.
                        entText = CType(lnk.AutoTextOptions.Item(AutotextType.Key), Velvotro.RegistryNode)
                        AutoText = entText.NodeName
                    End If
                Else
                    AutoText = "Autotekst"
                    chkAutoText.Checked = False
                End If
            End If
            ' Raised on every non-suppressed selection, also when the selection is Nothing.
            RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(m.SelectedItem))
            LockWindowUpdate(0)
        End If
    End Sub

    Private Sub tlbChapters_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbChapters.ItemClicked
        If isInitializing Then Exit Sub
        ' Only ToolStripButton items are added to this toolbar, so the implicit conversion holds.
        ' lnk comes from the tree's current selection, not from m.SelectedItem.
        Dim obBtn As System.Windows.Forms.ToolStripButton = eventArgs.ClickedItem
        Dim lnk As Velvotro.Link = CType(ctlTree.SelectedItem, Velvotro.Link)
        Dim entNode As Velvotro.IEntity
        Dim b As Boolean
        Select Case obBtn.Name
            Case "NEWCHAPTER"
                b = True
                ' Three cases: with no selection, a child of the root is created with the editor's
                ' role. A top-level selection creates a child of the root with the selected link's
                ' role and numbering on. A nested selection creates a sibling under its parent
                ' link that inherits the parent's AutoNumbered and passes the WorkDescr root
                ' parent.
                If lnk Is Nothing Then
                    entNode = m.RootEntity.CreateChild(m.RoleType, Nothing)
                Else
                    If lnk.ParentLink Is Nothing Then
                        entNode = m.RootEntity.CreateChild(lnk.RoleType, Nothing)
                    Else
                        Dim rt As Object
                        rt = lnk.RootParent(GetType(Velvotro.WorkDescr))
                        entNode = lnk.ParentLink
                        b = entNode.AutoNumbered
                        entNode = entNode.CreateChild(lnk.RoleType, rt)
                    End If
                End If
                entNode.AutoNumbered = b
                ' Selecting the new entity moves the editor onto it through the tree's selection
                ' handling.
                ctlTree.SelectedItem = CType(entNode, NodeLib.INode)

            Case "NEWSUBCHAPTER"
                ' Creates a child of the selected link with the same role and copies the link's
                ' AutoNumbered. With no selection nothing happens.
                entNode = lnk
                If Not entNode Is Nothing Then
                    b = entNode.AutoNumbered
                    entNode = entNode.CreateChild(lnk.RoleType, Nothing)
                    entNode.AutoNumbered = b
                    ctlTree.SelectedItem = CType(entNode, NodeLib.INode)
                End If

            Case "DELETECHAPTER"
                ' Precondition: a selection exists; the toolbar keeps this button disabled when
                ' m.SelectedItem is Nothing. Clearing the flag lets UpdateBuildingParts add
                ' building-part links again.
                If lnk.IsBuildingPartLink Then
                    mBuildingPartsExpanded = False
                End If
                GlobalAction(lnk, Velvotro.Enums.enmVelvotroFunctions.VELVOTRO_INFO_DELETEENTITY)
                ' After the delete, the first item is selected if the tree is left without a
                ' selection, and the owner is told which link went away.
                If ctlTree.SelectedItem Is Nothing Then ctlTree.SelectFirstItem()
                RaiseEvent LinkDeleted(Me, New LinkDeletedEventArgs(lnk))

            Case "DELETESUBCHAPTERS"

            Case "MOVEUP"
                ' The model moves first. A top-level link is moved by the tree itself; a nested
                ' one has its parent branch redrawn instead. The parentheses pass lnk.Parent as a
                ' value, so a ByRef parameter could not write back into it.
                lnk.MoveUp()
                If lnk.Parent Is ctlTree.RootItem Then
                    ctlTree.MoveUp()
                Else
                    ctlTree.mDesktop_RedrawItem((lnk.Parent), False, False, False, True, True, "")
                End If
                p_UpdateToolbar()

            Case "MOVEDOWN"
                lnk.MoveDown()
                If lnk.Parent Is ctlTree.RootItem Then
                    ctlTree.MoveDown()
                Else
                    ctlTree.mDesktop_RedrawItem((lnk.Parent), False, False, False, True, True, "")
                End If
                p_UpdateToolbar()

            Case "MOVELEFT"
                ' Reselecting the link refreshes the tree position and the move buttons for its
                ' new place.
                lnk.MoveToParent()
                ctlTree.SelectedItem = lnk
                p_UpdateToolbar()

            Case "EXPORTDISP"
                MsgBox("Ej implementeret endnu. Vil blive brugt til at eksporterer kapitel struktur til fil (for genbrug af disposition uden kapitel indhold)", vbInformation)

            Case "IMPORTDISP"
                MsgBox("Ej implementeret endnu. Vil blive brugt til at importere kapitel struktur fra fil (for bla auto-generering af kapitel strukt for arbejdsbeskrivelser)", vbInformation)

            Case "EXPANDCOLLAPSE"
                ' The button's checked state decides between expanding and collapsing everything.
                If obBtn.Checked Then
                    ctlTree.ExpandAll()
                Else
                    ctlTree.CollapseAll()
                End If

            Case "STARTAUTONUM"
                ctlTree.AutoNumerate()

        End Select
    End Sub

    Private Sub UserControl_InitProperties()
        ' Default role.
        m.RoleType = "RL_DOCCHAPTER"
    End Sub

    Private Sub UserControl_ReadProperties()
        ' The image indexes below refer to the list returned by InitToolbarImages. The Name of
        ' each button is the key that p_UpdateToolbar and tlbChapters_ButtonClick use, and the
        ' order of addition fixes the item indexes (NEWCHAPTER is 0).
        tlbChapters.ImageList = InitToolbarImages()

        With tlbChapters.Items
            Dim btn As New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "NEWCHAPTER"
            btn.ToolTipText = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 245))
            btn.Image = tlbChapters.ImageList.Images(16)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "NEWSUBCHAPTER"
            btn.ToolTipText = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 246))
            btn.Image = tlbChapters.ImageList.Images(17)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "DELETECHAPTER"
            btn.ToolTipText = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 247))
            btn.Image = tlbChapters.ImageList.Images(18)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "DELETESUBCHAPTERS"
            btn.Image = tlbChapters.ImageList.Images(18)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "MOVEUP"
            btn.ToolTipText = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 248))
            btn.Image = tlbChapters.ImageList.Images(19)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "MOVEDOWN"
            btn.ToolTipText = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 249))
            btn.Image = tlbChapters.ImageList.Images(20)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "MOVELEFT"
            btn.ToolTipText = NOAMP(My.Resources.Resources.RES_MOVE_LEFT)
            btn.Image = tlbChapters.ImageList.Images(34)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "EXPORTDISP"
            btn.ToolTipText = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 249))
            btn.Image = tlbChapters.ImageList.Images(22)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "IMPORTDISP"
            btn.ToolTipText = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 249))
            btn.Image = tlbChapters.ImageList.Images(23)
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "EXPANDCOLLAPSE"
            btn.ToolTipText = "Ekspander eller kollaps struktur"
            btn.Image = tlbChapters.ImageList.Images(32)
            btn.CheckOnClick = True
            .AddRange(New ToolStripItem() {btn})

            btn = New ToolStripButton
            btn.DisplayStyle = ToolStripItemDisplayStyle.Image
            btn.Name = "STARTAUTONUM"
            btn.ToolTipText = My.Resources.Resources.RES_START_AUTONUM
            btn.Image = tlbChapters.ImageList.Images(9)
            .AddRange(New ToolStripItem() {btn})

            ' All buttons are shown first; then the three that have no working action are hidden.
            For Each btn In tlbChapters.Items
                btn.Visible = True
            Next btn

            .Item("DELETESUBCHAPTERS").Visible = False
            .Item("EXPORTDISP").Visible = False
            .Item("IMPORTDISP").Visible = False

        End With
        tlbChapters.PerformLayout()

        ' RoleType goes through its setter, so toolbar placement and the RoleTypeChange event
        ' follow the stored role.
        chkAutoText.Checked = My.Settings.ctlChapterEdit2_AutoTextChecked
        RoleType = My.Settings.ctlChapterEdit2_RoleType
        ' Called explicitly because setting Checked raises CheckedChanged only when the value
        ' actually changes, and the panel and caption must be set either way.
        chkAutoText_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub UserControl_WriteProperties()
        ' Stores the two values that UserControl_ReadProperties restores.
        My.Settings.ctlChapterEdit2_RoleType = Me.RoleType
        My.Settings.ctlChapterEdit2_AutoTextChecked = chkAutoText.Checked
    End Sub

    Public Sub SetRootEntity(ByVal refEntity As Velvotro.IEntity, Optional ByVal strNewRole As String = "", Optional ByVal NotBuildPart As Boolean = True)
        Dim WithVar1 As ctlTree

        ' NotBuildPart is updated only together with a role.
        If Len(strNewRole) > 0 Then
            m.NotBuildPart = NotBuildPart
            ' The setter calls SetRootEntity with the current root and no role, so this does not
            ' recurse.
            Me.RoleType = strNewRole
        End If
        ' When a role change already rebuilt the same root, this exits. For example,
        ' SetRootEntity(w, "RL_CHAPTER") on an editor showing w in RL_DOCCHAPTER rebuilds through
        ' the RoleType setter, and then w Is m.RootEntity here.
        If refEntity Is m.RootEntity Then Exit Sub
        WithVar1 = ctlTree
        ' Init stays set while the tree is reconfigured and its root is replaced, so the selection
        ' events this causes are ignored until the explicit call at the end.
        m.Init = True
        m.RootEntity = refEntity
        mBuildingPartsExpanded = False
        WithVar1.RoleType = RoleType
        WithVar1.ShowIcons = True
        WithVar1.ControlEnabled = ControlEnabled

        m.ShowSplit = False
        m.ShowToolbar = False
        Select Case m.RoleType
            Case "RL_DOCCHAPTER"
                WithVar1.ShowRootLines = True
                WithVar1.ShowRoot = False
                m.ShowToolbar = ControlEnabled
                ' The split panel is offered only in the RL_DOCCHAPTER role and only when the
                ' project user's security level is chief user.
                If (Not m.RootEntity Is Nothing) Then m.ShowSplit = (m.RootEntity.Project.ProjectUser.SecurityLevel = KernelData.Enums.enmAccessCredentials.ACCESS_CHIEF_USER)
            Case "RL_CHAPTER"
                WithVar1.ShowRootLines = True
                WithVar1.ShowRoot = False
                m.ShowToolbar = True
                m.ShowSplit = False
            Case Else
                WithVar1.ShowRootLines = False
                WithVar1.ShowRoot = False
                m.ShowToolbar = False
                m.ShowSplit = False
        End Select
        tlbChapters.Visible = m.ShowToolbar
        ' The auto-text panel stays collapsed for TortalinDescription roots, when the split is off, or
        ' when the checkbox is cleared.
        SplitContainer1.Panel2Collapsed = Not m.ShowSplit Or (TypeOf m.RootEntity Is Velvotro.TortalinDescription) Or Not chkAutoText.Checked
        chkAutoText.Enabled = (Not TypeOf m.RootEntity Is Velvotro.TortalinDescription)
        Me.Invalidate()
        If Not m.RootEntity Is Nothing Then
            WithVar1.RootItem = CType(MACRO_LINKENTITY(m.RootEntity), NodeLib.INode)
        Else
            WithVar1.RootItem = Nothing
        End If
        WithVar1.UsedWithEditor = True
        m.Init = False
        ' A Work gets its building-part links either at once, when the desktop setting prefetches
        ' them, or on the first expansion of the tree's building-part root.
        If TypeOf refEntity Is Velvotro.Work Then
            If Velvotro.Desktop.DefaultInstance.Settings.PrefetchBuildingParts Then 'Build Eagerly
                UpdateBuildingParts(refEntity)
            Else
                AddHandler Me.ctlTree.BuildingPartRootExpanded, AddressOf BuildingPartsExpanded
            End If

        End If
        If Not refEntity Is Nothing Then
            WithVar1.SelectFirstItem()
            p_UpdateToolbar()
        End If
        WithVar1 = Nothing
        ' Runs the selection handler by hand so that the chapter-info panel, the caption, the
        ' toolbar and ItemSelected reflect the new root's selection, which was ignored while Init
        ' was set.
        ctlTree_ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(ctlTree.SelectedItem()))
    End Sub

    Private Property AutoText() As String
        Get
            ' While the box is checked the getter returns the fixed caption; otherwise it returns
            ' the last stored name. The setter always stores the name but shows it only when the
            ' box is unchecked.
            If chkAutoText.Checked Then
                AutoText = "Autotekst"
            Else
                AutoText = mAutoText
            End If
        End Get
        Set(ByVal strValue As String)
            mAutoText = strValue
            If Not chkAutoText.Checked Then chkAutoText.Text = mAutoText
        End Set
    End Property

    Private Sub chkAutoText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoText.CheckedChanged
        If isInitializing Then Exit Sub
        ' Same collapse rule as in SetRootEntity. For example, with ShowSplit True, a Work root
        ' and the box checked, all three terms are False and the panel opens.
        SplitContainer1.Panel2Collapsed = Not m.ShowSplit Or (TypeOf m.RootEntity Is Velvotro.TortalinDescription) Or Not chkAutoText.Checked
        chkAutoText.Text = AutoText
    End Sub

    Private Function FindAttachedBuildingParts(ByVal refEntity As Velvotro.IEntity) As Velvotro.Entities
        'Returns the child entities of the work descriotion sitting in the chapters as link buildingparts
        'The result must be of one of the types in the array as the procdure tries to match against all descriptions
        Dim aryDescrType As Object = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}
        Dim sameWork As Boolean = True

        Dim List As Velvotro.Entities

        Dim proj As Velvotro._IQueryObject
        proj = refEntity.Project

        Dim query As Velvotro.Query
        Dim tp As Velvotro.RegistryNode
        Dim types As List(Of Velvotro.RegistryNode)

        ' The named DOCSEARCH query is used inside PushState and PopState, its results are read
        ' before PopState, and the query is deleted afterwards.
        query = proj.QueryObject("DOCSEARCH")

        types = New List(Of Velvotro.RegistryNode)

        With query
            .PushState()

            ' For a Work, the search is limited to that work's GUID; otherwise it is not limited
            ' to a work.
            If TypeOf (refEntity) Is Velvotro.Work And sameWork Then
                .SearchWorkGUID = refEntity.EntityGUID
            Else
                .SearchWorkGUID = ""
            End If

            ' Revision entities match only revision statuses; for example, STATUS_REVISION_DRAFT
            ' searches STATUS_REVISION and STATUS_REVISION_DRAFT. All others match STATUS_DRAFT
            ' and STATUS_OK.
            If refEntity.StatusType.Key = "STATUS_REVISION" Or refEntity.StatusType.Key = "STATUS_REVISION_DRAFT" Then
                .StatusTypes.Add(refEntity.DataBase.RegistryNodes.Item("STATUS_REVISION"))
                .StatusTypes.Add(refEntity.DataBase.RegistryNodes.Item("STATUS_REVISION_DRAFT"))
            Else
                .StatusTypes.Add(refEntity.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
                .StatusTypes.Add(refEntity.DataBase.RegistryNodes.Item("STATUS_OK"))
            End If

            If .SelectableEntityTypes Is Nothing Then
                types = Nothing
            Else
                For Each tp In .SelectableEntityTypes
                    types.Add(tp)
                Next
            End If

            .Initialize(False, True, aryDescrType, False)

            .Search()


            List = query.ResultEntities

            .PopState()
        End With

        proj.DeleteQuery("DOCSEARCH")

        FindAttachedBuildingParts = List
    End Function

    ''' <summary>
    ''' Handler for the tree's BuildingPartRootExpanded event, attached in SetRootEntity when
    ''' building parts are not prefetched; the flag makes only the first expansion do the work.
    ''' </summary>
    Private Sub BuildingPartsExpanded()
        If Not mBuildingPartsExpanded Then
            UpdateBuildingParts(m.RootEntity)
            mBuildingPartsExpanded = True
        End If
    End Sub

    Private Sub UpdateBuildingParts(ByVal refEntity As Velvotro.IEntity)

        'conditions
        If mBuildingPartsExpanded Then
            Exit Sub
        End If

        'locals
        Dim lnkTemp As Velvotro.Link
        Dim newLink As Velvotro.Link
        Dim newEntity As Velvotro.IEntity
        Dim x As Integer


        ' Precondition: refEntity must be a Work, otherwise the CType conversions fail. Chapters
        ' is indexed from 1 to Count.
        If Not CType(refEntity, Velvotro.Work).Chapters Is Nothing Then

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            LockWindowUpdate(Me.Handle)

            For x = 1 To (CType(refEntity, Velvotro.Work)).Chapters.Count


                lnkTemp = (CType(refEntity, Velvotro.Work)).Chapters.Item(x)

                ' The document search is run again for every building-part chapter, and each
                ' result is linked under that chapter.
                If lnkTemp.IsBuildingPartLink Then

                    Dim l As Velvotro.Entities
                    l = FindAttachedBuildingParts(refEntity)
                    For Each newEntity In l
                        ' The found description takes on the work's edit mode before it is linked.
                        newEntity.EditMode = refEntity.EditMode

                        'create new links for every building part (each attached description)
                        refEntity.BaseEntity.x_DisableEvents()
                        ' Wraps the child entity of the description's first RL_WORKDESCR child in
                        ' an RL_CHAPTER link under the chapter link, while the work's base entity
                        ' has its events switched off. The branch is then added to the tree under
                        ' the chapter's key.
                        newLink = Velvotro.Link.CreateLinkWrapper(m.RootEntity, newEntity.Children("RL_WORKDESCR").Item(1).ChildEntity, lnkTemp.LinkGUID, "RL_CHAPTER", 0, lnkTemp, False)
                        refEntity.BaseEntity.x_EnableEvents()

                        ctlTree.p_CreateBranch(newLink, lnkTemp.Key, 0, Nothing)

                    Next newEntity

                    ctlTree.ctlTree_Renamed.Visible = True
                End If
            Next x

            LockWindowUpdate(0)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End If

        ' Set even when the work has no chapters, so later calls do nothing until SetRootEntity or
        ' the deletion of a building-part chapter clears it.
        mBuildingPartsExpanded = True
        Exit Sub
    End Sub

    ''' <summary>
    ''' Argument for UpdateVisuals: the link whose visuals the owner should refresh.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("UpdateVisualsEventArgs_NET.UpdateVisualsEventArgs")> _
    Public NotInheritable Class UpdateVisualsEventArgs
        Inherits System.EventArgs
        Public refItem As Velvotro.Link
        Public Sub New(ByVal refItem As Velvotro.Link)
            MyBase.New()
            Me.refItem = refItem
        End Sub
    End Class

    ''' <summary>
    ''' Argument for ItemAction: the tree node and the action passed on from the tree.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
    Public NotInheritable Class ItemActionEventArgs
        Inherits System.EventArgs
        Public refItem As NodeLib.INode
        Public dwAction As Velvotro.Enums.enmVelvotroFunctions
        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
            MyBase.New()
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class

    ''' <summary>
    ''' Argument for ItemSelected: the new m.SelectedItem, which may be Nothing.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemSelectedEventArgs_NET.ItemSelectedEventArgs")> _
    Public NotInheritable Class ItemSelectedEventArgs
        Inherits System.EventArgs
        Public refItem As Velvotro.Link
        Public Sub New(ByVal refItem As Velvotro.Link)
            MyBase.New()
            Me.refItem = refItem
        End Sub
    End Class

    ''' <summary>
    ''' Argument for LinkDeleted: the link that was deleted.
    ''' </summary>
    Public Class LinkDeletedEventArgs
        Inherits System.EventArgs
        Public refItem As Velvotro.Link
        Public Sub New(ByVal refItem As Velvotro.Link)
            MyBase.New()
            Me.refItem = refItem
        End Sub
    End Class
End Class
