' Shows a countdown of remaining days, then closes itself once the timer has filled both progress
' bars.
Option Strict Off
Option Explicit On


Partial Friend Class frmNag
    Inherits System.Windows.Forms.Form
	
	Private Sub SetLanguage()
		lblDaysRemain.Text = ""
		lblDescription.Text = ""
		lblSignature1.Text = ""
		lblSignature2.Text = ""
        lblTimeout.Text = ""
	End Sub
	
	Private Sub frmNag_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Timer1.Enabled = True
		ProgressBar1.Value = 0
		ProgressBar2.Value = 0
        ' The number becomes label text because Option Strict is Off; for example, 30 passed days
        ' gives 1.
        lblDaysLeft.Text = 30 - Velvotro.Desktop.DefaultInstance.Settings.DaysPassed + 1
    ' Val reads the label back as a number, so the timeout notice appears from 31 passed days on.
    If Val(lblDaysLeft.Text) <= 0 Then
            lblTimeout.Visible = True
        End If
    End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		ProgressBar1.Value = ProgressBar1.Value + 1
		ProgressBar2.Value = ProgressBar1.Value
		' Closing at 100 means the form stays up for 100 ticks.
		If ProgressBar1.Value = 100 Then
			ProgressBar1.Value = 0
			ProgressBar2.Value = 0
			Timer1.Enabled = False
			Me.Close()
		End If
	End Sub
End Class
