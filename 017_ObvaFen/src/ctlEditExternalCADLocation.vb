Option Strict Off
Option Explicit On

''' <summary>
''' One CAD file location of an external CAD reference, shown read-only.
''' </summary>
Friend Class ctlEditExternalCADLocation

	Private mEnabled As Boolean = True

	Public Property ExternalLocation() As String
		Get
			ExternalLocation = txtLocation.Text
		End Get
		Set(ByVal Value As String)
			txtLocation.Text = Value
		End Set
	End Property

	Public Property ControlEnabled() As Boolean
		Get
			ControlEnabled = mEnabled
		End Get
		Set(ByVal Value As Boolean)
			mEnabled = Value
			lblLocation.Enabled = Value
			txtLocation.Enabled = Value
		End Set
	End Property
End Class

''' <summary>
''' Control array of ctlEditExternalCADLocation. Load adds a copy of slot 0 to the same parent
''' under a new number, Unload removes a slot again.
''' </summary>
Friend Class ctlEditExternalCADLocationArray
	Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseControlArray(Of ctlEditExternalCADLocation)

	Private mItems As New SortedDictionary(Of Short, ctlEditExternalCADLocation)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New(Container)
	End Sub

	Default Public ReadOnly Property Item(ByVal Index As Short) As ctlEditExternalCADLocation
		Get
			Item = mItems(Index)
		End Get
	End Property

	Public Function Count() As Short
		Count = mItems.Count
	End Function

	''' <summary>
	''' The new slot has slot 0's size, place and font and starts hidden.
	''' </summary>
	Public Sub Load(ByVal Index As Short)
		Dim first As ctlEditExternalCADLocation = mItems(0)
		Dim ctl As New ctlEditExternalCADLocation
		ctl.Visible = False
		ctl.Bounds = first.Bounds
		ctl.Font = first.Font
		ctl.Anchor = first.Anchor
		first.Parent.Controls.Add(ctl)
		SetIndex(ctl, Index)
	End Sub

	Public Sub Unload(ByVal Index As Short)
		Dim ctl As ctlEditExternalCADLocation = mItems(Index)
		mItems.Remove(Index)
		ctl.Parent.Controls.Remove(ctl)
		ctl.Dispose()
	End Sub

	Protected Overrides Sub HookUpEvents(ByVal o As ctlEditExternalCADLocation)
		mItems(GetIndex(o)) = o
	End Sub
End Class
