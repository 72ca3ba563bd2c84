' A user control that shows system messages in the lstProgress list and frames it with an optional
' border. The constructor switches the list to details view, clears it, and then loads Border from
' application settings. AddMessage appends a message, selects it and refreshes the list. Activate
' and Deactivate toggle the list's enabled state and mActive, and the resize handler sizes the
' list to fill the control minus the border allowance.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class ctlSystemMessage
	Inherits System.Windows.Forms.UserControl

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		Call InitializeComponent()
		'Add any initialization after the InitializeComponent() call

		Call UserControl_Initialize()
		' Runs after UserControl_Initialize, so the list is already cleared when the Border setter
		' applies the border style.
		Call UserControl_ReadProperties()
	End Sub

	Public Event BorderChange()

	''' <summary>
	''' Selects the branch taken by the resize layout; set only by Activate and Deactivate.
	''' </summary>
	Private mActive As Boolean
	Private mBorder As Boolean

	Public Property Border() As Boolean
		Get

			Border = mBorder

		End Get
		Set(ByVal Value As Boolean)

			' Every assignment reapplies the border style and raises BorderChange, even when the
			' value is unchanged.
			mBorder = Value
			If mBorder Then
				'UPGRADE_NOTE: BorderStyle was upgraded to System.Windows.Forms.BorderStyle. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFE023-B8F1-4F1B-88BB-8BCB6E90753E"'
				Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			Else
				'UPGRADE_NOTE: BorderStyle was upgraded to System.Windows.Forms.BorderStyle. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFE023-B8F1-4F1B-88BB-8BCB6E90753E"'
				Me.BorderStyle = System.Windows.Forms.BorderStyle.None
			End If
			RaiseEvent BorderChange()

		End Set
	End Property

	Public Sub Activate()

        lstProgress.ControlEnabled = True
		mActive = True

	End Sub

	Public Sub Deactivate()

        lstProgress.ControlEnabled = False
		mActive = False
		' Runs the resize layout after mActive is cleared, so the list is sized through the
		' inactive branch.
		ctlSystemMessage_Resize(Me, New System.EventArgs())

	End Sub

	Public Sub Clear()

        ' Resets the list through SetListData, passing only the "MESSAGES" argument.
        lstProgress.SetListData(Nothing, "MESSAGES", Nothing, Nothing)

	End Sub

	Public Sub AddMessage(ByVal refMessage As Velvotro.SystemMessage)

        lstProgress.AddItem(refMessage)
        ' Selecting the newly added item after each add keeps the latest message selected.
        lstProgress.SelectedItem = refMessage
        lstProgress.Refresh()
	End Sub

	Private Sub UserControl_Initialize()

        lstProgress.ChangeViewStyle(View.Details)
		Clear()

	End Sub


	Private Sub UserControl_ReadProperties()
        Border = My.Settings.ctlSystemMessage_Border
    End Sub

	Private Sub ctlSystemMessage_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		Dim extraH, extraW As Integer
		Dim objPanel As Object

		' With a border, 64 twips are kept free on each axis so the list fits inside the frame.
		If Me.Border Then
			extraH = 64 'twips
			extraW = 64 'twips
		Else
			extraH = 0 'twips
			extraW = 0 'twips
		End If

		If Not mActive Then
            ' Math.Abs keeps the size non-negative. For example, at 15 twips per pixel, a
            ' 200-pixel control is 3000 twips; subtracting 64 leaves 2936, which is about 196
            ' pixels. A 3-pixel control (45 twips) gives |45 - 64| = 19 twips instead of a
            ' negative height.
            lstProgress.Height = VB6.TwipsToPixelsY(System.Math.Abs(VB6.PixelsToTwipsY(Me.Height) - extraH))
            lstProgress.Width = VB6.TwipsToPixelsX(System.Math.Abs(VB6.PixelsToTwipsX(Me.Width) - extraW))
		Else

			With objPanel
                .Top = System.Math.Abs(VB6.PixelsToTwipsY(Me.Height) - .Height - extraH)
                .Width = System.Math.Abs(VB6.PixelsToTwipsX(Me.Width) - extraW)
                lstProgress.Height = VB6.TwipsToPixelsY(System.Math.Abs(VB6.PixelsToTwipsY(Me.Height) - .Top - extraH))
                lstProgress.Width = VB6.TwipsToPixelsX(System.Math.Abs(VB6.PixelsToTwipsX(Me.Width) - extraW))
				' the components overlad the border??????????
				' need tp invert the order of operation
			End With
		End If

	End Sub

	Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        ' Late-bound call on an Object parameter; unlike the splitters, no third argument is
        ' passed.
        PropBag.WriteProperty("Border", Me.Border)
	End Sub
End Class
