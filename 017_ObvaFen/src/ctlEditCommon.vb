' Hosts a child control named ctlProps and forwards an entity and the enabled state to it. On each
' resize, the child is stretched so that its left and top offsets are repeated as right and bottom
' margins.
Option Strict Off
Option Explicit On
Imports Velvotro
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
Friend Class ctlEditCommon
	Inherits System.Windows.Forms.UserControl
	Dim mEntity As IEntity
	
	
	Public Property ControlEnabled() As Boolean
        Get
            Return ctlProps.Enabled
        End Get
		Set(ByVal Value As Boolean)
			ctlProps.Enabled = Value
		End Set
	End Property
	
	
	Public ReadOnly Property MinHeight() As Integer
        Get
            MinHeight = 3000
        End Get
	End Property
	
    Private Sub ctlEditCommon_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Abs keeps the size positive when the control is smaller than both margins: a width of
		' 100 with Left 60 gives |100 - 120| = 20.
		ctlProps.Width = TwipsToPixelsX(Abs(PixelsToTwipsX(Me.Width) - PixelsToTwipsX(ctlProps.Left) * 2))
		ctlProps.Height = TwipsToPixelsY(Abs(PixelsToTwipsY(Me.Height) - PixelsToTwipsY(ctlProps.Top) * 2))
	End Sub
	
	''' <summary>
	''' Both branches pass the value through unchanged, so Nothing reaches the child too.
	''' </summary>
	Public Sub SetEntity(ByVal refEntity As IEntity)
		If refEntity Is Nothing Then
			ctlProps.SetEntity(Nothing)
		Else
			ctlProps.SetEntity(refEntity)
		End If
	End Sub
	
	
	
	Private Sub UserControl_Terminate()
		
		mEntity = Nothing
		
	End Sub
	
	Public Sub Redisplay()

	End Sub
	
    Private Sub ctlProps_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlProps.Load

    End Sub
End Class
