Option Strict Off
Option Explicit On

Imports NodeLib
Imports Velvotro
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Edits one entity: ctlEditHeader on top, below it the editor made for the entity's type (one
''' instance per editor type, kept while the control lives). The editors' and the header's
''' ItemAction are raised as this control's ItemAction; a name typed in the header is raised as
''' NameChanged.
''' </summary>
Friend Class ctlEdit

	Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
	Public Event NameChanged(ByVal strNewName As String)

	Private mItem As IEntity
	Private mReadOnly As Boolean
	Private mAutoUpdate As Boolean
	''' <summary>The editor showing mItem, or Nothing; the editors are called late-bound.</summary>
	Private mEditor As Object
	Private mEditors As New Dictionary(Of Type, Object)

	''' <summary>
	''' A read-only control shows the entity with its editors disabled and leaves the entity's
	''' edit mode as it is.
	''' </summary>
	Public Property ReadOnly_Renamed() As Boolean
		Get
			ReadOnly_Renamed = mReadOnly
		End Get
		Set(ByVal Value As Boolean)
			mReadOnly = Value
			ctlHeader.Enabled = Not Value
			If Not mEditor Is Nothing Then SetEditorEnabled(mEditor)
		End Set
	End Property

	Public Property AutoUpdate() As Boolean
		Get
			AutoUpdate = mAutoUpdate
		End Get
		Set(ByVal Value As Boolean)
			mAutoUpdate = Value
			ctlHeader.AutoUpdate = Value
		End Set
	End Property

	''' <summary>
	''' Shows refItem; Nothing, or a node that is no entity, shows an empty header and no editor.
	''' An entity shown in an editable control is put in edit mode.
	''' </summary>
	Public Sub SetItem(ByVal refItem As INode)
		Dim refEditor As Object

		mItem = Nothing
		If TypeOf refItem Is IEntity Then mItem = refItem
		ctlHeader.SetItem(mItem)
		If mItem Is Nothing Then
			ShowEditor(Nothing)
			Exit Sub
		End If
		If Not mReadOnly Then mItem.EditMode = True

		refEditor = GetEditor(EditorType(mItem))
		SetEditorEnabled(refEditor)
		ShowEditor(refEditor)
		refEditor.SetEntity(mItem)
	End Sub

	''' <summary>
	''' Opens the link in a new panel of the editor shown, for the editors that have panels.
	''' </summary>
	Public Sub OpenInNewPanel(ByVal link As Velvotro.Link)
		If Not mEditor Is Nothing AndAlso Not mEditor.GetType().GetMethod("OpenInNewPanel") Is Nothing Then
			mEditor.OpenInNewPanel(link)
		End If
	End Sub

	Public Sub DetachFromDeskTop()
		For Each refEditor As Object In mEditors.Values
			If Not refEditor.GetType().GetMethod("DetachFromDeskTop", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.IgnoreCase) Is Nothing Then refEditor.DetachFromDeskTop()
		Next
	End Sub

	''' <summary>
	''' The editor for each kind of entity; a link is edited as the entity it leads to, and
	''' ctlEditCommon edits the kinds without an editor of their own.
	''' </summary>
	Private Function EditorType(ByVal refEntity As IEntity) As Type
		If TypeOf refEntity Is Velvotro.Link Then refEntity = CType(refEntity, Velvotro.Link).ChildEntity
		Select Case True
			Case TypeOf refEntity Is Velvotro.Database
				Return GetType(ctlEditDatabase)
			Case TypeOf refEntity Is Velvotro.Project
				Return GetType(ctlEditProject)
			Case TypeOf refEntity Is Velvotro.BuildingPart, TypeOf refEntity Is Velvotro.Detail
				Return GetType(ctlEditBuildingPart)
			Case TypeOf refEntity Is Velvotro.Document, TypeOf refEntity Is Velvotro.Work
				Return GetType(ctlEditDocumentInfo)
			Case TypeOf refEntity Is Velvotro.FileObject
				Return GetType(ctlEditFile)
			Case TypeOf refEntity Is Velvotro.WorkDescr
				Return GetType(ctlEditWorkDescr)
			Case TypeOf refEntity Is Velvotro.TortalinDescription
				Return GetType(ctlEditTortalinDescription)
			Case TypeOf refEntity Is Velvotro.TillaegFradrag, TypeOf refEntity Is Velvotro.VariableYdelser
				Return GetType(ctlEditTilbudsentitet)
			Case TypeOf refEntity Is Velvotro.Entity
				Return GetType(ctlEditElement)
			Case Else
				Return GetType(ctlEditCommon)
		End Select
	End Function

	''' <summary>
	''' Makes the editor the first time it is asked for and hooks its ItemAction, if it has one.
	''' </summary>
	Private Function GetEditor(ByVal editorType As Type) As Object
		Dim refEditor As Object = Nothing
		Dim refEvent As System.Reflection.EventInfo
		If Not mEditors.TryGetValue(editorType, refEditor) Then
			refEditor = Activator.CreateInstance(editorType)
			refEditor.Visible = False
			pnlEditor.Controls.Add(refEditor)
			refEvent = editorType.GetEvent("ItemAction")
			If Not refEvent Is Nothing Then
				refEvent.AddEventHandler(refEditor, [Delegate].CreateDelegate(refEvent.EventHandlerType, Me, GetType(ctlEdit).GetMethod("Editor_ItemAction", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)))
			End If
			mEditors.Add(editorType, refEditor)
		End If
		Return refEditor
	End Function

	Private Sub ShowEditor(ByVal refEditor As Object)
		If Not mEditor Is Nothing AndAlso Not mEditor Is refEditor Then
			mEditor.Visible = False
		End If
		mEditor = refEditor
		If Not mEditor Is Nothing Then
			LayoutEditor()
			mEditor.Visible = True
		End If
	End Sub

	Private Sub SetEditorEnabled(ByVal refEditor As Object)
		If Not refEditor.GetType().GetProperty("ControlEnabled") Is Nothing Then refEditor.ControlEnabled = Not mReadOnly
	End Sub

	''' <summary>
	''' The editor fills the panel, but is never lower than its MinHeight (in twips); the panel
	''' scrolls when it is.
	''' </summary>
	Private Sub LayoutEditor()
		Dim minHeight As Integer = 0
		If mEditor Is Nothing Then Exit Sub
		If Not mEditor.GetType().GetProperty("MinHeight") Is Nothing Then minHeight = VB6.TwipsToPixelsY(mEditor.MinHeight)
		mEditor.SetBounds(0, 0, pnlEditor.ClientSize.Width, Math.Max(pnlEditor.ClientSize.Height, minHeight))
	End Sub

	Private Sub pnlEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlEditor.Resize
		LayoutEditor()
	End Sub

	''' <summary>
	''' Every editor's ItemAction arguments carry refItem and dwAction.
	''' </summary>
	Private Sub Editor_ItemAction(ByVal Sender As Object, ByVal e As Object)
		RaiseEvent ItemAction(Me, New ItemActionEventArgs(e.refItem, e.dwAction))
	End Sub

	Private Sub ctlHeader_ItemAction(ByVal Sender As Object, ByVal e As ctlEditHeader.ItemActionEventArgs) Handles ctlHeader.ItemAction
		RaiseEvent ItemAction(Me, New ItemActionEventArgs(e.refItem, e.dwAction))
	End Sub

	Private Sub ctlHeader_NameChanged(ByVal Sender As Object, ByVal e As ctlEditHeader.NameChangedEventArgs) Handles ctlHeader.NameChanged
		RaiseEvent NameChanged(e.strNewName)
	End Sub

	Private Sub UserControl_ReadProperties()
		ReadOnly_Renamed = My.Settings.ctlEdit_ReadOnly
		AutoUpdate = My.Settings.ctlEdit_AutoUpdate
	End Sub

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
