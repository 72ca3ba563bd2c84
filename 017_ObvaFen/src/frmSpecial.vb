' Hands a link picked in ctlSpecialHTML1 over through the clipboard, which is emptied on load and
' holds the clicked link on close, or stays empty when Command1 closes the form.
Option Strict Off
Option Explicit On
Friend Class frmSpecial
	Inherits System.Windows.Forms.Form
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		My.Computer.Clipboard.Clear()
		Me.Close()
	End Sub
	
	Private Sub ctlSpecialHTML1_LinkClicked(ByVal Sender As System.Object, ByVal e As ObvaFen.ctlSpecialHTML.LinkClickedEventArgs) Handles ctlSpecialHTML1.LinkClicked
		Dim strLink As String = e.strLink
		
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(strLink)

		Me.Close()
	End Sub
	
	Private Sub frmSpecial_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The caption is resource string str361 run through NOAMP.
		Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 361))
        My.Computer.Clipboard.Clear()

    End Sub
End Class
