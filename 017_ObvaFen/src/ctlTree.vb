' Shows a hierarchy of NodeLib.INode items in the inner TreeView ctlTree_Renamed. Each item's
' children come from SubNodes(RoleType), and each TreeNode keeps its item in Tag and its item Key
' in Name, so nodes can be found again with Nodes.Find. Setting RootItem clears and rebuilds the
' whole tree. The desktop's RedrawItem event, subscribed at construction, refreshes single nodes
' or subtrees, and expanding a node lazily loads the next level. The flag m.Init is raised while
' the control changes the tree itself, so the select, collapse and expand handlers neither raise
' ItemSelected nor write Link.Expanded back, and drag and drop carries its source and target
' between handlers in the m fields.
Partial Friend Class ctlTree
	''' <summary>
	''' InitializeComponent must run before UserControl_ReadProperties, which sets ImageList and
	''' ShowRootLines on the inner tree view; the constructor also subscribes to the desktop's
	''' RedrawItem event.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' The subscription lasts until DetachFromDesktop; until then the desktop event keeps a
		' reference to this control and calls mDesktop_RedrawItem on every redraw request.
		UserControl_Initialize()
		UserControl_ReadProperties()
	End Sub

    Public Event ShowRootChange()
    Public Event AutoUpdateChange()
    Public Event RoleTypeChange()
    Public Event ShowRootLinesChange()
    Public Event ShowBorderChange()
    Public Event ControlEnabledChange()
    Public Event ShowIconsChange()
    ''' <summary>
    ''' Raised by mDesktop_RedrawItem when the item to redraw is the current root, before any
    ''' rebuild.
    ''' </summary>
    Public Event ReDrawRoot()

    ''' <summary>
    ''' Raised both when a building part Link node is expanded by the user and when such a node is
    ''' selected.
    ''' </summary>
    Public Event BuildingPartRootExpanded()

    ''' <summary>
    ''' Backing state for the public properties plus drag-and-drop and rebuild bookkeeping shared
    ''' between the event handlers.
    ''' </summary>
    Private Structure udtCtlTree
        Dim RootItem As NodeLib.INode
        Dim RoleType As String
        Dim ControlEnabled As Boolean
        Dim ShowRoot As Boolean
        Dim ShowIcons As Boolean
        Dim ShowRootLines As Boolean
        ''' <summary>
        ''' DropProject and DropLink are set by DragOver only when the node under the cursor accepts
        ''' the drop, and DragDrop acts on them and resets them.
        ''' </summary>
        Dim DropProject As Velvotro.Project
        Dim DropLink As Velvotro.Link
        ''' <summary>
        ''' Set by ItemDrag for the duration of DoDragDrop, so DragOver and DragDrop, which run
        ''' inside that call, can tell that a Link is being dragged from this tree.
        ''' </summary>
        Dim DropSource As Object
        ''' <summary>
        ''' True while the control itself changes selection or expansion; AfterSelect, AfterCollapse
        ''' and AfterExpand check it to tell user actions from programmatic ones.
        ''' </summary>
        Dim Init As Boolean
        Dim ShowBorder As Boolean
        Dim AutoUpdate As Boolean
        ''' <summary>
        ''' Expanded flags of the top-level nodes, keyed by item Key, saved at the start of a
        ''' RootItem rebuild and read by KeyExpanded; it is Nothing at all other times.
        ''' </summary>
        Dim ExpandedStatus As Collection
    End Structure
    Private m As udtCtlTree
    ''' <summary>
    ''' Set when the tree view loses focus and cleared by the next node mouse click.
    ''' </summary>
    Private mLostFocus As Boolean
    Private mUsedWithEditor As Boolean

    ''' <summary>
    ''' Exposed through AllowAutoEnumerate; ctlTree_NodeClick forces it to False while its
    ''' ItemSelected handlers run, then restores it.
    ''' </summary>
    Private mAllowAutoEnumerate As Boolean = False
    ''' <summary>
    ''' Predicate that p_CreateBranchWithoutDraw calls with the parent TreeNode before adding a
    ''' child; returning False skips that child and its whole subtree.
    ''' </summary>
    Public WriteOnly Property SetExpandNode() As Func(Of TreeNode, Boolean)
        Set(ByVal value As Func(Of TreeNode, Boolean))
            mExpandNode = value
        End Set
    End Property

    ''' <summary>
    ''' The default accepts every parent, so branches are built to their full depth.
    ''' </summary>
    Private mExpandNode As Func(Of TreeNode, Boolean) = Function(refNode As TreeNode) As Boolean
                                                            Return True
                                                        End Function

    ''' <summary>
    ''' Win32 WM_SETREDRAW message number, for use with the SendMessage declaration below.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11
    Private Declare Auto Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

