' Wraps two folder trees in a split container and republishes their selection, action,
' double-click and drop events as its own. SetDesktop sets the split mode and gives the trees
' their root, and the other members read that mode. In split mode the upper tree shows only
' product-bank projects and the lower tree only the other projects. The ShowNode handlers hide
' projects by that test, open the lower panel when a project lands there, and point the lower tree
' at a hidden project's database. Each ItemSelected carries the filter matching the tree it came
' from, and selecting in one tree clears the other.
Option Explicit On

Friend Class ctlFolders
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Both trees ask ExpandNode before expanding a node, so the same rule holds in each.
        ctlFoldersControl.SetExpandNode = AddressOf ExpandNode
        ctlFoldersControlProjects.SetExpandNode = AddressOf ExpandNode
        'Add any initialization after the InitializeComponent() call

        SetUpCtlFolders()

    End Sub
#End Region
#Region "Designer Events"
    Private mInit As Boolean

    ''' <summary>
    ''' Returns False only for a project node whose parent node also holds a project, so a project
    ''' nested under another is not expanded. Every other node gets True, including one with no tag.
    ''' </summary>
    Private Function ExpandNode(ByVal parentNode As TreeNode) As Boolean

        If Not parentNode.Tag Is Nothing AndAlso TypeOf (parentNode.Tag) Is Velvotro.Project Then
            If Not parentNode.Parent Is Nothing AndAlso TypeOf (parentNode.Parent.Tag) Is Velvotro.Project Then
                Return False
            Else
                Return True
            End If
        End If

        Return True

    End Function


#End Region

