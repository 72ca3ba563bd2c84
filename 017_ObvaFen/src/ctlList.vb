Option Strict Off
Option Explicit On

Imports NodeLib
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' List of the subnodes of one node under one role, drawn by an IEntityToListViewTransformer
''' or, without one, by name and icon. Selections and actions made by the user are raised as
''' ItemSelected and ItemAction; selections made in code raise nothing.
''' </summary>
Friend Class ctlList
	Implements IRedrawListView

	Public Event ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs)
	Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
	Public Event FilesDropped(ByVal Sender As Object, ByVal e As FilesDroppedEventArgs)

	Private mRoot As INode
	Private mRoleKey As String
	Private mTransformer As IEntityToListViewTransformer
	Private mFilter As ctlFolders.ShowNodeFilter
	''' <summary>The listed nodes by key, as the rows are named.</summary>
	Private mNodes As New Dictionary(Of String, INode)
	''' <summary>Nodes added one by one with AddItem since the last SetListData.</summary>
	Private mAdded As New List(Of INode)
	Private mInit As Boolean
	Private mAutoUpdate As Boolean
	Private mReadOnly As Boolean
	Private mAllowFileDrop As Boolean
	Private mShowBorder As Boolean
	Private mAppearance As MSComctlLib.AppearanceConstants
	Private WithEvents mDesktop As Velvotro.Desktop

#Region "Properties"
	''' <summary>
	''' Nothing when no row is selected, the node of a single selected row, and a Nodes of them
	''' when several rows are selected. Setting it selects the row with the node's key.
	''' </summary>
	Public Property SelectedItem() As INode
		Get
			Dim refNodes As Nodes
			Select Case lvList.SelectedItems.Count
				Case 0
					SelectedItem = Nothing
				Case 1
					SelectedItem = NodeOf(lvList.SelectedItems(0))
				Case Else
					refNodes = New Nodes
					For Each lvi As ListViewItem In lvList.SelectedItems
						refNodes.Add(NodeOf(lvi))
					Next
					SelectedItem = refNodes
			End Select
		End Get
		Set(ByVal Value As INode)
			mInit = True
			lvList.SelectedItems.Clear()
			If Not Value Is Nothing Then
				SelectRow(lvList.Items(Value.Key))
			End If
			mInit = False
		End Set
	End Property

	Public Property MultiSelect() As Boolean
		Get
			MultiSelect = lvList.MultiSelect
		End Get
		Set(ByVal Value As Boolean)
			lvList.MultiSelect = Value
		End Set
	End Property

	Public Property HideHeader() As Boolean
		Get
			HideHeader = lvList.HeaderStyle = ColumnHeaderStyle.None
		End Get
		Set(ByVal Value As Boolean)
			If Value Then
				lvList.HeaderStyle = ColumnHeaderStyle.None
			Else
				lvList.HeaderStyle = ColumnHeaderStyle.Clickable
			End If
		End Set
	End Property

	Public Property ControlEnabled() As Boolean
		Get
			ControlEnabled = lvList.Enabled
		End Get
		Set(ByVal Value As Boolean)
			lvList.Enabled = Value
		End Set
	End Property

	''' <summary>
	''' A read-only list raises no delete action and takes no dropped files.
	''' </summary>
	Public Property ReadOnly_Renamed() As Boolean
		Get
			ReadOnly_Renamed = mReadOnly
		End Get
		Set(ByVal Value As Boolean)
			mReadOnly = Value
		End Set
	End Property

	''' <summary>
	''' With AutoUpdate the list redraws itself when the desktop redraws its root node's subtree.
	''' </summary>
	Public Property AutoUpdate() As Boolean
		Get
			AutoUpdate = mAutoUpdate
		End Get
		Set(ByVal Value As Boolean)
			mAutoUpdate = Value
		End Set
	End Property

	Public Property AllowFileDrop() As Boolean
		Get
			AllowFileDrop = mAllowFileDrop
		End Get
		Set(ByVal Value As Boolean)
			mAllowFileDrop = Value
			lvList.AllowDrop = Value
		End Set
	End Property

	''' <summary>
	''' The border is the control's back colour around the list.
	''' </summary>
	Public Property ShowBorder() As Boolean
		Get
			ShowBorder = mShowBorder
		End Get
		Set(ByVal Value As Boolean)
			mShowBorder = Value
			If Value Then
				Me.Padding = New Padding(1)
			Else
				Me.Padding = New Padding(0)
			End If
		End Set
	End Property

	Public Property Appearance() As MSComctlLib.AppearanceConstants
		Get
			Appearance = mAppearance
		End Get
		Set(ByVal Value As MSComctlLib.AppearanceConstants)
			mAppearance = Value
			If Value = MSComctlLib.AppearanceConstants.cc3D Then
				lvList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			Else
				lvList.BorderStyle = System.Windows.Forms.BorderStyle.None
			End If
		End Set
	End Property
