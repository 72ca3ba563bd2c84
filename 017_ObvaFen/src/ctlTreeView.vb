' Sits between a folder tree (ctlFolders) and a project panel (ctlProjectPanel): it takes their
' events, wraps the data in its own EventArgs types and raises them again, with itself as Sender,
' so the host listens to a single control. When the tree selection changes, it first works out the
' item's database and reports a change of database, then points the project panel at the item and
' raises ItemSelected. Setters pass selection, progress and panel visibility down to the child
' controls. mDB is the state that the selection handler reads and updates on each call.
Imports Velvotro
Imports VelvotroXmlParser
Imports ObvaFen.modClientMacros
Imports NodeLib


Partial Friend Class ctlTreeView

    ''' <summary>
    ''' Last database reported through NewDatabaseSelected; it is compared by reference so that
    ''' further selections in the same database raise no new event.
    ''' </summary>
    Private mDB As Database
    '**********************************************************************************************************************************
    'Definition of Events
    '**********************************************************************************************************************************
    Public Event NewDatabaseSelected(ByVal Sender As Object, ByVal e As NewDatabaseSelectedEventArgs)
    Public Event SFBSelected(ByVal Sender As Object, ByVal e As SFBSelectedEventArgs)
    Public Event FileTypeSelected(ByVal Sender As Object, ByVal e As FileTypeSelectedEventArgs)
    ''' <summary>
    ''' Unlike the other events, this one also passes on the tree's ShowNodeFilter, which comes
    ''' unchanged from ctlFolders.ItemSelected.
    ''' </summary>
    Public Event ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs, ByVal filter As ctlFolders.ShowNodeFilter)
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Event FilesDropped(ByVal Sender As Object, ByVal e As FilesDroppedEventArgs)
    ''' <summary>
    ''' show is ByRef and ctlFolders_ShowSplit forwards its own ByRef argument, so a value a handler
    ''' assigns here goes back to ctlFolders.
    ''' </summary>
    Public Event ShowSplit(ByRef show As Boolean)

    '**********************************************************************************************************************************
    'Definition of Types
    '**********************************************************************************************************************************
    <System.Runtime.InteropServices.ProgId("FilesDroppedEventArgs_NET.FilesDroppedEventArgs")> Public NotInheritable Class FilesDroppedEventArgs
        Inherits System.EventArgs
        Public refProject As Velvotro.Project
        Public refFiles As System.Windows.Forms.IDataObject

        Public Sub New(ByVal refProject As Velvotro.Project, ByVal refFiles As System.Windows.Forms.IDataObject)
            Me.refProject = refProject
            Me.refFiles = refFiles
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits System.EventArgs
        Public refItem As NodeLib.INode
        Public dwAction As Enums.enmVelvotroFunctions

        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Enums.enmVelvotroFunctions)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("ItemSelectedEventArgs_NET.ItemSelectedEventArgs")> Public NotInheritable Class ItemSelectedEventArgs
        Inherits System.EventArgs
        Public refItem As NodeLib.INode


        Public Sub New(ByVal refItem As NodeLib.INode)
            MyBase.New()
            Me.refItem = refItem
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("FileTypeSelectedEventArgs_NET.FileTypeSelectedEventArgs")> Public NotInheritable Class FileTypeSelectedEventArgs
        Inherits System.EventArgs
        Public refNode As NodeLib.Node


        Public Sub New(ByVal refNode As NodeLib.Node)
            MyBase.New()
            Me.refNode = refNode
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("SFBSelectedEventArgs_NET.SFBSelectedEventArgs")> Public NotInheritable Class SFBSelectedEventArgs
        Inherits System.EventArgs
        Public refNode As Velvotro.RegistryNode

        Public Sub New(ByVal refNode As Velvotro.RegistryNode)
            Me.refNode = refNode
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("NewDatabaseSelectedEventArgs_NET.NewDatabaseSelectedEventArgs")> Public NotInheritable Class NewDatabaseSelectedEventArgs
        Inherits System.EventArgs
        Public refDatabase As Velvotro.Database

        Public Sub New(ByVal refDatabase As Velvotro.Database)
            Me.refDatabase = refDatabase
        End Sub
    End Class

    ''' <summary>
    ''' Actions from the project panel and from the tree leave as the same ItemAction event with
    ''' Sender set to Me, so a listener cannot tell which child they came from.
    ''' </summary>
    Private Sub ctlProjectPanel_ItemAction(ByVal Sender As Object, ByVal e As ctlProjectPanel.ItemActionEventArgs) Handles ctlProjectPanel.ItemAction
        Dim refItem As NodeLib.INode = e.refItem
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions = e.dwAction

        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
    End Sub

    Private Sub ctlProjectPanel_SFBSelected(ByVal refNode As Velvotro.RegistryNode)
        RaiseEvent SFBSelected(Me, New SFBSelectedEventArgs(refNode))
    End Sub

    Public WriteOnly Property ShowProgress() As Boolean
        Set(ByVal Value As Boolean)

            ' The progress display lives in the folder tree; this control keeps no copy of the
            ' value.
            ctlFolders.ShowProgress = Value

        End Set
    End Property

    Private Sub ctlFolders_DblClick(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlFolders.DblClick
        ' The double-click is only passed on while the project panel is showing, which
        ' HideSearchPanel controls.
        If ctlProjectPanel.Visible Then
            ctlProjectPanel.DblClick()
        End If
    End Sub

    Private Sub ctlFolders_ShowSplit(ByRef show As Boolean) Handles ctlFolders.ShowSplit
        RaiseEvent ShowSplit(show)
    End Sub

    Private Sub ctlFolders_FilesDropped(ByVal Sender As Object, ByVal e As ctlFolders.FilesDroppedEventArgs) Handles ctlFolders.FilesDropped
        Dim refProject As Project

        refProject = CType(e.refProject, Project)

        ' The project and data-object references from the tree are passed on as they are, with
        ' nothing copied.
        RaiseEvent FilesDropped(Me, New FilesDroppedEventArgs(e.refProject, e.refFiles))
    End Sub

    Private Sub ctlFolders_ItemAction(ByVal Sender As Object, ByVal e As ctlFolders.ItemActionEventArgs) Handles ctlFolders.ItemAction
        Dim refItem As NodeLib.INode = e.refItem
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions = e.dwAction

        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
    End Sub

    Private Sub ctlFolders_ItemSelected(ByVal Sender As Object, ByVal e As ctlFolders.ItemSelectedEventArgs, filter As ctlFolders.ShowNodeFilter) Handles ctlFolders.ItemSelected

        Dim refItem As NodeLib.INode = e.refItem
        ' A result of Nothing means the item belongs to no database.
        Dim db As Database = MACRO_ITEMDATABASE(refItem)
        ' Three cases, for example: selecting an item in database A when mDB is B stores A and
        ' raises the event; selecting another item in A raises nothing; selecting an item with no
        ' database raises the event with Nothing every time, even when mDB was already Nothing,
        ' because this check comes before the reference comparison.
        If db Is Nothing Then
            mDB = Nothing
            RaiseEvent NewDatabaseSelected(Me, New NewDatabaseSelectedEventArgs(Nothing))
        ElseIf db Is mDB Then
        Else
            mDB = db
            RaiseEvent NewDatabaseSelected(Me, New NewDatabaseSelectedEventArgs(mDB))
        End If

        ' Runs after any NewDatabaseSelected, so listeners already know the new database when
        ' ItemSelected arrives.
        RaiseSelected(filter, e.refItem)
    End Sub

    Public Sub SetDesktop(refItem As INode, Optional showSplit As Boolean = False)
        ' CType to Desktop throws InvalidCastException when refItem is not a Desktop, and in that
        ' case SelectedItem is never set.
        ctlFolders.SetDesktop(CType(refItem, Desktop), showSplit)
        ctlFolders.SelectedItem = refItem
    End Sub

    Private Function RaiseSelected(filter As ctlFolders.ShowNodeFilter, ByVal refItem As NodeLib.INode)
        ' For any item that is not a Project, the panel is cleared, so it never keeps showing an
        ' earlier project after the user selects something else.
        If TypeOf refItem Is Project Then
            ctlProjectPanel.SetProject(CType(refItem, Project))
        Else
            ctlProjectPanel.SetProject(Nothing)
        End If
        RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(refItem), filter)

    End Function

    Public WriteOnly Property SelectedItem() As NodeLib.INode
        Set(ByVal refItem As NodeLib.INode)
            ctlFolders.SelectedItem = refItem
            ' Unlike RaiseSelected, this only sets the panel for Project items; any other item
            ' leaves the panel showing whatever project it had before.
            If TypeOf refItem Is Project Then
                ctlProjectPanel.SetProject(CType(refItem, Project))
            End If
        End Set
    End Property

    '*********************************************************************************************************************
    'InstanceData
    '*********************************************************************************************************************
    Private mHideSearchPanel As Boolean

    Public WriteOnly Property HideSearchPanel() As Boolean
        Set(ByVal Value As Boolean)
            mHideSearchPanel = Value
            ' Hiding the panel and collapsing Panel2 always go together, so the split never shows
            ' an empty pane or a panel squeezed to nothing.
            ctlProjectPanel.Visible = Not Value
            SplitContainer1.Panel2Collapsed = Value
        End Set
    End Property

    Private Sub UserControl_Terminate()
        ' Dropping the reference means that after termination the next database selected counts as
        ' new.
        mDB = Nothing
    End Sub

    Private mFirstResized As Boolean

    Private first As Boolean = True
End Class
