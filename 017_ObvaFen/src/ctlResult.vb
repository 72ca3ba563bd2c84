' Shows a list of nodes in lstResult, with an optional edit pane (ctlEdit) in the second panel of
' SplitContainer1 and a page selector (ctlPageSelect1) above it. Populate chooses what to show:
' nothing, a query (a project is first swapped for the object of its active query), or any other
' node. The control passes the list's and editor's events on as its own events. mQuery is the
' shared state that page-selector refreshes and desktop redraws reload from. PreviewMode keeps the
' edit pane in step with the selected list item.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Imports Velvotro.Enums.enmVelvotroFunctions
Imports NodeLib
Imports PrinoDex
Imports Velvotro

Friend Class ctlResult
    Inherits System.Windows.Forms.UserControl

    Public Event KeyChange()
    ''' <summary>
    ''' The query being listed, or Nothing when a non-query node or nothing is shown; RefreshDisplay
    ''' and RedrawItem reload the list only from this.
    ''' </summary>
    Private mQuery As Query
    Private mPreviewMode As Boolean
    ''' <summary>
    ''' Passed to every SetListData call; it is loaded from application settings in
    ''' UserControl_ReadProperties.
    ''' </summary>
    Private mKey As String

    Dim WithEvents mDesktop As Desktop

    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Event ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs)
    Public Event FilesDropped(ByVal Sender As Object, ByVal e As FilesDroppedEventArgs)

    ''' <summary>
    ''' Unlike Populate(Nothing), this leaves the description label, page selector and preview pane
    ''' untouched.
    ''' </summary>
    Public Sub Clear()
        mQuery = Nothing
        lstResult.SetListData(Nothing, mKey, Nothing, Nothing)
    End Sub

    Public Property Key() As String
        Get
            Key = mKey
        End Get
        Set(ByVal Value As String)
            ' KeyChange fires even when the value is unchanged, and the list is not reloaded here;
            ' the new key only takes effect at the next SetListData.
            mKey = Value
            RaiseEvent KeyChange()
        End Set
    End Property

    Public Property PreviewMode() As Boolean
        Get
            PreviewMode = mPreviewMode
        End Get
        Set(ByVal Value As Boolean)
            ' Leaving early on an unchanged value stops the editor item and panel layout from
            ' being reset needlessly.
            If mPreviewMode = Value Then Exit Property
            mPreviewMode = Value
            ' Turning preview off empties the editor and collapses the panel; turning it on loads
            ' the list's current selection, which may be Nothing.
            If mPreviewMode = False Then
                ctlEdit.SetItem(Nothing)
                SplitContainer1.Panel2Collapsed = True
                ctlEdit.Visible = False
                mPreviewMode = False
            Else
                ctlEdit.SetItem(lstResult.SelectedItem)
                SplitContainer1.Panel2Collapsed = False
                ctlEdit.Visible = True
            End If
        End Set
    End Property

    Public ReadOnly Property SelectedItem() As INode
        Get
            SelectedItem = lstResult.SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' The default of -1 is not a View member; it is passed on unchanged for lstResult to
    ''' interpret.
    ''' </summary>
    Public Sub ChangeViewStyle(Optional ByVal NewView As System.Windows.Forms.View = -1)
        lstResult.ChangeViewStyle(NewView)
    End Sub

    Public Sub Populate(ByVal refRootItem As INode, Optional ByVal entityToListViewTransformer As IEntityToListViewTransformer = Nothing, Optional ByVal filter As ctlFolders.ShowNodeFilter = Nothing)
        Dim refItem As IEntity

        ' The editor is emptied first so no stale item survives, whichever branch follows.
        ctlEdit.SetItem(Nothing)

        ' No root resets the label, query and preview, hides the page selector and empties the
        ' list.
        If refRootItem Is Nothing Then
            lblDescription.Text = ""
            mQuery = Nothing
            PreviewMode = False

            If ctlPageSelect1.Visible = True Then
                ctlPageSelect1.Visible = False
                ctlPageSelect1.SetQuery(Nothing)
            End If

            lstResult.SetListData(Nothing, mKey, entityToListViewTransformer, Nothing)
            Exit Sub
        End If

        Dim p As Project
        ' The project's active query object replaces the root, so if it is a Query it takes the
        ' Query branch below.
        If TypeOf refRootItem Is Project Then
            p = DirectCast(refRootItem, Project)
            refRootItem = p.QueryObject(p.ActiveQuery)
        End If

        If TypeOf refRootItem Is IEntity Then
            refItem = DirectCast(refRootItem, IEntity)
            lblDescription.Text = refItem.EntityDescription
        ElseIf TypeOf refRootItem Is Location Then
            lblDescription.Text = "Databaser"
        Else
            lblDescription.Text = ""
        End If

        ' Preview follows the page selector's own flag; the query drives both the pager and the
        ' list, and the filter is not applied here.
        If TypeOf refRootItem Is Query Then
            PreviewMode = ctlPageSelect1.PreviewMode
            mQuery = CType(refRootItem, Query)

            If ctlPageSelect1.Visible = False Then
                ctlPageSelect1.Visible = True
            End If

            ctlPageSelect1.SetQuery(mQuery)
            lstResult.SetListData(mQuery, mKey, entityToListViewTransformer, Nothing)
            Exit Sub
        End If

        ' Any other node is listed with the filter; the page selector stays visible but has no
        ' query.
        mQuery = Nothing
        PreviewMode = ctlPageSelect1.PreviewMode
        ctlPageSelect1.SetQuery(Nothing)
        If ctlPageSelect1.Visible = False Then
            ctlPageSelect1.Visible = True
        End If
        ' The parentheses make VB pass a temporary copy if the parameter is ByRef, so the callee
        ' cannot replace refRootItem.
        lstResult.SetListData((refRootItem), mKey, entityToListViewTransformer, filter)
    End Sub

    Private Sub ctlEdit_ItemAction(ByVal Sender As Object, ByVal e As ctlEdit.ItemActionEventArgs) Handles ctlEdit.ItemAction
        Dim refItem As INode
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions
        refItem = e.refItem
        dwAction = e.dwAction
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
    End Sub

    Private Sub ctlPageSelect1_PreviewChanged(ByVal Sender As Object, ByVal e As ctlPageSelect.PreviewChangedEventArgs) Handles ctlPageSelect1.PreviewChanged
        Dim fShow As Boolean
        fShow = e.ShowPreview
        PreviewMode = fShow
    End Sub

    ''' <summary>
    ''' Reloads the current query without a transformer or filter; in preview mode the editor is
    ''' emptied since the list is rebuilt.
    ''' </summary>
    Private Sub ctlPageSelect1_RefreshDisplay(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlPageSelect1.RefreshDisplay
        If PreviewMode Then ctlEdit.SetItem(Nothing)
        lstResult.SetListData(mQuery, mKey, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The incoming args expose refDroppedFiles, which is stored in this control's refFiles field.
    ''' </summary>
    Private Sub lstResult_FilesDropped(ByVal Sender As Object, ByVal e As ctlList.FilesDroppedEventArgs) Handles lstResult.FilesDropped
        Dim refDroppedFiles As Nodes
        refDroppedFiles = e.refDroppedFiles
        RaiseEvent FilesDropped(Me, New FilesDroppedEventArgs(refDroppedFiles))
    End Sub

    Private Sub lstResult_ItemAction(ByVal Sender As Object, ByVal e As ctlList.ItemActionEventArgs) Handles lstResult.ItemAction
        Dim refItem As INode
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions
        refItem = e.refItem
        dwAction = e.dwAction
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
    End Sub

    ''' <summary>
    ''' A selection updates the editor only in preview mode and the pager only when it is visible,
    ''' then it is forwarded.
    ''' </summary>
    Private Sub lstResult_ItemSelected(ByVal Sender As Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles lstResult.ItemSelected
        Dim refItem As INode
        refItem = e.refItem
        If PreviewMode Then ctlEdit.SetItem(refItem)
        If ctlPageSelect1.Visible = True Then ctlPageSelect1.CheckSelectedItem(refItem)
        RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(refItem))
    End Sub

    ''' <summary>
    ''' The list reloads only when a subtree redraw is asked for the same Project instance
    ''' (reference equality) that owns the current query; the other redraw flags are ignored.
    ''' </summary>
    Private Sub mDesktop_RedrawItem(ByRef refItem As INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String) Handles mDesktop.RedrawItem
        If fRedrawSubTree Then
            If Not mQuery Is Nothing Then
                If TypeOf refItem Is Project Then
                    If refItem Is mQuery.Project Then
                        lstResult.SetListData(mQuery, mKey, Nothing, Nothing)
                    End If
                End If
            End If
        End If

    End Sub

    Public Sub SelectAll()
        lstResult.SelectAll()
    End Sub

    Private Sub UserControl_ReadProperties()
        mKey = My.Settings.ctlResult_Key
    End Sub

    ''' <summary>
    ''' The property bag is late-bound; "MAIN" is passed as the default value for "Key".
    ''' </summary>
    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        PropBag.WriteProperty("Key", mKey, "MAIN")

    End Sub

    ''' <summary>
    ''' The event-args classes only carry references in public, writable fields; handlers get the
    ''' same node objects, not copies.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("FilesDroppedEventArgs_NET.FilesDroppedEventArgs")> _
    Public NotInheritable Class FilesDroppedEventArgs
        Inherits System.EventArgs
        Public refFiles As Nodes
        Public Sub New(ByVal refFiles As Nodes)
            Me.refFiles = refFiles
        End Sub
    End Class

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
End Class