#Region "Events"


    Public Event ItemSelected(ByVal Sender As Object, ByVal e As ctlTree.ItemSelectedEventArgs)
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ctlTree.ItemActionEventArgs)
    Public Event FilesDropped(ByVal Sender As Object, ByVal e As FilesDroppedEventArgs)
    Public Event DblClick(ByVal Sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised by p_addNode before each node is created; a handler sets the ByRef show to False to
    ''' leave that item, and its subtree, out of the tree.
    ''' </summary>
    Public Event ShowNode(ByVal node As NodeLib.INode, ByRef show As Boolean)

#End Region
    ''' <summary>
    ''' Counterpart of UserControl_Initialize; it removes the desktop RedrawItem handler so the
    ''' desktop stops calling into this control.
    ''' </summary>
    Public Sub DetachFromDesktop()
        RemoveHandler Velvotro.Desktop.DefaultInstance.RedrawItem, AddressOf mDesktop_RedrawItem
    End Sub
    Public Property AllowAutoEnumerate() As Boolean
        Get
            Return mAllowAutoEnumerate
        End Get
        Set(ByVal Value As Boolean)
            mAllowAutoEnumerate = Value
        End Set
    End Property

    Private mShowProgress As Boolean = False

    ''' <summary>
    ''' When True, branch building and lazy expansion report status text and percent through the
    ''' desktop's x_Process* methods.
    ''' </summary>
    Public Property ShowProgress() As Boolean
        Get
            Return mShowProgress
        End Get
        Set(ByVal AutoNum As Boolean)
            mShowProgress = AutoNum
        End Set
    End Property

    Public Property UsedWithEditor() As Boolean
        Get
            Return mUsedWithEditor
        End Get
        Set(ByVal Value As Boolean)
            mUsedWithEditor = Value
        End Set
    End Property

    ''' <summary>
    ''' AutoUpdate, ShowBorder and ControlEnabled only store the value, and each raises its change
    ''' event on every set, even when the value is unchanged.
    ''' </summary>
    Public Property AutoUpdate() As Boolean
        Get
            AutoUpdate = m.AutoUpdate
        End Get
        Set(ByVal Value As Boolean)
            m.AutoUpdate = Value
            RaiseEvent AutoUpdateChange()
        End Set
    End Property

    Public Property ShowBorder() As Boolean
        Get
            ShowBorder = m.ShowBorder
        End Get
        Set(ByVal Value As Boolean)
            m.ShowBorder = Value
            RaiseEvent ShowBorderChange()
        End Set
    End Property

    Public Property ControlEnabled() As Boolean
        Get
            ControlEnabled = m.ControlEnabled
        End Get
        Set(ByVal Value As Boolean)
            m.ControlEnabled = Value
            RaiseEvent ControlEnabledChange()
        End Set
    End Property

    ''' <summary>
    ''' A different role changes what SubNodes returns, so a change rebuilds the tree by reassigning
    ''' the current root; the change event is raised even without a change.
    ''' </summary>
    Public Property RoleType() As String
        Get
            RoleType = m.RoleType
        End Get
        Set(ByVal Value As String)
            If m.RoleType <> Value Then
                m.RoleType = Value
                RootItem = m.RootItem
            End If
            RaiseEvent RoleTypeChange()
        End Set
    End Property

    ''' <summary>
    ''' When True the root item itself becomes the single top node; when False its role subnodes
    ''' become the top-level nodes, so a change needs a rebuild.
    ''' </summary>
    Public Property ShowRoot() As Boolean
        Get
            ShowRoot = m.ShowRoot
        End Get
        Set(ByVal Value As Boolean)
            If m.ShowRoot <> Value Then
                m.ShowRoot = Value
                RootItem = m.RootItem
            End If
            RaiseEvent ShowRootChange()
        End Set
    End Property

    ''' <summary>
    ''' The image list is loaded only the first time icons are enabled outside the designer. The
    ''' tree is rebuilt because icon indexes are assigned only when p_DrawTreeNode draws a node.
    ''' </summary>
    Public Property ShowIcons() As Boolean
        Get
            ShowIcons = m.ShowIcons
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m.ShowIcons Then
                m.ShowIcons = Value
                If m.ShowIcons AndAlso Me.DesignMode = False AndAlso Me.ctlTree_Renamed.ImageList Is Nothing Then
                    Me.ctlTree_Renamed.ImageList = InitSmallNodeImages()
                End If
                RootItem = m.RootItem
            End If
            RaiseEvent ShowIconsChange()
        End Set
    End Property

    ''' <summary>
    ''' Only mirrors the value onto the tree view; unlike the other display switches it does not
    ''' rebuild the tree.
    ''' </summary>
    Public Property ShowRootLines() As Boolean
        Get
            ShowRootLines = m.ShowRootLines
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m.ShowRootLines Then
                m.ShowRootLines = Value
                If m.ShowRootLines Then
                    Me.ctlTree_Renamed.ShowRootLines = True
                Else
                    Me.ctlTree_Renamed.ShowRootLines = False
                End If
            End If
            RaiseEvent ShowRootLinesChange()
        End Set
    End Property

    ''' <summary>
    ''' The setter saves expansion state, clears the tree, builds new branches and restores
    ''' expansion, all with m.Init raised so the handlers stay quiet. For example, with ShowRoot
    ''' False and a root having two role subnodes, two top-level branches are built at level 1.
    ''' </summary>
    Public Property RootItem() As NodeLib.INode
        Get
            RootItem = m.RootItem
        End Get
        Set(ByVal Value As NodeLib.INode)
            m.Init = True
            'Save existing tstate
            m.ExpandedStatus = New Collection
            ' Only top-level nodes are saved; Name holds the item Key, so p_DrawTreeNode can look
            ' the flag up by key when the same item is drawn again.
            For Each refTreeNode As TreeNode In Me.ctlTree_Renamed.Nodes
                m.ExpandedStatus.Add(refTreeNode.IsExpanded, refTreeNode.Name)
            Next refTreeNode
            ' Clean up
            With Me.ctlTree_Renamed
                .Nodes.Clear()
                ' Full-row selection is enabled only for the RL_CHAPTER role and is re-evaluated
                ' on every rebuild.
                .FullRowSelect = Me.RoleType = "RL_CHAPTER"

            End With

            m.RootItem = Value
            ' Rebuild
            Dim refNode As NodeLib.INode
            If Value IsNot Nothing Then
                If Not m.ShowRoot Then
                    If Value.SubNodes(Me.RoleType) IsNot Nothing Then
                        For Each refNode In Value.SubNodes(Me.RoleType)
                            ' Level 1 starts automatic expansion: p_CreateBranchWithoutDraw
                            ' expands non-Link nodes at levels 1 to 3, so the top three levels
                            ' open and level 4 stays collapsed.
                            p_CreateBranch(refNode, "", 1)
                        Next refNode
                    End If
                Else
                    p_CreateBranch(Value, "", 1)
                End If
            End If

            ' Once cleared, KeyExpanded returns False for every key, so later redraws no longer
            ' restore the old state.
            m.ExpandedStatus = Nothing

            ' Expanding the first node fires AfterExpand with ignoreExpand False, which lazily
            ' loads the level below its children.
            EnsureFirstNodeExpanded()

            m.Init = False
        End Set
    End Property

    '''<summary>Get/set currently selected item</summary>
    Public Property SelectedItem() As NodeLib.INode
        Get
            ' Reads the item from the Tag of the selected TreeNode; with no selection it returns
            ' Nothing.
            Dim refTreeNode As TreeNode
            Dim refInode As NodeLib.INode
            refTreeNode = Me.p_TreeNode()
            If refTreeNode IsNot Nothing Then
                refInode = refTreeNode.Tag
            End If
            SelectedItem = refInode
        End Get
        Set(ByVal Value As NodeLib.INode)
            m.Init = True
            Dim tree As TreeNode
            If Value IsNot Nothing Then
                ' Searches every level by key; a key not in the tree yields Nothing, which clears
                ' the selection.
                tree = Me.p_TreeNode(Value.Key)
                Me.ctlTree_Renamed.SelectedNode = tree
                If tree IsNot Nothing Then
                    ' EnsureVisible may expand ancestors, and ignoreExpand keeps AfterExpand from
                    ' lazily loading them.
                    ignoreExpand = True
                    tree.EnsureVisible()
                    ignoreExpand = False
                End If
            Else
                Me.ctlTree_Renamed.SelectedNode = Nothing
            End If
            ' ItemSelected is raised even when the key was not found, and it carries what is
            ' actually selected, which may be Nothing. m.Init suppresses the duplicate event from
            ' AfterSelect.
            RaiseEvent ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(Me.SelectedItem))
            m.Init = False
        End Set
    End Property
    ''' <summary>
    ''' Raised from DragDrop when data offering the FileDrop format is dropped on a project with
    ''' write access; the raw data object is passed on for the handler to read.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("FilesDroppedEventArgs_NET.FilesDroppedEventArgs")> _
    Public NotInheritable Class FilesDroppedEventArgs
        Inherits EventArgs
        ''': Project dropped on
        Public refProject As Velvotro.Project
        ''': The files present in the dataobject returned by the OLE editor.
        Public refFiles As System.Windows.Forms.IDataObject

        Public Sub New(ByVal refProject As Velvotro.Project, ByVal refFiles As System.Windows.Forms.IDataObject)
            Me.refProject = refProject
            Me.refFiles = refFiles
        End Sub
    End Class
    ''' <summary>
    ''' Used for a double-click, with the item's DefaultAction, and for a right-click, with
    ''' LF_CONTEXTMENU.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
    Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs
        Public refItem As NodeLib.INode
        ''': Action initiated by user in tree
        Public dwAction As Velvotro.Enums.enmVelvotroFunctions

        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("ItemSelectedEventArgs_NET.ItemSelectedEventArgs")> _
    Public NotInheritable Class ItemSelectedEventArgs
        Inherits EventArgs
        ''': Item Selected in Tree
        Public refItem As NodeLib.INode

        Public Sub New(ByVal refItem As NodeLib.INode)
            Me.refItem = refItem
        End Sub
    End Class

    ''' <summary>
    ''' Moves the selected node one place among its siblings. It needs a selected node, and ind +
    ''' direction must stay within the sibling list for Insert to succeed. For example, moving down
    ''' from index 1 removes the node, so its old next sibling shifts to 1, and the node is
    ''' reinserted at 2, after that sibling.
    ''' </summary>
    Private Sub Move(ByVal direction As Integer)
        Dim parent As TreeNode
        Dim ownItem As NodeLib.INode
        Dim node As TreeNode = Me.ctlTree_Renamed.SelectedNode

        With node
            ownItem = .Tag
            parent = .Parent
            If parent Is Nothing Then
                Dim ind As Integer = Me.ctlTree_Renamed.Nodes.IndexOf(Me.ctlTree_Renamed.SelectedNode)
                Me.ctlTree_Renamed.Nodes.Remove(node)
                Me.ctlTree_Renamed.Nodes.Insert(ind + direction, node)
            Else
                Dim ind As Integer = parent.Nodes.IndexOf(Me.ctlTree_Renamed.SelectedNode)
                Me.ctlTree_Renamed.Nodes.Remove(node)
                parent.Nodes.Insert(ind + direction, node)
            End If
            ' Redraws the item by key to reapply its Tag, font, icon and expansion after
            ' reinsertion, then reselects the moved node.
            Me.RedrawItem(ownItem)
            Me.ctlTree_Renamed.SelectedNode = node
        End With
    End Sub

    Public Sub MoveUp()
        Me.Move(-1)
    End Sub

    Public Sub MoveDown()
        Me.Move(1)
    End Sub

    ''' <summary>
    ''' Only user collapses of Link nodes are recorded, so later rebuilds restore the Link collapsed
    ''' through its Expanded flag.
    ''' </summary>
    Private Sub ctlTree_AfterCollapse(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles ctlTree_Renamed.AfterCollapse
        Dim tree As TreeNode
        tree = eventArgs.Node
        If Not m.Init Then
            If TypeOf tree.Tag Is Velvotro.Link Then
                Dim refLink As Velvotro.Link
                refLink = CType(tree.Tag, Velvotro.Link)
                refLink.Expanded = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' DblClick is raised first with no event arguments. ItemAction then uses the item as sender
    ''' with its DefaultAction. SQL errors from the handlers are logged and reported, and any other
    ''' exception propagates.
    ''' </summary>
    Private Sub ctlTree_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ctlTree_Renamed.DoubleClick
        Dim refInode As NodeLib.INode
        Try
            refInode = Me.SelectedItem

            RaiseEvent DblClick(Me, Nothing)

            If refInode IsNot Nothing Then
                RaiseEvent ItemAction(refInode, New ctlTree.ItemActionEventArgs(refInode, refInode.DefaultAction))
            End If
        Catch ex As System.Data.SqlClient.SqlException
            modVelvotro.WriteLog(ex.ToString, Enums.enmLogGroup.LG_DATABASE)
            MessageBox.Show(My.Resources.RES_ERROR_DURING_SQLQUERY)
        End Try
    End Sub

    Private Sub ctlTree_AfterExpand(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles ctlTree_Renamed.AfterExpand
        Dim tree As TreeNode = eventArgs.Node

        ' Records the expansion on the Link only for user actions; programmatic expansions happen
        ' with m.Init set.
        If TypeOf tree.Tag Is Velvotro.Link AndAlso Not m.Init Then
            Dim refLink As Velvotro.Link
            Dim parent As NodeLib.INode
            refLink = CType(tree.Tag, Velvotro.Link)
            refLink.Expanded = True
            parent = CType(refLink, NodeLib.INode)
            If TypeOf parent Is Velvotro.Link AndAlso DirectCast(parent, Velvotro.Link).IsBuildingPartLink() Then
                RaiseEvent BuildingPartRootExpanded()
            End If
        End If

        ' Set while branches are built fully or selection is made visible, when loading would
        ' duplicate work.
        If ignoreExpand = True Then
            Exit Sub
        End If

        ' If any child already has children, this level counts as loaded and nothing more is done;
        ' okNo plays no part.
        Dim okNo As Integer = 0
        For Each item As TreeNode In tree.Nodes
            If item.Nodes.Count > 0 Then
                Exit Sub
            End If
        Next
        If ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessStart("Opdaterer træet...", True, 0)
        End If
        ' Loads one level below each child. For example, expanding A with children B and C, both
        ' empty, adds B's and C's role subnodes, so B and C gain expand glyphs without loading
        ' deeper levels.
        For Each refTreeNode As TreeNode In tree.Nodes
            Dim refInode As NodeLib.INode
            If ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Læser: " & refTreeNode.Text, Velvotro.Enums.enmMessageType.MT_PROGRESS)
            End If
            If ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_ResetPercent(0)
            End If

            Dim nodes As NodeLib.INodes = (CType(refTreeNode.Tag, NodeLib.INode)).SubNodes(RoleType)
            If refTreeNode.Nodes.Count = 0 AndAlso nodes IsNot Nothing Then
                For Each refInode In nodes
                    If ShowProgress Then
                        Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Læser: " & refInode.Name, Velvotro.Enums.enmMessageType.MT_PROGRESS)
                    End If
                    If ShowProgress Then
                        Velvotro.Desktop.DefaultInstance.x_IncreasePercent(1)
                    End If
                    ' Passing the parent TreeNode avoids a search by key, and p_addNode still
                    ' raises ShowNode for each child.
                    p_addNode(refInode, CType(refTreeNode.Tag, NodeLib.INode).Key, refTreeNode)
                Next refInode
            End If

        Next refTreeNode
        If ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Træet er opdateret", Velvotro.Enums.enmMessageType.MT_PROGRESS)
        End If
        If ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessPercent(100)
        End If
        If ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessEnd(True)
        End If
    End Sub
    Private Sub ctlTree_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlTree_Renamed.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.Enter Then
        ElseIf KeyCode = System.Windows.Forms.Keys.Delete Then
        End If
    End Sub

    Private Sub ctlTree_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ctlTree_Renamed.MouseDown
        ' MouseButtons values sit in the high word; dividing by &H100000 maps Left, Right and
        ' Middle (&H100000, &H200000, &H400000) to 1, 2 and 4, the VB6 button constants tested
        ' below.
        Dim Button As Short = eventArgs.Button \ &H100000
        ' Dividing the modifier keys by &H10000 maps Shift, Control and Alt to 1, 2 and 4.
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim refTreeNode As TreeNode

        refTreeNode = Me.ctlTree_Renamed.GetNodeAt(eventArgs.X, eventArgs.Y)
        If Button And Microsoft.VisualBasic.Compatibility.VB6.MouseButtonConstants.RightButton Then
            ' In editor mode a right-clicked Link is flagged to offer its open-in-new-panel
            ' context menu item.
            If UsedWithEditor AndAlso refTreeNode IsNot Nothing Then
                If TypeOf refTreeNode.Tag Is Velvotro.Link Then
                    CType(refTreeNode.Tag, Velvotro.Link).DisplaysOpenInNewPanelContextMenuItem = True
                End If
            Else
                If refTreeNode IsNot Nothing Then
                    ' The right-clicked node is not selected by this code, so ItemSelected carries
                    ' the currently selected item.
                    If Not refTreeNode.IsSelected Then
                        RaiseEvent ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(Me.SelectedItem))
                    End If
                Else
                    ' A right-click on empty space raises no context menu action.
                    Exit Sub
                End If
            End If
            ' The sender is the selected item, while the event arguments carry the item of the
            ' node under the mouse.
            RaiseEvent ItemAction(Me.SelectedItem, New ctlTree.ItemActionEventArgs(CType(refTreeNode.Tag, NodeLib.INode), Velvotro.Enums.enmVelvotroFunctions.LF_CONTEXTMENU))
        End If
    End Sub

    Private Sub ctlTree_NodeClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles ctlTree_Renamed.AfterSelect
        Dim refTreeNode As TreeNode
        Dim refInode As NodeLib.INode

        refTreeNode = eventArgs.Node
        ToolTip1.SetToolTip(Me.ctlTree_Renamed, "")
        If refTreeNode IsNot Nothing Then
            refInode = CType(refTreeNode.Tag, NodeLib.INode)
            If TypeOf refInode Is Velvotro.Database Then
                Dim refDatabase As Velvotro.Database
                refDatabase = CType(refInode, Velvotro.Database)
            Else
                ToolTip1.SetToolTip(Me.ctlTree_Renamed, "")
            End If
            If TypeOf refInode Is Velvotro.Link AndAlso DirectCast(refInode, Velvotro.Link).IsBuildingPartLink Then
                RaiseEvent BuildingPartRootExpanded()
            End If
        End If
        ' Programmatic selections are silent. For user selections AllowAutoEnumerate reads False
        ' inside the ItemSelected handlers and is restored afterwards.
        If Not m.Init Then
            Dim lastAutoNumerate As Boolean = mAllowAutoEnumerate
            mAllowAutoEnumerate = False
            RaiseEvent ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(Me.SelectedItem))
            mAllowAutoEnumerate = lastAutoNumerate
        End If
    End Sub

    Private Sub ctlTree_OLEDragDrop(ByVal sender As Object, ByVal args As System.Windows.Forms.DragEventArgs) Handles ctlTree_Renamed.DragDrop
        Try
            ' A drop on a project either forwards dropped files or pastes the desktop clipboard,
            ' which ItemDrag filled at drag start, and then clears that clipboard.
            If m.DropProject IsNot Nothing Then
                Cursor.Current = Cursors.Default
                Dim container As New List(Of String)(args.Data.GetFormats())
                If container.Contains("FileDrop") Then
                    RaiseEvent FilesDropped(Me, New FilesDroppedEventArgs(m.DropProject, args.Data))
                Else
                    Velvotro.Desktop.DefaultInstance.ClipboardData.Paste(m.DropProject, False, False)
                    Velvotro.Desktop.DefaultInstance.ClipboardData.Clear()
                End If
            End If
            ' A drop on a Link moves the dragged Link under it, which DragOver has already checked
            ' with CanMoveToParent.
            If m.DropLink IsNot Nothing And TypeOf m.DropSource Is Velvotro.Link Then
                Cursor.Current = Cursors.Default
                CType(m.DropSource, Velvotro.Link).MoveToParent(m.DropLink)
            End If
            ' The drop state is reset after every drop, so a later drag starts from a clean state.
            m.DropSource = Nothing
            m.DropProject = Nothing
            m.DropLink = Nothing
        Catch refException As System.Exception
            SHOWALERT(refException)
        End Try

    End Sub

    Private Sub ctlTree_OLEDragOver(ByVal sender As Object, ByVal args As System.Windows.Forms.DragEventArgs) Handles ctlTree_Renamed.DragOver
        Dim refProject As Velvotro.Project
        Dim refParentLink As Velvotro.Link
        Dim refTreeNode As TreeNode
        Dim refInode As NodeLib.INode

        'NOTE:  Unless Effect, DropProject og DropLink is set, the data cannot be dropped
        args.Effect = DragDropEffects.None
        m.DropProject = Nothing
        m.DropLink = Nothing

        refTreeNode = Me.ctlTree_Renamed.GetNodeAt(Me.PointToClient(New Point(args.X, args.Y)))

        If refTreeNode IsNot Nothing Then
            refTreeNode.EnsureVisible()

            refInode = CType(refTreeNode.Tag, NodeLib.INode)

            ' Selecting the node under the cursor fires AfterSelect, so ItemSelected follows the
            ' hover while m.Init is False.
            ctlTree_Renamed.Select()
            ctlTree_Renamed.SelectedNode = refTreeNode

            'All INodes that are not project (and root) cells can be used for dropping into
            If TypeOf refInode Is Velvotro.Project Then
                refProject = CType(refInode, Velvotro.Project)
                ' Only projects with write access accept a copy.
                If refProject.WriteAccess Then
                    m.DropProject = refProject
                    args.Effect = DragDropEffects.Copy
                End If
            End If
            ' A Link onto a Link is accepted only when the dragged Link reports it can move there;
            ' the effect shown is still Copy.
            If TypeOf refInode Is Velvotro.Link And TypeOf m.DropSource Is Velvotro.Link Then
                refParentLink = CType(refInode, Velvotro.Link)
                If CType(m.DropSource, Velvotro.Link).CanMoveToParent(refParentLink) Then
                    m.DropLink = refParentLink
                    args.Effect = DragDropEffects.Copy
                End If
            End If
            'Expand node
            If Not refTreeNode.IsExpanded And Not TypeOf m.DropSource Is Velvotro.Link Then
                refTreeNode.Expand()
            End If
        End If
    End Sub

    Private Sub ctlTree_OLEStartDrag(ByVal sender As Object, ByVal args As System.Windows.Forms.ItemDragEventArgs) Handles ctlTree_Renamed.ItemDrag
        If TypeOf args.Item Is TreeNode Then
            Me.ctlTree_Renamed.SelectedNode = args.Item
        End If
        If Me.ctlTree_Renamed.SelectedNode IsNot Nothing Then
            RaiseEvent ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(Me.SelectedItem))
            If TypeOf Me.SelectedItem Is Velvotro.IEntity Then
                ' Databases and projects cannot be dragged; any other entity is copied to the
                ' desktop clipboard, so a drop on a project can paste it.
                Select Case True
                    Case TypeOf Me.SelectedItem Is Velvotro.Database
                    Case TypeOf Me.SelectedItem Is Velvotro.Project
                    Case Else
                        m.DropSource = Me.SelectedItem
                        ' Then copy it to the clipboard
                        Velvotro.Desktop.DefaultInstance.ClipboardData.Copy(Me.SelectedItem)
                        ' Then do a real OLE drag-drop
                        Me.DoDragDrop(Me.SelectedItem, DragDropEffects.Copy Or DragDropEffects.Move)
                        ' The drag has ended, dropped or not, so its source is no longer in use.
                        m.DropSource = Nothing
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handler for desktop redraw requests; the flags choose how much to refresh. A root item with
    ''' a subtree redraw for this RoleType rebuilds everything. Any other item found by key gets its
    ''' name, icon or children refreshed.
    ''' </summary>
    Public Sub mDesktop_RedrawItem(ByRef refItem As NodeLib.INode, _
                                   ByVal fRedrawView As Boolean, _
                                   ByVal fRedrawName As Boolean, _
                                   ByVal fRedrawIcon As Boolean, _
                                   ByVal fRedrawToolbar As Boolean, _
                                   ByVal fRedrawSubTree As Boolean, _
                                   ByVal strRedrawRoleKey As String)
        Dim refSubItem As NodeLib.INode
        Dim refTreeNode As TreeNode
        Using timer As New Utility.NodeTimer()

            ' LISTONLY requests are meant for list views and are ignored here.
            If strRedrawRoleKey = "LISTONLY" Then
                Exit Sub
            End If

            ' A Link whose RootEntity MACRO_SAMEENTITY reports as different from this tree's root
            ' entity is ignored.
            If TypeOf refItem Is Velvotro.Link Then
                If m.RootItem IsNot Nothing Then
                    If TypeOf m.RootItem Is Velvotro.IEntity Then
                        If Not MACRO_SAMEENTITY(CType(refItem, Velvotro.Link).RootEntity, m.RootItem) Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Every early exit happens before BeginUpdate, so BeginUpdate and EndUpdate stay
            ' paired.
            Me.ctlTree_Renamed.BeginUpdate()
            If refItem Is m.RootItem Then
                RaiseEvent ReDrawRoot()
                If fRedrawSubTree And strRedrawRoleKey = RoleType Then
                    Me.RootItem = m.RootItem
                End If
            Else
                ' An item with no node in the tree is not refreshed.
                refTreeNode = Me.p_TreeNode(refItem.Key)
                If refTreeNode IsNot Nothing Then
                    If fRedrawName Then
                        refTreeNode.Text = refItem.Name
                    End If
                    If fRedrawIcon Then
                        refTreeNode.SelectedImageIndex = NodeIcon(refItem)
                        refTreeNode.ImageIndex = NodeIcon(refItem)
                    End If
                    ' Children are rebuilt from scratch with m.Init raised. Rebuilt branches use
                    ' level 0, which stays 0 in recursion, so they open only through Link.Expanded
                    ' and not through automatic level expansion.
                    If fRedrawSubTree Or fRedrawView Then
                        m.Init = True

                        Dim refNode As NodeLib.INode = Me.SelectedItem


                        Me.p_RemoveSubNodes(Me.p_TreeNode(refItem.Key))
                        Me.RedrawItem(refItem)

                        Dim reSelct As Boolean = False

                        If refItem.SubNodes(Me.RoleType) IsNot Nothing Then
                            For Each refSubItem In refItem.SubNodes(Me.RoleType)
                                If ShowProgress Then
                                    Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Læser: " & refSubItem.Name, Velvotro.Enums.enmMessageType.MT_PROGRESS)
                                End If
                                If ShowProgress Then
                                    Velvotro.Desktop.DefaultInstance.x_IncreasePercent(1)
                                End If
                                Me.p_CreateBranch(refSubItem, refItem.Key)
                            Next refSubItem
                        End If

                        refTreeNode.Expand()

                        ' The previous selection is restored if its key still exists; otherwise
                        ' the redrawn item is selected, and either way the setter raises
                        ' ItemSelected.
                        If refNode IsNot Nothing Then
                            If Me.p_TreeNode(refNode.Key) IsNot Nothing Then
                                If SelectedItem IsNot refNode Then
                                    Me.SelectedItem = refNode
                                End If
                                reSelct = True
                            End If

                        End If
                        If Not reSelct Then
                            Me.SelectedItem = refItem
                        End If
                        m.Init = False
                    End If
                End If
            End If

            Me.ctlTree_Renamed.EndUpdate()
        End Using
    End Sub

    ''' <summary>
    ''' Each Expand fires AfterExpand, which loads the next level before the loop walks the
    ''' children, so the recursion reaches the full depth of the hierarchy.
    ''' </summary>
    Public Sub Expand(ByVal node As TreeNode)
        node.Expand()
        For Each child As TreeNode In node.Nodes
            Expand(child)
        Next
    End Sub

    Public Sub ExpandAll()
        ' With m.Init raised, expanding everything does not write Link.Expanded.
        m.Init = True
        For Each refTreeNode As TreeNode In ctlTree_Renamed.Nodes
            Expand(refTreeNode)
        Next
        m.Init = False

        If Me.ctlTree_Renamed.SelectedNode IsNot Nothing Then
            Me.ctlTree_Renamed.SelectedNode.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Expanding the first top-level node also triggers its lazy load in AfterExpand.
    ''' </summary>
    Private Function EnsureFirstNodeExpanded()
        With Me.ctlTree_Renamed
            If .Nodes.Count > 0 Then
                If Not .Nodes.Item(0).IsExpanded Then
                    .Nodes.Item(0).Expand()
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Collapse(False) also collapses the descendants of each top-level node. Selection is cleared
    ''' silently under m.Init, then SelectFirstItem selects again and raises ItemSelected.
    ''' </summary>
    Public Sub CollapseAll()
        m.Init = True
        Me.ctlTree_Renamed.SelectedNode = Nothing
        For Each refTreeNode As TreeNode In Me.ctlTree_Renamed.Nodes
            refTreeNode.Collapse(False)
        Next refTreeNode
        m.Init = False

        SelectFirstItem()

    End Sub

    Sub UserControl_Initialize()
        AddHandler Velvotro.Desktop.DefaultInstance.RedrawItem, AddressOf mDesktop_RedrawItem

    End Sub

    ''' <summary>
    ''' RoleType, ShowRoot and ShowIcons are written to m directly to avoid rebuilds before a root
    ''' exists. ShowRootLines and ShowBorder go through their properties, so the tree view setting
    ''' and the change events apply.
    ''' </summary>
    Sub UserControl_ReadProperties()
        m.RoleType = My.Settings.RoleType
        m.ShowRoot = My.Settings.ShowRoot
        m.ShowIcons = My.Settings.ShowIcons
        m.ControlEnabled = My.Settings.ControlEnabled
        If Me.DesignMode = False And m.ShowIcons Then
            Me.ctlTree_Renamed.ImageList = InitSmallNodeImages()
        End If
        ShowRootLines = My.Settings.ShowRootLines
        ShowBorder = My.Settings.ShowBorder
        m.AutoUpdate = My.Settings.AutoUpdate

    End Sub

    ''' <summary>
    ''' Writes the seven display settings by name through late-bound WriteProperty calls on PropBag.
    ''' </summary>
    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        PropBag.WriteProperty("RoleType", Me.RoleType)
        PropBag.WriteProperty("ShowRoot", Me.ShowRoot)
        PropBag.WriteProperty("ShowIcons", Me.ShowIcons)
        PropBag.WriteProperty("ShowRootLines", Me.ShowRootLines)
        PropBag.WriteProperty("ControlEnabled", Me.ControlEnabled)
        PropBag.WriteProperty("ShowBorder", Me.ShowBorder)
        PropBag.WriteProperty("AutoUpdate", Me.AutoUpdate)
    End Sub

    ''' <summary>
    ''' Without a key it returns the selected node. With a key it returns the first node at any
    ''' depth whose Name equals it, or Nothing when there is none.
    ''' </summary>
    Private Function p_TreeNode(Optional ByRef vKey As Object = Nothing) As TreeNode
        Dim tn As TreeNode = Nothing

        If IsNothing(vKey) Then
            tn = Me.ctlTree_Renamed.SelectedNode
        ElseIf Me.ctlTree_Renamed.Nodes.Find(vKey, True).Length > 0 Then
            tn = Me.ctlTree_Renamed.Nodes.Find(vKey, True)(0)
        Else
            tn = Nothing
        End If

        p_TreeNode = tn
    End Function

    ''' <summary>
    ''' If removing the children took away the selected node, the selection falls back to the item
    ''' itself.
    ''' </summary>
    Public Sub RemoveSubNodes(ByVal refInode As NodeLib.INode)
        Dim refNode As NodeLib.INode
        refNode = Me.SelectedItem
        Me.p_RemoveSubNodes(Me.p_TreeNode(refInode.Key))
        If refNode IsNot Me.SelectedItem Then
            Me.SelectedItem = refInode
            RaiseEvent ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(refInode))
        End If
    End Sub

    Private Sub p_RemoveSubNodes(ByVal refTreeNode As TreeNode)
        If refTreeNode IsNot Nothing Then
            ' Removes depth first, always from the first child, until none remain. The child is
            ' removed from its own parent's collection, as Mono removes only a node of that one.
            Do While refTreeNode.GetNodeCount(False) > 0
                p_RemoveSubNodes(refTreeNode.FirstNode)
                refTreeNode.Nodes.Remove(refTreeNode.FirstNode)
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Changes only the displayed text of the selected node; the item's own name is not touched.
    ''' </summary>
    Public Sub SelectedItemNameChanged(ByVal strNewName As String)
        Dim refTreeNode As TreeNode
        refTreeNode = Me.p_TreeNode()
        If refTreeNode IsNot Nothing Then
            refTreeNode.Text = strNewName
        End If
    End Sub

    ''' <summary>
    ''' Strips a leading numbering prefix: a run of digits and dots followed by at least one space.
    ''' For example, "2.1 Walls" counts 3 digit and dot characters and 1 space, so Substring(4)
    ''' gives "Walls". "12Walls" has no space and stays unchanged, while "  Walls" loses its leading
    ''' spaces.
    ''' </summary>
    Private Function RemoveNum(ByVal name As String) As String
        Dim varChar() As Char = {"0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c, "."c}
        Dim varSpaceChar() As Char = {" "c}
        Dim varSaveChar As Object
        Dim selection As Integer
        Dim seperator As Object

        varSaveChar = 0
        selection = 0
        seperator = False

        For selection = 0 To name.Length - 1
            If name.IndexOfAny(varChar, selection) = selection Then
                varSaveChar += 1
            Else
                Exit For
            End If
        Next selection

        For selection = selection To name.Length - 1
            If name.IndexOfAny(varSpaceChar, selection) = selection Then
                varSaveChar += 1
                seperator = True
            Else
                Exit For
            End If
        Next selection
        RemoveNum = CStr(IIf(seperator, name.Substring(varSaveChar), name))
    End Function

    ''' <summary>
    ''' Renumbers chapter nodes (ET_CHAPTER, ET_STATICCHAPTER) whose AutoNumbered is set and whose
    ''' ancestors are numbered too, and strips old numbers from every other node. Each Tag must be
    ''' an IEntity.
    ''' </summary>
    Private Sub AutoNumerate_Loop(ByVal nodes As TreeNodeCollection, ByVal prefix As String, ByVal level As Integer, Optional ByVal parentAutoNum As Boolean = True)
        Dim number As Integer = 1
        Dim name As String
        Dim varAutoNum As Boolean
        Dim varEntityType As String
        Dim varNumbered As Boolean
        Dim varDontAutoNum As Boolean
        For Each refNode As TreeNode In nodes
            name = RemoveNum(refNode.Text)
            varAutoNum = True
            varEntityType = DirectCast(refNode.Tag, Velvotro.IEntity).BaseEntity.EntityType.Key
            varDontAutoNum = False
            varNumbered = False

            If varEntityType = "ET_CHAPTER" Or varEntityType = "ET_STATICCHAPTER" Then
                varAutoNum = (DirectCast(refNode.Tag, Velvotro.IEntity).BaseEntity.AutoNumbered AndAlso parentAutoNum)
                If varAutoNum Then
                    varNumbered = True
                    ' For example, the second top chapter becomes "2. Walls". Its first child
                    ' chapter gets prefix "2." and becomes "2.1 Doors", and a grandchild gets
                    ' "2.1.1 Frames".
                    If level = 0 Then
                        name = prefix & number.ToString() & ". " & name
                    Else
                        name = prefix & number.ToString() & " " & name
                    End If
                End If
                varDontAutoNum = True
            End If

            ' PROP_NAME is written back to the entity only when the text actually changes.
            If [String].Compare(refNode.Text, name) <> 0 Then
                DirectCast(refNode.Tag, Velvotro.IEntity).BaseEntity.Properties.Item("PROP_NAME").Value = name
                refNode.Text = name
            End If

            If refNode.Nodes.Count > 0 Then
                ' Only chapters extend the prefix. A non-numbered chapter still adds its current,
                ' unincremented number and passes False down, so its subtree is only stripped.
                AutoNumerate_Loop(refNode.Nodes, prefix & CStr(IIf(varDontAutoNum, number.ToString() & ".", "")), level + 1, varAutoNum)
            End If
            If varNumbered Then
                number += 1

            End If

        Next refNode
    End Sub

    Public Sub AutoNumerate()
        If Me.ctlTree_Renamed.Nodes.Count > 0 Then
            Me.ctlTree_Renamed.BeginUpdate()
            AutoNumerate_Loop(Me.ctlTree_Renamed.Nodes, "", 0, True)
            Me.ctlTree_Renamed.EndUpdate()
            ' Raising ItemSelected with Nothing and then with the current item makes listeners
            ' reload names that may have changed.
            RaiseEvent ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(Nothing))
            RaiseEvent ItemSelected(Me, New ctlTree.ItemSelectedEventArgs(Me.SelectedItem))
        End If
    End Sub

    Public Function SelectFirstItem() As Boolean
        Dim refNode As NodeLib.INode
        With Me.ctlTree_Renamed

            ' With ShowRoot the root is selected, otherwise the first role subnode at index 1.
            ' With neither, refNode stays Nothing and the selection is cleared.
            If m.RootItem IsNot Nothing Then
                If m.ShowRoot Then
                    refNode = m.RootItem
                ElseIf Not m.RootItem.SubNodes(Me.RoleType) Is Nothing Then
                    If m.RootItem.SubNodes(Me.RoleType).Count > 0 Then
                        refNode = m.RootItem.SubNodes(Me.RoleType)(1)
                    End If
                End If
            End If
        End With
        Me.SelectedItem = refNode
    End Function

    Private Function KeyExpanded(ByVal strKey As String) As Boolean
        ' A missing key, or a Nothing collection outside a rebuild, raises an error that is
        ' skipped, so the result stays False.
        On Error Resume Next
        KeyExpanded = m.ExpandedStatus(strKey)
    End Function

    ''' <summary>
    ''' Finds the item's node by key and redraws its Tag, font, icon and expansion.
    ''' </summary>
    Public Function RedrawItem(ByVal refInode As NodeLib.INode)
        p_DrawTreeNode(Me.p_TreeNode(refInode.Key), refInode)
    End Function

    Public Sub p_CreateBranch(ByVal refInode As NodeLib.INode, Optional ByRef ParentKey As String = "", Optional ByVal dwLevel As Integer = 0, Optional ByVal ParentNode As TreeNode = Nothing)
        p_CreateBranchWithoutDraw(refInode, ParentKey, dwLevel, ParentNode)
    End Sub

    ''' <summary>
    ''' Top-level nodes are added when ParentKey is empty. Otherwise the node goes under ParentNode,
    ''' or under the first node found with ParentKey. The node's Name is set to the item Key, and
    ''' Nothing is returned when ShowNode vetoes the item.
    ''' </summary>
    Private Function p_addNode(ByVal refInode As NodeLib.INode, Optional ByRef ParentKey As String = "", Optional ByVal ParentNode As TreeNode = Nothing) As TreeNode
        Dim refTreeNode As TreeNode
        Dim varShow As Boolean = True
        RaiseEvent ShowNode(refInode, varShow)
        If Not varShow Then Return Nothing
        If Len(ParentKey) = 0 Then
            refTreeNode = Me.ctlTree_Renamed.Nodes.Add(refInode.Key, refInode.Name)
        Else
            If ParentNode Is Nothing Then
                refTreeNode = Me.ctlTree_Renamed.Nodes.Find(ParentKey, True)(0).Nodes.Add(refInode.Key, refInode.Name)
            Else
                refTreeNode = ParentNode.Nodes.Add(refInode.Key, refInode.Name)
            End If
        End If
        p_DrawTreeNode(refTreeNode, refInode)
        Return refTreeNode
    End Function


    Public Sub p_CreateBranchWithoutDraw(ByVal refInode As NodeLib.INode, Optional ByRef ParentKey As String = "", Optional ByVal dwLevel As Integer = 0, Optional ByVal ParentNode As TreeNode = Nothing)
        If ParentNode IsNot Nothing AndAlso Not mExpandNode(ParentNode) Then
            Exit Sub
        End If
        Dim refTreeNode As TreeNode = p_addNode(refInode, ParentKey, ParentNode)
        ' Descent continues only when exactly one node has this key. A vetoed item (0 nodes) or an
        ' item already shown elsewhere (2 or more) stops there, which also ends recursion on items
        ' that contain themselves.
        If Not Me.ctlTree_Renamed.Nodes.Find(refInode.Key, True).Length = 1 Then
            Exit Sub
        End If
        Dim nodes As NodeLib.INodes = refInode.SubNodes(Me.RoleType)
        If nodes Is Nothing Then
            Exit Sub
        End If
        ' Recursively create branch
        If nodes.Count > 0 Then
            ' The percent is reset whenever there are subnodes, even with ShowProgress off.
            Velvotro.Desktop.DefaultInstance.x_ResetPercent(0)
        End If

        For Each refSubItem As NodeLib.INode In nodes

            If ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Læser: " & refSubItem.Name, Velvotro.Enums.enmMessageType.MT_PROGRESS)
            End If
            If ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_IncreasePercent(1)
            End If
            ' Level 0 stays 0 in recursion, so such branches never auto-expand; positive levels
            ' count down the depth.
            If dwLevel = 0 Then
                p_CreateBranchWithoutDraw(refSubItem, refInode.Key, , refTreeNode)
            Else
                p_CreateBranchWithoutDraw(refSubItem, refInode.Key, dwLevel + 1, refTreeNode)
            End If
        Next refSubItem
        ' Expand
        If dwLevel > 0 And dwLevel < 4 Then
            If Not TypeOf refInode Is Velvotro.Link Then
                ignoreExpand = True
                refTreeNode.Expand()
                ignoreExpand = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Read by ctlTree_AfterExpand to skip lazy loading while the code expands nodes itself.
    ''' </summary>
    Private ignoreExpand As Boolean = False
    ''' <summary>
    ''' Applies an item's look to its TreeNode: tooltip, Tag, expansion, font weight and icons. The
    ''' NodeToolTipEvent is raised through EventManager so other code can supply the tooltip text.
    ''' </summary>
    Private Sub p_DrawTreeNode(ByVal refTreeNode As TreeNode, ByVal refInode As NodeLib.INode)
        Dim bExpand As Boolean
        Dim varToolTipEvent As New Velvotro.NodeToolTipEvent(refInode)
        EventManager.DefaultInstance.Raise(varToolTipEvent)
        ' m.Init is raised for the Expand calls and then restored to the caller's value, so nested
        ' calls during a rebuild keep it True.
        Dim InitStatus As Boolean = m.Init
        m.Init = True
        With refTreeNode
            If varToolTipEvent.ToolTip <> "" Then
                ' The first node that has a tooltip switches node tooltips on for the whole tree.
                .TreeView.ShowNodeToolTips = True
                .ToolTipText = varToolTipEvent.ToolTip
            End If
            ' SelectedItem and every handler read the item back from Tag.
            .Tag = refInode

            ' Links restore their own Expanded flag; other items keep their current expansion or
            ' take the flag saved by a RootItem rebuild.
            If TypeOf refInode Is Velvotro.Link Then
                Dim refLink As Velvotro.Link = CType(refInode, Velvotro.Link)
                If refLink.Expanded Then
                    .Expand()
                End If
            Else
                bExpand = .IsExpanded
                If bExpand = False Then
                    bExpand = KeyExpanded(refInode.Key)
                End If

                If bExpand Then
                    .Expand()
                End If
            End If
            If .NodeFont Is Nothing Then
                .NodeFont = Me.ctlTree_Renamed.Font
            End If

            ' Bold marks a connected database, enterprise nodes and certain registry nodes.
            ' Reassigning Text makes the tree view re-measure the node for the new font.
            If TypeOf refInode Is Velvotro.Database Then
                ' Mark the active database by BOLD font
                If MACRO_ITEMDATABASE(refInode).Connected Then
                    .NodeFont = New Font(.NodeFont, FontStyle.Bold)
                Else
                    .NodeFont = New Font(.NodeFont, FontStyle.Regular)
                End If
                .Text = .Text
            ElseIf TypeOf refInode Is NodeLib.Node Then
                Dim refNode As NodeLib.Node
                refNode = CType(refInode, NodeLib.Node)
                If refNode.Tag = "ENTERPRISE" Then
                    .NodeFont = New Font(.NodeFont, FontStyle.Bold)
                Else
                    .NodeFont = New Font(.NodeFont, FontStyle.Regular)
                End If
                .Text = .Text
            ElseIf TypeOf refInode Is Velvotro.RegistryNode Then
                Dim refRegistryNode As Velvotro.RegistryNode = CType(refInode, Velvotro.RegistryNode)
                ' Val of Dummy & "" turns a Nothing or non-numeric Dummy into 0, leaving the font
                ' as it is.
                If Val(refRegistryNode.Dummy & "") > 0 Then
                    .NodeFont = New Font(.NodeFont, FontStyle.Bold)
                    .Text = .Text
                    Dim treeNode As TreeNode
                    treeNode = refTreeNode.Parent  'parent node
                    Do Until treeNode Is Nothing
                        treeNode = treeNode.Parent
                    Loop
                ElseIf Not refRegistryNode.ParentNode Is Nothing Then
                    If refRegistryNode.ParentNode.Key = "SFB" Then
                        .NodeFont = New Font(.NodeFont, FontStyle.Bold)
                    Else
                        .NodeFont = New Font(.NodeFont, FontStyle.Regular)
                    End If
                    .Text = .Text
                End If
            End If

            ' Icons are set only when ShowIcons is on, and the same index is used for the selected
            ' and normal states.
            If m.ShowIcons Then
                .SelectedImageIndex = NodeIcon(refInode)
                refTreeNode.ImageIndex = NodeIcon(refInode)
            End If

            ' The expansion is applied again after the font and icon changes.
            If bExpand Then
                .Expand()
            End If

        End With

        m.Init = InitStatus
    End Sub
    ''' <summary>
    ''' Walks the Parent chain from this control and returns the outermost control, such as the
    ''' hosting form.
    ''' </summary>
    Private Function RootControl() As Control
        Dim tempControl As Control

        tempControl = Me
        Do Until tempControl Is Nothing
            If tempControl.Parent Is Nothing Then
                RootControl = tempControl
                Exit Function
            End If
            tempControl = tempControl.Parent
        Loop

        Exit Function
    End Function

    Private Sub ctlTree_Renamed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlTree_Renamed.LostFocus
        mLostFocus = True
    End Sub

    Private Sub ctlTree_Renamed_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ctlTree_Renamed.NodeMouseClick
        ' The flag tracks whether this click is the first node click since the tree lost focus.
        If mLostFocus Then
            mLostFocus = False

        End If
    End Sub

    Private Sub ctlTree_Renamed_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlTree_Renamed.DockChanged

    End Sub

End Class
