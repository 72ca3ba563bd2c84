' Wraps a single inner text box (txtCtrl) in a user control and forwards its text, length limit,
' password character and read-only state through properties that raise matching change events.
' ViewOnly and this class's own Enabled property both drive the inner box's ReadOnly flag, and
' Enabled also switches its background between the theme's control and window colours. Resizing
' keeps the inner box 32 twips smaller than the host in each direction, and the border setting
' colours the strip of host left uncovered. Enter and Down Arrow become a ReturnInvoked event, and
' settings-based load and property-bag save routines handle the five main properties.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class ctlMultiTextBox
	Inherits System.Windows.Forms.UserControl
	
	
	Private mBgColor As Color
	
	Private mViewOnly As Boolean
	Private mShowBorder As Boolean
	
	Public Event Change(ByVal Sender As Object, ByVal e As System.EventArgs)
	Public Event TextChange()
	Public Event ShowBorderChange()
	Public Event LockedChange()
	Public Event MaxLengthChange()
	Public Event PasswordCharChange()
	Public Event ReturnInvoked(ByVal Sender As Object, ByVal e As System.EventArgs)
	
	Private mUpdate As Boolean
	
	
	''' <summary>
	''' With Option Strict Off the Integer converts implicitly to and from the inner Boolean
	''' Multiline: zero is False, any other value is True, and True reads back as -1.
	''' </summary>
	Property MultiLine() As Integer
		Get
			MultiLine = Me.txtCtrl.Multiline
		End Get
		Set(ByVal Value As Integer)
			Me.txtCtrl.Multiline = Value
		End Set
	End Property
	
	Property ShowBorder() As Boolean
		Get
			ShowBorder = mShowBorder
		End Get
		Set(ByVal Value As Boolean)
			mShowBorder = Value
			RaiseEvent ShowBorderChange()
			' Calls the resize handler directly so the dark border colour applies at once instead
			' of waiting for the next size change.
			ctlMultiTextBox_Resize(Me, New System.EventArgs())
		End Set
	End Property
	
	Property PasswordChar() As String
		Get
			PasswordChar = txtCtrl.PasswordChar
		End Get
		Set(ByVal Value As String)
			txtCtrl.PasswordChar = Value
			RaiseEvent PasswordCharChange()
		End Set
	End Property
	
	Property ViewOnly() As Boolean
		Get
			ViewOnly = mViewOnly
		End Get
		Set(ByVal Value As Boolean)
			mViewOnly = Value
			' Goes through this class's Enabled property, so view-only mode makes the inner box
			' read-only and gives it the greyed control background.
			If mViewOnly = True Then
				Enabled = False
			Else
				Enabled = True
			End If
		End Set
	End Property
	
	Property Locked() As Boolean
		Get
			Locked = txtCtrl.ReadOnly
		End Get
		Set(ByVal Value As Boolean)
			With txtCtrl
				' Shares the ReadOnly flag with Enabled and ViewOnly but leaves the background
				' unchanged, and locking also makes Enabled read False.
				.ReadOnly = Value
			End With
			RaiseEvent LockedChange()
		End Set
	End Property
	
	Property MaxLength() As Integer
		Get
			MaxLength = txtCtrl.MaxLength
		End Get
		Set(ByVal Value As Integer)
			txtCtrl.MaxLength = Value
			RaiseEvent MaxLengthChange()
		End Set
	End Property
	
	ReadOnly Property TextIsEmpty() As Boolean
		Get
			' Whitespace-only text counts as empty because of the trim, e.g. three spaces give
			' length 0.
			TextIsEmpty = Len(Trim(txtCtrl.Text)) = 0
		End Get
	End Property
	
	Public Overrides Property Text() As String
		Get
			Text = Me.txtCtrl.Text
		End Get
		Set(ByVal Value As String)
			mUpdate = True
			txtCtrl.Text = Value
			mUpdate = False
			' Assigning a different value first fires Change through the inner TextChanged handler
			' and then TextChange here, while an identical value fires only TextChange.
			RaiseEvent TextChange()
		End Set
	End Property
	
	Property Enabled() As Boolean
		Get
			' Reports only the inner box's read-only state, so the control reads as disabled
			' whenever Locked or ViewOnly is set.
			Enabled = txtCtrl.ReadOnly = False
		End Get
		Set(ByVal Value As Boolean)
			With txtCtrl
				.ReadOnly = Not Value
				
				If Value = False Then
					' The system colours (Mono's FromOle does not map them), so the read-only and
					' editable backgrounds follow the theme.
					.BackColor = System.Drawing.SystemColors.Control
				Else
					.BackColor = System.Drawing.SystemColors.Window
				End If
			End With
		End Set
	End Property
	
	Private Sub txtCtrl_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCtrl.TextChanged
		RaiseEvent Change(Me, Nothing)
	End Sub
	
	Private Sub AutoSelect(ByRef c As System.Windows.Forms.Control)
	End Sub
	
	Private Sub txtCtrl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCtrl.Enter
		Call AutoSelect(txtCtrl)
		mBgColor = txtCtrl.BackColor
	End Sub
	
	Private Sub txtCtrl_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCtrl.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' KeyData holds the modifier keys above the low 16 bits, so dividing by &H10000 leaves
		' only those bits, e.g. Shift (&H10000) gives 1, Control 2 and Alt 4.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		Select Case KeyCode
			' Enter and Down Arrow both signal the host to move on; Up Arrow is matched but raises
			' nothing.
			Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Down
				KeyCode = 0
				RaiseEvent ReturnInvoked(Me, Nothing)
			Case System.Windows.Forms.Keys.Up
				KeyCode = 0
		End Select
	End Sub
	
	
	Private Sub UserControl_InitProperties()
		' 3000 twips is about 200 pixels at the common 15 twips per pixel.
		Me.Width = VB6.TwipsToPixelsX(3000)
		txtCtrl.Text = "<Velvotro Extended TextBox>"
	End Sub
	
	Private Sub UserControl_ReadProperties()
		' NOTE: ReadProperties/WriteProperties is used for
		' storing PropertyBag values.
		With My.Settings
			Text = .ctlMultiText_BoxText
			MaxLength = .ctlMultiText_MaxLength
			ViewOnly = .ctlMultiText_ViewOnly
			PasswordChar = .ctlMultiText_PasswordChar
			' ShowBorder is applied last, so the resize run by its setter happens after the other
			' values are in place.
			ShowBorder = .ctlMultiText_ShowBorder
		End With
	End Sub
	
	'UPGRADE_WARNING: Event ctlMultiTextBox.Resize may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub ctlMultiTextBox_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' The host background is changed only when a border is wanted, and the area the smaller
		' inner box leaves uncovered shows as the frame.
		If mShowBorder Then
			Me.BackColor = System.Drawing.SystemColors.ControlDark
		End If
		' Math.Abs keeps the size positive when the host is under 32 twips; e.g. a 200-pixel host
		' is 3000 twips, minus 32 gives 2968, about 198 pixels.
		txtCtrl.Width = VB6.TwipsToPixelsX(Math.Abs(VB6.PixelsToTwipsX(Me.Width) - 32))
		txtCtrl.Height = VB6.TwipsToPixelsY(Math.Abs(VB6.PixelsToTwipsY(Me.Height) - 32))
	End Sub
	
	Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
		' NOTE: ReadProperties/WriteProperties is used for
		' storing PropertyBag values.
		PropBag.WriteProperty("Text", Text, "")
		PropBag.WriteProperty("MaxLength", MaxLength, 0)
		PropBag.WriteProperty("ViewOnly", ViewOnly, False)
		PropBag.WriteProperty("PasswordChar", PasswordChar, "")
		PropBag.WriteProperty("ShowBorder", ShowBorder, True)
	End Sub
End Class