#End Region

#Region "Methods"
	''' <summary>
	''' Lists refRoot's subnodes under strRoleKey that pass the filter (all, without one). The
	''' transformer, if given, draws the columns and rows. Nothing empties the list.
	''' </summary>
	Public Sub SetListData(ByVal refRoot As INode, ByVal strRoleKey As String, Optional ByVal transformer As IEntityToListViewTransformer = Nothing, Optional ByVal filter As ctlFolders.ShowNodeFilter = Nothing)
		' The same root listed again without a transformer (a reload) keeps the one it was drawn with.
		If Not (transformer Is Nothing And refRoot Is mRoot) Then mTransformer = transformer
		mRoot = refRoot
		mRoleKey = strRoleKey
		mFilter = filter
		mAdded.Clear()
		If mAutoUpdate And mDesktop Is Nothing Then mDesktop = Velvotro.Desktop.DefaultInstance
		ReDrawList()
	End Sub

	''' <summary>
	''' Adds one row for refItem at the end of the list.
	''' </summary>
	Public Sub AddItem(ByVal refItem As INode)
		mAdded.Add(refItem)
		EnsureColumn()
		DrawItem(refItem)
	End Sub

	''' <summary>
	''' Selects the first row whose text is strName, ignoring case; with no such row nothing is
	''' selected.
	''' </summary>
	Public Sub SelectByName(ByVal strName As String)
		mInit = True
		lvList.SelectedItems.Clear()
		For Each lvi As ListViewItem In lvList.Items
			If String.Compare(lvi.Text, strName, True) = 0 Then
				SelectRow(lvi)
				Exit For
			End If
		Next
		mInit = False
	End Sub

	Public Sub SelectAll()
		mInit = True
		For Each lvi As ListViewItem In lvList.Items
			lvi.Selected = True
		Next
		mInit = False
	End Sub

	''' <summary>
	''' Moves the selected row one place up; only the row moves, not the node.
	''' </summary>
	Public Sub MoveUp()
		MoveRow(-1)
	End Sub

	Public Sub MoveDown()
		MoveRow(1)
	End Sub

	''' <summary>
	''' Shows the list in NewView; without one, in the view after the current one.
	''' </summary>
	Public Sub ChangeViewStyle(Optional ByVal NewView As System.Windows.Forms.View = -1)
		If NewView = -1 Then
			lvList.View = (lvList.View + 1) Mod 4
		Else
			lvList.View = NewView
		End If
	End Sub

	Public Sub DetachFromDeskTop()
		mDesktop = Nothing
	End Sub

	''' <summary>
	''' Draws the list again from its root, keeping the selection.
	''' </summary>
	Public Sub ReDrawList() Implements IRedrawListView.ReDrawList
		Dim selectedKeys As New List(Of String)
		Dim refSubNodes As INodes

		For Each lvi As ListViewItem In lvList.SelectedItems
			selectedKeys.Add(lvi.Name)
		Next
		mInit = True
		lvList.BeginUpdate()
		lvList.Items.Clear()
		lvList.Columns.Clear()
		mNodes.Clear()
		If Not mRoot Is Nothing Then
			If mTransformer Is Nothing Then
				DrawColumnHeaders()
			Else
				mTransformer.DrawColumnHeaders(lvList, mRoot, lvList.Width)
			End If
			refSubNodes = mRoot.SubNodes(mRoleKey)
			If Not refSubNodes Is Nothing Then
				For Each refNode As INode In refSubNodes
					If mFilter Is Nothing OrElse mFilter(refNode) Then DrawItem(refNode)
				Next
			End If
		End If
		EnsureColumn()
		For Each refNode As INode In mAdded
			DrawItem(refNode)
		Next
		For Each strKey As String In selectedKeys
			If lvList.Items.ContainsKey(strKey) Then lvList.Items(strKey).Selected = True
		Next
		lvList.EndUpdate()
		mInit = False
	End Sub

	Public Sub RaiseItemAction(ByVal refItem As INode) Implements IRedrawListView.RaiseItemAction
		RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, refItem.DefaultAction))
	End Sub

	Private Function NodeOf(ByVal lvi As ListViewItem) As INode
		NodeOf = mNodes(lvi.Name)
	End Function

	Private Sub SelectRow(ByVal lvi As ListViewItem)
		If Not lvi Is Nothing Then
			lvi.Selected = True
			lvi.Focused = True
			lvi.EnsureVisible()
		End If
	End Sub

	Private Sub MoveRow(ByVal direction As Integer)
		Dim lvi As ListViewItem = lvList.SelectedItems(0)
		Dim index As Integer = lvi.Index + direction
		If index < 0 Or index >= lvList.Items.Count Then Exit Sub
		mInit = True
		lvList.Items.Remove(lvi)
		lvList.Items.Insert(index, lvi)
		SelectRow(lvi)
		mInit = False
	End Sub

	''' <summary>
	''' The columns the client's modControls gives for the root, widths in twips.
	''' </summary>
	Private Sub DrawColumnHeaders()
		Dim header As New CSubItems
		modControls_SetItemHeader(mRoot, header)
		For Each subItem As CSubItem In header
			lvList.Columns.Add(subItem.Caption, CInt(VB6.TwipsToPixelsX(subItem.Width)), ColumnAlignment(subItem.Alignment))
		Next
	End Sub

	''' <summary>
	''' Rows show in the details view only under a column, so a list without one gets a blank
	''' column as wide as the list.
	''' </summary>
	Private Sub EnsureColumn()
		If lvList.Columns.Count = 0 Then lvList.Columns.Add("", lvList.ClientSize.Width)
	End Sub

	Private Sub DrawItem(ByVal refNode As INode)
		Dim lvi As ListViewItem
		Dim data As CSubItems

		mNodes(refNode.Key) = refNode
		If lvList.SmallImageList Is Nothing Then
			lvList.SmallImageList = InitSmallNodeImages()
			lvList.LargeImageList = InitLargeNodeImages()
		End If
		If Not mTransformer Is Nothing Then
			mTransformer.DrawListViewItem(lvList, refNode, HideHeader)
			Exit Sub
		End If
		lvi = lvList.Items.Add(refNode.Key, refNode.Name, NodeIcon(refNode))
		lvi.Tag = refNode
		lvi.ToolTipText = refNode.Name(True)
		data = New CSubItems
		modControls_SetItemData(refNode, data)
		For Each subItem As CSubItem In data
			With lvi.SubItems.Add(subItem.Caption)
				.ForeColor = subItem.ForeColor
				.Font = VB6.FontChangeBold(lvList.Font, subItem.Bold)
			End With
		Next
	End Sub

	Private Function ColumnAlignment(ByVal alignment As System.Drawing.ContentAlignment) As HorizontalAlignment
		Select Case alignment
			Case System.Drawing.ContentAlignment.TopRight, System.Drawing.ContentAlignment.MiddleRight, System.Drawing.ContentAlignment.BottomRight
				ColumnAlignment = HorizontalAlignment.Right
			Case System.Drawing.ContentAlignment.TopCenter, System.Drawing.ContentAlignment.MiddleCenter, System.Drawing.ContentAlignment.BottomCenter
				ColumnAlignment = HorizontalAlignment.Center
			Case Else
				ColumnAlignment = HorizontalAlignment.Left
		End Select
	End Function
#End Region

#Region "Event handlers"
	Private Sub lvList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvList.SelectedIndexChanged
		If Not mInit Then RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(SelectedItem))
	End Sub

	''' <summary>
	''' A double-click runs the item's default action, through the transformer when there is one.
	''' </summary>
	Private Sub lvList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvList.DoubleClick
		Dim refItem As INode = SelectedItem
		If refItem Is Nothing Then Exit Sub
		If mTransformer Is Nothing Then
			RaiseItemAction(refItem)
		Else
			mTransformer.ListItemDoubleClick(refItem, Me)
		End If
	End Sub

	Private Sub lvList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvList.KeyDown
		Dim refItem As INode = SelectedItem
		If refItem Is Nothing Then Exit Sub
		Select Case e.KeyCode
			Case Keys.Enter
				RaiseItemAction(refItem)
			Case Keys.Delete
				If Not mReadOnly Then RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, Velvotro.Enums.enmVelvotroFunctions.DEL))
		End Select
	End Sub

	''' <summary>
	''' A right-click on a row asks for the item's context menu; the row is selected first.
	''' </summary>
	Private Sub lvList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvList.MouseUp
		Dim lvi As ListViewItem
		If e.Button <> MouseButtons.Right Then Exit Sub
		lvi = lvList.GetItemAt(e.X, e.Y)
		If lvi Is Nothing Then Exit Sub
		If Not lvi.Selected Then
			lvList.SelectedItems.Clear()
			lvi.Selected = True
		End If
		RaiseEvent ItemAction(Me, New ItemActionEventArgs(SelectedItem, Velvotro.Enums.enmVelvotroFunctions.LF_CONTEXTMENU))
	End Sub

	Private Sub lvList_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvList.DragEnter
		If mAllowFileDrop And Not mReadOnly And e.Data.GetDataPresent(DataFormats.FileDrop) Then
			e.Effect = DragDropEffects.Copy
		Else
			e.Effect = DragDropEffects.None
		End If
	End Sub

	''' <summary>
	''' The dropped files go on as a Nodes with one node per file, its key and name the full path.
	''' </summary>
	Private Sub lvList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvList.DragDrop
		Dim refFiles As New Nodes
		Dim refFile As Node
		If Not (mAllowFileDrop And Not mReadOnly) Then Exit Sub
		For Each strFile As String In CType(e.Data.GetData(DataFormats.FileDrop), String())
			refFile = New Node
			refFile.Init(strFile, strFile)
			refFiles.Add(refFile)
		Next
		RaiseEvent FilesDropped(Me, New FilesDroppedEventArgs(refFiles))
	End Sub

	Private Sub mDesktop_RedrawItem(ByRef refItem As INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String) Handles mDesktop.RedrawItem
		If Not mAutoUpdate Or mRoot Is Nothing Or refItem Is Nothing Then Exit Sub
		If mTransformer IsNot Nothing AndAlso Not mTransformer.Updateable Then Exit Sub
		' The root's subtree, or a listed node's name or icon.
		If (fRedrawSubTree And refItem.Key = mRoot.Key) Or ((fRedrawName Or fRedrawIcon) And mNodes.ContainsKey(refItem.Key)) Then
			ReDrawList()
		End If
	End Sub
