' Asks the user to confirm a risky action: the OK button stays disabled until the text box holds
' exactly "OOPS", and typed letters are uppercased as they arrive. The caller sets the message
' with SetMessage, shows the form and, once it hides, reads CancelError. Showing the form resets
' the result to cancelled, so only an OK click during that showing clears it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmSeriousCheck
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Result flag written by both buttons and the visibility handler, and read through
	''' CancelError.
	''' </summary>
	Dim mCancel As Boolean

	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		' Set cancel property
		mCancel = True
		
		' Hide the form
		SetVisibilty(Me, False)
	End Sub


    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' Set cancel property
        mCancel = False

        ' Hide the form
        SetVisibilty(Me, False)
    End Sub

    Private Sub frmSeriousCheck_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
        ' Treat the dialog as cancelled until OK is clicked
        If Visible Then
            ' Resetting on every show stops an OK from an earlier showing carrying over to the
            ' next one.
            mCancel = True
        End If
    End Sub

    '*****************************************************************
    Private Sub SetLanguage()
        Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 230))
        lblWarning.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 231))
        btnOK.Text = My.Resources.RES_OK
        btnCancel.Text = My.Resources.RES_CANCEL
        btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
    End Sub
    '*****************************************************************

    Private Sub frmSeriousCheck_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetLanguage()
    End Sub
	
	Private Sub txtOOPS_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtOOPS.Change
		
		' The comparison is exact, so any extra character or space keeps OK disabled.
		btnOK.Enabled = txtOOPS.Text = "OOPS"
	End Sub

    Private Sub txtOOPS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOOPS.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' For example, typing "oops" arrives as "OOPS", which enables OK.
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Public Function SetMessage(ByVal strMessage As String)

        ' Set label text
        lblMessage.Text = strMessage

    End Function

    ''' <summary>
    ''' Stays True until OK is clicked.
    ''' </summary>
    ReadOnly Property CancelError() As Boolean
        Get
            ' True after Cancel, or if the form was hidden without OK being clicked.
            CancelError = mCancel
        End Get
    End Property
End Class
