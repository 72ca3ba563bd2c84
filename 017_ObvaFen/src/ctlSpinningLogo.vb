Option Strict Off
Option Explicit On

''' <summary>
''' The logo in the corner of the main window; it turns while the desktop reports a running
''' process. A click on the logo is a click on the control.
''' </summary>
Friend Class ctlSpinningLogo

	Private mAngle As Integer

	Property ShowBorder() As Boolean
		Get
			ShowBorder = BorderStyle <> System.Windows.Forms.BorderStyle.None
		End Get
		Set(ByVal Value As Boolean)
			If Value Then
				BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			Else
				BorderStyle = System.Windows.Forms.BorderStyle.None
			End If
		End Set
	End Property

	Public Sub StartSpin()
		tmrSpin.Enabled = True
	End Sub

	''' <summary>
	''' The logo stops upright.
	''' </summary>
	Public Sub StopSpin()
		tmrSpin.Enabled = False
		mAngle = 0
		ShowLogo()
	End Sub

	Private Sub tmrSpin_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSpin.Tick
		mAngle = (mAngle + 30) Mod 360
		ShowLogo()
	End Sub

	Private Sub ShowLogo()
		Dim logo As System.Drawing.Bitmap = My.Resources.ludoclogo
		Dim frame As New System.Drawing.Bitmap(logo.Width, logo.Height)
		Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(frame)
			g.TranslateTransform(logo.Width / 2, logo.Height / 2)
			g.RotateTransform(mAngle)
			g.DrawImage(logo, -logo.Width \ 2, -logo.Height \ 2, logo.Width, logo.Height)
		End Using
		If Not picLogo.Image Is Nothing Then picLogo.Image.Dispose()
		picLogo.Image = frame
	End Sub

	Private Sub picLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogo.Click
		OnClick(e)
	End Sub

	Private Sub UserControl_ReadProperties()
		ShowBorder = My.Settings.ctlSpinningLogo_ShowBorder
		ShowLogo()
	End Sub
End Class
