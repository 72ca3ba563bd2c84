' Shows a dialog that collects a logon name and a password, typed twice, for the admin user of a
' new database. Callers read UserLogon, Password, PasswordRepeat and Cancelled after the form
' hides itself. Only Save sets Cancelled to False; Load sets it to True. The form is reached
' through a lazily created shared instance.
Option Strict Off
Option Explicit On
Imports Velvotro
Imports Utility
Friend Class frmUserInfo
	Inherits System.Windows.Forms.Form
	
	Private mCancel As Boolean
	
	' Saving and exiting interface
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		
		' The form is hidden rather than closed, so its text boxes stay readable. Cancelled then
		' reports True.
		mCancel = True
		SetVisibilty(Me, False)
        Me.Refresh()
        ' DoEvents lets the hide and repaint finish before control returns to the caller.
        Application.DoEvents()
		
	End Sub
	
	Public Property UserLogon() As String
		Get
			UserLogon = txtUserLogon.Text
		End Get
		Set(ByVal Value As String)
			txtUserLogon.Text = Value
		End Set
	End Property
	
	Public ReadOnly Property Password() As String
		Get
			Password = txtPassword.Text
		End Get
	End Property
	
	Public ReadOnly Property PasswordRepeat() As String
		Get
			PasswordRepeat = txtRepeatPassword.Text
		End Get
	End Property
	
	Public ReadOnly Property Cancelled() As Boolean
		Get
			Cancelled = mCancel
		End Get
	End Property
	
	Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
		
		Utility.Shell.Open("http://support.vendor.example/")
		
	End Sub
	
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		
		mCancel = False
		SetVisibilty(Me, False)
        Me.Refresh()
        Application.DoEvents()
		
	End Sub
	
	Private Sub frmUserInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Cancelled starts as True, so closing the form without pressing Save reads as a cancel.
		mCancel = True
		
		SetLanguage()
		
	End Sub
	
	Private Sub SetLanguage()
		
		Me.Text = "Ny database"
		lblTarget.Text = NOAMP("&Opret Admin bruger")
		' Captions are read from numbered resource keys, such as "str113".
		lblPassword.Text = My.Resources.ResourceManager.GetString("str" & 113)
		lblRepeatPassword.Text = My.Resources.ResourceManager.GetString("str" & 236)
		btnSave.Text = My.Resources.RES_OK
		btnCancel.Text = My.Resources.RES_CANCEL
        btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
		
	End Sub
	
	Private Sub txtUserLogon_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtUserLogon.Change
		
		' Save is enabled only when the logon is non-empty and has no space. "admin" enables it,
		' "ad min" does not. The password fields are not checked here.
		btnSave.Enabled = (Len(txtUserLogon.Text) > 0) And (InStr(txtUserLogon.Text, " ") = 0)
		
	End Sub
	
    Private Shared mInstance As frmUserInfo
    Public Shared ReadOnly Property DefaultInstance() As frmUserInfo
        Get
            ' The form is created on first access, and that same object is then reused.
            If mInstance Is Nothing Then
                mInstance = New frmUserInfo
            End If
            Return mInstance
        End Get
    End Property
End Class
