' Shows a license prompt with the user field prefilled from a stored setting. It lets the caller
' tell three exits apart: btnSend closes with DialogResult OK, btnAfslut hides the form and sets
' AfslutPressed, and btnHelp opens a support page.
Option Strict Off
Option Explicit On
Imports Utility

Friend Class frmLicensePromptBPas
    Inherits System.Windows.Forms.Form
    'Changed to true when btnAfslut is pressed
    Private mAfslutPressed As Boolean
    ReadOnly Property AfslutPressed() As Boolean
        Get
            Return mAfslutPressed
        End Get
    End Property
    Private Sub btnAfslut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAfslut.Click
        ' Stays True until the next Load resets it, so the caller can check it after the form is
        ' hidden.
        mAfslutPressed = True
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        Utility.Shell.Open("http://support.example/")
    End Sub

    Private Sub btnSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSend.Click
        ' On a form shown modally, setting DialogResult closes it and returns OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmLicensePrompt_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        mAfslutPressed = False
        ' The field is left empty when no user ID has been saved yet.
        txtUser.Text = GetSetting("Velvotro", "LicensForm", "BrugerIdBpas", "")
        AcceptButton = btnSend
    End Sub


    Private Sub frmLicensePrompt_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' This runs on both show and hide.
        btnSend.Focus()
    End Sub
End Class
