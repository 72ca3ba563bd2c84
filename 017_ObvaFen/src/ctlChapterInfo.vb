Option Strict Off
Option Explicit On

Imports NodeLib

''' <summary>
''' The auto-text choices of the chapter being edited. A choice made by the user raises
''' NewAutoTextSelected; choices made in code do not.
''' </summary>
Friend Class ctlChapterInfo

	Public Event NewAutoTextSelected(ByVal Sender As Object, ByVal e As NewAutoTextSelectedEventArgs)

	Private mEnabled As Boolean = True
	Private mEnableAutoTexts As Boolean = True

	Public Property ControlEnabled() As Boolean
		Get
			ControlEnabled = mEnabled
		End Get
		Set(ByVal Value As Boolean)
			mEnabled = Value
			lstAutoTexts.ControlEnabled = mEnabled And mEnableAutoTexts
		End Set
	End Property

	''' <summary>
	''' The list can be chosen from only while both this and ControlEnabled are set.
	''' </summary>
	Public Property EnableAutoTexts() As Boolean
		Get
			EnableAutoTexts = mEnableAutoTexts
		End Get
		Set(ByVal Value As Boolean)
			mEnableAutoTexts = Value
			lstAutoTexts.ControlEnabled = mEnabled And mEnableAutoTexts
		End Set
	End Property

	''' <summary>
	''' Lists the link's auto-text options with its current choice selected; Nothing empties the
	''' list.
	''' </summary>
	Public Sub SetLink(ByVal refLink As Velvotro.Link)
		Dim refCurrent As INode = Nothing
		If refLink Is Nothing Then
			lstAutoTexts.SetListData(Nothing, "AUTOTEXTS")
			Exit Sub
		End If
		lstAutoTexts.SetListData(refLink.AutoTextOptions, "AUTOTEXTS")
		If refLink.ChildEntity.Properties.Contains("PROP_USERDESCRIPTIONTYPE") Then
			refCurrent = refLink.ChildEntity.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value
		End If
		lstAutoTexts.SelectedItem = refCurrent
	End Sub

	Public Sub DetachFromDeskTop()
		lstAutoTexts.DetachFromDeskTop()
	End Sub

	Private Sub lstAutoTexts_ItemSelected(ByVal Sender As Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles lstAutoTexts.ItemSelected
		RaiseEvent NewAutoTextSelected(Me, New NewAutoTextSelectedEventArgs(e.refItem))
	End Sub

	<System.Runtime.InteropServices.ProgId("NewAutoTextSelectedEventArgs_NET.NewAutoTextSelectedEventArgs")> _
	Public NotInheritable Class NewAutoTextSelectedEventArgs
		Inherits System.EventArgs
		Public refItem As INode
		Public Sub New(ByVal refItem As INode)
			Me.refItem = refItem
		End Sub
	End Class
End Class
