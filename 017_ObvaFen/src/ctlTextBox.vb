Option Strict Off
Option Explicit On

''' <summary>
''' The one-line text box of the forms: a ctlMultiTextBox with its text on a single line, an
''' alignment and an optional pattern the text must match before focus may leave it. Its
''' GotFocus, LostFocus and KeyPress are those of the inner text box.
''' </summary>
Friend Class ctlTextBox
	Inherits ctlMultiTextBox

	Private mRegularExpression As String

	Public Sub New()
		MyBase.New()
		MultiLine = False
		' The text takes the font the form gives the box, as a plain text box does.
		txtCtrl.ResetFont()
		With My.Settings
			Text = .ctlTextBox_Text
			MaxLength = .ctlTextBox_MaxLength
			ViewOnly = .ctlTextBox_ViewOnly
			PasswordChar = .ctlTextBox_PasswordChar
			ShowBorder = .ctlTextBox_ShowBorder
		End With
	End Sub

	''' <summary>
	''' Nothing or an empty pattern accepts any text.
	''' </summary>
	Property RegularExpression() As String
		Get
			RegularExpression = mRegularExpression
		End Get
		Set(ByVal Value As String)
			mRegularExpression = Value
		End Set
	End Property

	Property TextAlign() As System.Windows.Forms.HorizontalAlignment
		Get
			TextAlign = txtCtrl.TextAlign
		End Get
		Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
			txtCtrl.TextAlign = Value
		End Set
	End Property

	Private Sub txtCtrl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCtrl.Validating
		' A text that does not match keeps the focus in the box.
		If Len(mRegularExpression) > 0 Then
			e.Cancel = Not System.Text.RegularExpressions.Regex.IsMatch(txtCtrl.Text, mRegularExpression)
		End If
	End Sub

	Private Sub txtCtrl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCtrl.GotFocus
		OnGotFocus(e)
	End Sub

	Private Sub txtCtrl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCtrl.LostFocus
		OnLostFocus(e)
	End Sub

	Private Sub txtCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCtrl.KeyPress
		' The same arguments go on, so a handler that changes KeyChar changes the typed key.
		OnKeyPress(e)
	End Sub
End Class

''' <summary>
''' Control array of ctlTextBox, as the forms' designer code builds it.
''' </summary>
Friend Class ctlTextBoxArray
	Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseControlArray(Of ctlTextBox)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New(Container)
	End Sub

	Default Public ReadOnly Property Item(ByVal Index As Short) As ctlTextBox
		Get
			Item = ItemAt(Index)
		End Get
	End Property
End Class
