''' <summary>
''' Pairs a chapter tree (ctlChapterEdit) with a chapter editor (ctlEditChapter) and relays events
''' between them. Selecting a tree item loads it into the editor. Text changes in the editor rename
''' the selected tree item, and a new active link in the editor selects that item in the tree. Item
''' actions from the tree are re-raised as this control's own ItemAction event. SetEntity hands the
''' root entity and role type to the tree, and every handler is ignored until construction has
''' finished.
''' </summary>
Friend Class ctlEditDocument

	''' <summary>
	''' Starts True so that events fired while InitializeComponent builds the child controls are
	''' dropped by the handlers.
	''' </summary>
	Private isInitializing As Boolean = True

	Private mEntity As Velvotro.IEntity
	Private mRoleType As String

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		InitializeComponent()
		isInitializing = False
		' Runs after the flag is cleared, and assigning RoleType here already raises
		' RoleTypeChange.
		UserControl_ReadProperties()
	End Sub

	Private Sub ctlChapterEdit_LinkDeleted(ByVal Sender As Object, ByVal e As ObvaFen.ctlChapterEdit2.LinkDeletedEventArgs) Handles ctlChapterEdit.LinkDeleted
		If isInitializing Then Exit Sub
	End Sub

	Private Sub ctlChapterEdit_ItemAction(ByVal Sender As Object, ByVal e As ObvaFen.ctlChapterEdit2.ItemActionEventArgs) Handles ctlChapterEdit.ItemAction
		If isInitializing Then Exit Sub
		' Re-wraps the child's arguments so listeners only need this control's ItemActionEventArgs
		' type.
		RaiseEvent ItemAction(Me, New ctlEditDocument.ItemActionEventArgs(e.refItem, e.dwAction))
	End Sub

	Private Sub ctlChapterEdit_ItemSelected(ByVal Sender As Object, ByVal e As ObvaFen.ctlChapterEdit2.ItemSelectedEventArgs) Handles ctlChapterEdit.ItemSelected
		If isInitializing Then Exit Sub
		' False here, whereas OpenInNewPanel passes True for the same call.
		ctlEditChapter.SetEntity(e.refItem, False)
	End Sub

	Private Sub ctlChapterEdit_UpdateVisuals(ByVal Sender As Object, ByVal e As ObvaFen.ctlChapterEdit2.UpdateVisualsEventArgs) Handles ctlChapterEdit.UpdateVisuals
		If isInitializing Then Exit Sub
		ctlEditChapter.UpdateVisuals(e.refItem)
	End Sub

	Private Sub ctlEditChapter_ChapterTextChanged(ByVal Sender As Object, ByVal e As ObvaFen.ctlEditChapter.ChapterTextChangedEventArgs) Handles ctlEditChapter.ChapterTextChanged
		If isInitializing Then Exit Sub
		ctlChapterEdit.SelectedItemNameChanged(e.strNewChapterText)
	End Sub

	Private Sub ctlEditChapter_ActiveLinkChanged(ByVal Sender As Object, ByVal e As ObvaFen.ctlEditChapter.ActiveLinkChangedEventArgs) Handles ctlEditChapter.ActiveLinkChanged
		If isInitializing Then Exit Sub
		ctlChapterEdit.SelectedTreeItem = e.link
	End Sub

	''' <summary>
	''' Stores the entity and role type before the tree is rebuilt, and the tree receives mRoleType.
	''' No return value is assigned, so callers get Nothing.
	''' </summary>
	Public Function SetEntity(ByVal refEntity As Velvotro.IEntity, ByVal strRoleType As String, Optional ByVal NotBuildPart As Boolean = True)

		mEntity = refEntity
		mRoleType = strRoleType
		Me.Refresh()
		Call ctlChapterEdit.SetRootEntity(refEntity, mRoleType, NotBuildPart)
		' With no entity, the editor is emptied explicitly as well.
		If refEntity Is Nothing Then ctlEditChapter.SetEntity(Nothing, False)

	End Function

	Private Sub UserControl_ReadProperties()

		RoleType = My.Settings.ctlEditDocument_RoleType

	End Sub

	''' <summary>
	''' Terminates only the editor and drops the held entity, while the tree is left alone.
	''' </summary>
	Public Sub Terminate()
		Call ctlEditChapter.Terminate()
		mEntity = Nothing

	End Sub

	Private Sub UserControl_WriteProperties(ByRef PropBag As Object)

		PropBag.WriteProperty("RoleType", RoleType)

	End Sub

	<System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
		Inherits System.EventArgs
		Public refItem As NodeLib.INode
		Public dwAction As Velvotro.Enums.enmVelvotroFunctions
		Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)

			Me.refItem = refItem
			Me.dwAction = dwAction

		End Sub
	End Class
	Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)

	Public Sub DetachFromDeskTop()

		ctlChapterEdit.DetachFromDeskTop()
		ctlEditChapter.DetachFromDeskTop()

	End Sub

	Public Sub OpenInNewPanel(ByVal link As Velvotro.Link)
		Call ctlEditChapter.SetEntity(link, True)
	End Sub
	Public Event RoleTypeChange()

	Public Property RoleType() As String
		Get
			RoleType = mRoleType
		End Get
		Set(ByVal strRoleType As String)
			mRoleType = strRoleType
			RaiseEvent RoleTypeChange()

		End Set
	End Property


	Public Property ControlEnabled() As Boolean
		Get
			' The getter reports only the editor's state, but the setter below applies the value
			' to both children.
			ControlEnabled = ctlEditChapter.ControlEnabled
		End Get
		Set(ByVal NewControlEnabled As Boolean)
			ctlEditChapter.ControlEnabled = NewControlEnabled
			ctlChapterEdit.ControlEnabled = NewControlEnabled
		End Set
	End Property
	Public Sub Redisplay()
		ctlChapterEdit.Redisplay()
		ctlEditChapter.Redisplay()
	End Sub
End Class