#Region "Public events"
    Public Event ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs, ByVal filter As ShowNodeFilter)
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Event FilesDropped(ByVal Sender As Object, ByVal e As FilesDroppedEventArgs)
    Public Event DblClick(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event ShowSplit(ByRef show As Boolean)
#End Region
#Region "Member variables"
    Private mSplit As Boolean = False
#End Region

#Region "Methods"

    ''' <summary>
    ''' The lower panel starts hidden. It opens later only through the lower tree's ShowNode or
    ''' ReDrawRoot, or the upper tree's ShowNode, in split mode.
    ''' </summary>
    Private Sub SetUpCtlFolders()
        Me.SplitContainer1.Panel2Collapsed = True
    End Sub
    Public ReadOnly Property mShowSplit() As Boolean
        Get
            Return mSplit
        End Get
    End Property
    ''' <summary>
    ''' The mode is stored before ShowSplit is raised, so listeners already read the new value. The
    ''' argument goes through the read-only property, so a handler that changes it does not change
    ''' mSplit. Without the split the lower tree gets no root.
    ''' </summary>
    Public Sub SetDesktop(ByVal Desktop As Velvotro.Desktop, Optional ByVal showSplit As Boolean = False)

        mSplit = showSplit
        RaiseEvent ShowSplit(mShowSplit)

        Me.ctlFoldersControl.RootItem = Desktop
        If mShowSplit() Then
            Me.ctlFoldersControlProjects.RootItem = Desktop
        End If

    End Sub

    Public WriteOnly Property SelectedItem() As NodeLib.INode
        Set(ByVal value As NodeLib.INode)
            ' The item goes to the tree whose inner control has focus, and the other tree is
            ' cleared. This keeps a selection in only one tree. Without the split the lower tree
            ' has no root, so the item always goes to the upper one.
            If Me.ctlFoldersControl.ctlTree_Renamed.Focused Or Not mShowSplit Then
                Me.ctlFoldersControl.SelectedItem = value
                Me.ctlFoldersControlProjects.SelectedItem = Nothing
            Else
                Me.ctlFoldersControl.SelectedItem = Nothing
                Me.ctlFoldersControlProjects.SelectedItem = value
            End If

        End Set
    End Property
    ''' <summary>
    ''' Both trees receive the same value, so they show progress together.
    ''' </summary>
    Public WriteOnly Property ShowProgress() As Boolean
        Set(ByVal value As Boolean)
            Me.ctlFoldersControl.ShowProgress = value
            Me.ctlFoldersControlProjects.ShowProgress = value
        End Set

    End Property
#End Region
#Region "Events"

    ''' <summary>
    ''' The double-click handlers of both trees raise the same DblClick, with this control as sender
    ''' and no event data.
    ''' </summary>
    Private Sub ctlFoldersControl_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctlFoldersControl.DblClick
        RaiseEvent DblClick(Me, Nothing)
    End Sub

    Private Sub ctlFolders_FilesDropped(ByVal refProject As Velvotro.Project, ByVal refFiles As Object)
        RaiseEvent FilesDropped(Me, New FilesDroppedEventArgs(refProject, refFiles))
    End Sub

    ''' <summary>
    ''' Events with no item are ignored. In split mode the listener gets ShowNodeProdBankFilter, the
    ''' same test this tree applies to projects; otherwise the filter is Nothing. The lower tree's
    ''' selection is cleared so that only one tree holds a selection.
    ''' </summary>
    Private Sub ctlFoldersControl_ItemSelected(ByVal sender As Object, ByVal refItem As ctlTree.ItemSelectedEventArgs) Handles ctlFoldersControl.ItemSelected

        If Not refItem.refItem Is Nothing Then
            Dim fltr As ShowNodeFilter = Nothing
            If mShowSplit Then fltr = AddressOf ShowNodeProdBankFilter
            Me.ctlFoldersControlProjects.SelectedItem = Nothing
            RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(refItem.refItem), fltr)
        End If

    End Sub

    Private Sub ctlFoldersControl_ItemAction(ByVal Sender As Object, ByVal e As ctlTree.ItemActionEventArgs) Handles ctlFoldersControl.ItemAction

        RaiseEvent ItemAction(Sender, New ItemActionEventArgs(e.refItem, e.dwAction))

        ' An action on a database in split mode makes that database the lower tree's root and
        ' hides the lower panel until a ShowNode or ReDrawRoot opens it again. The identity check
        ' skips this when that database is already the root.
        If mShowSplit AndAlso TypeOf (e.refItem) Is Velvotro.Database _
            AndAlso Not Me.ctlFoldersControlProjects.RootItem Is e.refItem Then
            Me.SplitContainer1.Panel2Collapsed = True
            Me.ctlFoldersControlProjects.RootItem = e.refItem
        End If

    End Sub
    Private Sub ctlFoldersControl_ShowNode(ByVal node As NodeLib.INode, ByRef show As Boolean) Handles ctlFoldersControl.ShowNode

        ' Example: in split mode, a project whose IsProductBank is True gets show True here. A
        ' project with False is hidden, and if the lower panel is hidden at that point, the panel
        ' opens and the lower tree is rooted at that project's database. Non-project nodes, and
        ' every node outside split mode, are shown.
        If mShowSplit And TypeOf (node) Is Velvotro.Project Then
            show = ShowNodeProdBankFilter(node)
            If Not show And Me.SplitContainer1.Panel2Collapsed Then
                Me.SplitContainer1.Panel2Collapsed = False
                Me.ctlFoldersControlProjects.RootItem = DirectCast(DirectCast(node, Velvotro.Project), Velvotro.IEntityBase).DataBase
            End If
        Else
            show = True
        End If


    End Sub
#Region "Tree Projects"
    Private Sub ctlFoldersControlProjects_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctlFoldersControlProjects.DblClick
        RaiseEvent DblClick(Me, Nothing)
    End Sub

    ''' <summary>
    ''' The sender passed on is the inner tree, not this control.
    ''' </summary>
    Private Sub ctlFoldersControlProjects_FilesDropped(ByVal Sender As Object, ByVal e As ctlTree.FilesDroppedEventArgs) Handles ctlFoldersControlProjects.FilesDropped
        RaiseEvent FilesDropped(Sender, New FilesDroppedEventArgs(e))
    End Sub

    ''' <summary>
    ''' Mirrors the upper tree's handler: the filter is ShowNodeProjectsFilter, and the upper tree's
    ''' selection is cleared instead.
    ''' </summary>
    Private Sub ctlFoldersControlProjects_ItemSelected(ByVal sender As Object, ByVal refItem As ctlTree.ItemSelectedEventArgs) Handles ctlFoldersControlProjects.ItemSelected

        If Not refItem.refItem Is Nothing Then
            Dim fltr As ShowNodeFilter = Nothing
            If mShowSplit Then fltr = AddressOf ShowNodeProjectsFilter
            Me.ctlFoldersControl.SelectedItem = Nothing
            RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(refItem.refItem), fltr)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the upper tree's handler, no root change follows, and the sender is passed through
    ''' unchanged.
    ''' </summary>
    Private Sub ctlFoldersControlProjects_ItemAction(ByVal Sender As Object, ByVal e As ctlTree.ItemActionEventArgs) Handles ctlFoldersControlProjects.ItemAction
        RaiseEvent ItemAction(Sender, New ItemActionEventArgs(e.refItem, e.dwAction))
    End Sub
    Private Sub ctlFoldersControlProjects_ShowNode(ByVal node As NodeLib.INode, ByRef show As Boolean) Handles ctlFoldersControlProjects.ShowNode

        ' Shows only projects that are not product banks, and opens the lower panel when one is
        ' shown. Outside split mode, and for nodes that are not projects, show keeps whatever
        ' value the tree passed in.
        If mShowSplit And TypeOf (node) Is Velvotro.Project Then
            show = ShowNodeProjectsFilter(node)
            If show And Me.SplitContainer1.Panel2Collapsed Then
                Me.SplitContainer1.Panel2Collapsed = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each redraw of the lower tree's root opens the lower panel in split mode and hides it
    ''' otherwise.
    ''' </summary>
    Private Sub ctlFoldersControlProjects_ReDraw() Handles ctlFoldersControlProjects.ReDrawRoot
        Me.SplitContainer1.Panel2Collapsed = Not mShowSplit
    End Sub
    ''' <summary>
    ''' Non-project nodes give False, so only projects that are not product banks pass.
    ''' </summary>
    Public Function ShowNodeProjectsFilter(ByVal node As NodeLib.INode) As Boolean

        Dim ret As Boolean = False
        If TypeOf (node) Is Velvotro.Project Then
            ret = Not DirectCast(node, Velvotro.Project).IsProductBank
        End If

        Return ret

    End Function
    ''' <summary>
    ''' For projects this gives the opposite result to ShowNodeProjectsFilter, and non-project nodes
    ''' also give False.
    ''' </summary>
    Public Function ShowNodeProdBankFilter(ByVal node As NodeLib.INode) As Boolean

        Dim ret As Boolean = False
        If TypeOf (node) Is Velvotro.Project Then
            ret = DirectCast(node, Velvotro.Project).IsProductBank
        End If

        Return ret

    End Function
#End Region
    Private Sub ctlFoldersControl_FilesDropped(ByVal Sender As Object, ByVal e As ctlTree.FilesDroppedEventArgs) Handles ctlFoldersControl.FilesDropped
        RaiseEvent FilesDropped(Sender, New FilesDroppedEventArgs(e))
    End Sub

#End Region

#Region "Public Classes"

    <System.Runtime.InteropServices.ProgId("ItemSelectedEventArgs_NET.ItemSelectedEventArgs")> Public NotInheritable Class ItemSelectedEventArgs
        Inherits EventArgs

        Public refItem As NodeLib.INode

        Public Sub New(ByVal refItem As NodeLib.INode)
            Me.refItem = refItem
        End Sub

    End Class
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs
        Public refItem As NodeLib.INode
        Public dwAction As Velvotro.Enums.enmVelvotroFunctions

        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub

    End Class
    <System.Runtime.InteropServices.ProgId("FilesDroppedEventArgs_NET.FilesDroppedEventArgs")> Public NotInheritable Class FilesDroppedEventArgs
        Inherits EventArgs
        Public refProject As Velvotro.Project
        Public refFiles As IDataObject

        Public Sub New(ByVal refProject As Velvotro.Project, ByVal refFiles As IDataObject)
            Me.refProject = refProject
            Me.refFiles = refFiles
        End Sub
        ''' <summary>
        ''' Copies the project and the dropped data from the tree's own drop arguments.
        ''' </summary>
        Public Sub New(ByVal args As ctlTree.FilesDroppedEventArgs)
            Me.refProject = args.refProject
            Me.refFiles = args.refFiles
        End Sub
    End Class

    ''' <summary>
    ''' Called with a node, a filter returns True when that node passes the project test of the tree
    ''' the selection came from.
    ''' </summary>
    Public Delegate Function ShowNodeFilter(ByVal node As NodeLib.INode) As Boolean

#End Region

End Class