#End Region

	Private Sub UserControl_ReadProperties()
		With My.Settings
			MultiSelect = .ctlList_MultiSelect
			HideHeader = .ctlList_HideHeader
			Appearance = .ctlList_Appearance
			ControlEnabled = .ctlList_ControlEnabled
			ShowBorder = .ctlList_ShowBorder
			AutoUpdate = .ctlList_AutoUpdate
		End With
	End Sub

	<System.Runtime.InteropServices.ProgId("ItemSelectedEventArgs_NET.ItemSelectedEventArgs")> _
	Public NotInheritable Class ItemSelectedEventArgs
		Inherits System.EventArgs
		Public refItem As INode
		Public Sub New(ByVal refItem As INode)
			Me.refItem = refItem
		End Sub
	End Class

	<System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
	Public NotInheritable Class ItemActionEventArgs
		Inherits System.EventArgs
		Public refItem As INode
		Public dwAction As Velvotro.Enums.enmVelvotroFunctions
		Public Sub New(ByVal refItem As INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
			Me.refItem = refItem
			Me.dwAction = dwAction
		End Sub
	End Class

	<System.Runtime.InteropServices.ProgId("FilesDroppedEventArgs_NET.FilesDroppedEventArgs")> _
	Public NotInheritable Class FilesDroppedEventArgs
		Inherits System.EventArgs
		Public refDroppedFiles As Nodes
		Public Sub New(ByVal refDroppedFiles As Nodes)
			Me.refDroppedFiles = refDroppedFiles
		End Sub
	End Class
End Class
