Option Strict Off
Option Explicit On

Imports NodeLib

''' <summary>
''' The node combo of the address bar and the backup dialog: a ctlCombo whose text can also be
''' typed when it is not read-only. Picking a node raises NodeSelected; Enter in the typed text
''' raises TextAction.
''' </summary>
Friend Class ctlNodeCombo
	Inherits ctlCombo

	Public Event NodeSelected(ByVal Sender As Object, ByVal e As NodeSelectedEventArgs)
	Public Event TextAction(ByVal Sender As Object, ByVal e As TextActionEventArgs)

	Public Sub New()
		MyBase.New()
		ReadOnly_Renamed = My.Settings.ctlNodeCombo_ReadOnly
		Enabled = My.Settings.ctlNodeCombo_Enabled
	End Sub

	Public Property SelectedNode() As INode
		Get
			SelectedNode = SelectedItem
		End Get
		Set(ByVal Value As INode)
			SelectedItem = Value
		End Set
	End Property

	''' <summary>
	''' Read-only lets only the listed nodes be picked; otherwise any text can be typed.
	''' </summary>
	Public Property ReadOnly_Renamed() As Boolean
		Get
			ReadOnly_Renamed = cmbNodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		End Get
		Set(ByVal Value As Boolean)
			If Value Then
				cmbNodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
			Else
				cmbNodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
			End If
		End Set
	End Property

	''' <summary>
	''' A listed node reads as its name: ctlCombo pads each entry with the node key from column
	''' 400.
	''' </summary>
	Public Overrides Property Text() As String
		Get
			Text = RTrim(Strings.Left(cmbNodes.Text, 399))
		End Get
		Set(ByVal Value As String)
			cmbNodes.Text = Value
		End Set
	End Property

	Public Sub SetRootNode(ByVal refRoot As INode, Optional ByVal refSelectItem As INode = Nothing)
		SetRootItem(refRoot, refSelectItem)
	End Sub

	Public Sub Resize_Renamed()
		Me.Height = cmbNodes.Height
	End Sub

	Private Sub ctlNodeCombo_ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs) Handles MyBase.ItemSelected
		RaiseEvent NodeSelected(Me, New NodeSelectedEventArgs(e.refItem))
	End Sub

	Private Sub cmbNodes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbNodes.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.Enter And Not ReadOnly_Renamed Then
			RaiseEvent TextAction(Me, New TextActionEventArgs(Text))
		End If
	End Sub

	<System.Runtime.InteropServices.ProgId("NodeSelectedEventArgs_NET.NodeSelectedEventArgs")> Public NotInheritable Class NodeSelectedEventArgs
		Inherits EventArgs
		Public refItem As INode
		Public Sub New(ByVal refItem As INode)
			Me.refItem = refItem
		End Sub
	End Class

	<System.Runtime.InteropServices.ProgId("TextActionEventArgs_NET.TextActionEventArgs")> Public NotInheritable Class TextActionEventArgs
		Inherits EventArgs
		Public strText As String
		Public Sub New(ByVal strText As String)
			Me.strText = strText
		End Sub
	End Class
End Class
