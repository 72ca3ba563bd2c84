''' <summary>
''' Password dialog that compares the typed text with a string held in a field, then reports the
''' outcome through IsPassed once the form has closed. Loading sets localized captions and resets
''' the flag to false. Clicking OK and pressing Enter in the text box both run the same check. A
''' match sets the flag and closes the form, while a mismatch clears the box and returns focus for
''' another try. Cancel closes with the flag false. Both success and cancel close the form without
''' setting DialogResult, so callers can tell them apart only through IsPassed.
''' </summary>
Public Class frmTortalinPassword
    Private mPassed As Boolean
    Private PASSWORD As String = "PASSWORD_PLACEHOLDER"

    Private Sub SetLanguage()
        Me.Text = NOAMP(My.Resources.RES_PASSWORD)
        Me.lblTypePass.Text = My.Resources.RES_TYPE_PASSWORD
        Me.lblNotice.Text = My.Resources.RES_PASSWORD_NOTICE
        Me.btnOK.Text = NOAMP(My.Resources.RES_OK)
        Me.btnCancel.Text = NOAMP(My.Resources.RES_CANCEL)
    End Sub
    Private Sub frmTortalinPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        mPassed = False
        Me.txtPass.Focus()
        Me.txtPass.Focus()  ' Meget mærkelig fejl, hvis blot den er her én gang virker det ikke
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CheckPassword()
    End Sub

    Private Sub CheckPassword()

        If Me.txtPass.Text.Equals(PASSWORD) Then
            mPassed = True
            Me.Close()
        Else
            mPassed = False
            Me.txtPass.Text = ""
            txtPass.Focus()
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mPassed = False
        Me.Close()
    End Sub

    Public Function IsPassed() As Boolean
        Return mPassed
    End Function

    Private Sub txtPass_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass.KeyPress
        If e.KeyChar = ChrW(13) Then
            CheckPassword()
        End If
    End Sub
End Class
