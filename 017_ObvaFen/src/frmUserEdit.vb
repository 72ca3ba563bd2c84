' Edits a single user record. SetUser copies a User into the controls and enables each one by the
' database's current security level, with mInit set so the change handlers ignore that loading.
' After that, every edit is written straight into the User and btnSave is refreshed from CanSave.
' Save checks the repeated password, calls User.Save, clears mCancel and hides the form. Cancel
' and the close box only hide the form or block closing, so callers read Cancelled once the form
' is hidden.
Option Strict Off
Option Explicit On

Imports Velvotro
Friend Class frmUserEdit
	Inherits System.Windows.Forms.Form
	Private mUser As User
	''' <summary>
	''' True only while SetUser fills the controls, so that loading values neither writes back into
	''' the User nor clears the repeat box.
	''' </summary>
	Private mInit As Boolean
	Private mDatabase As Database
	''' <summary>
	''' Set True by SetUser and by Cancel; cleared only after a Save that does not throw.
	''' </summary>
	Private mCancel As Boolean
	
	Public Sub SetUser(ByVal refUser As User)
		mInit = True
		mUser = refUser
		txtUserLogon.Text = refUser.UserLogon
		txtUserLogon.Enabled = refUser.IsNew
		txtPassword.Text = refUser.Password
		txtRepeatPassword.Text = refUser.Password
		txtStamp.Text = refUser.UserStamp
		txtUserName.Text = refUser.Fullname
		' Stamp and full name can be edited only when the current security level is 2.
		txtStamp.Enabled = refUser.DataBase.UserSecurityLevel = 2
		txtUserName.Enabled = refUser.DataBase.UserSecurityLevel = 2
		chkActive.Enabled = refUser.CanDelete
		' VB's Not True is -1, so an active user gives Abs(-1) = 1 (Checked) and a deleted one
		' gives Abs(0) = 0 (Unchecked).
		chkActive.CheckState = System.Math.Abs(CInt(Not refUser.Deleted))
		optSecurity(refUser.SecurityLevel).Checked = True
		' The level options are locked when editing one's own account or when the current level is
		' below 2.
		optSecurity(0).Enabled = Not(refUser.DataBase.CurrentUser().UserGUID = refUser.UserGUID Or refUser.DataBase.UserSecurityLevel < 2)
		optSecurity(1).Enabled = optSecurity(0).Enabled
		optSecurity(2).Enabled = optSecurity(1).Enabled
		If refUser.DataBase.UserSecurityLevel = 0 Then
			txtPassword.Enabled = False
			txtRepeatPassword.Enabled = False
		Else
			txtPassword.Enabled = True
			txtRepeatPassword.Enabled = True
		End If
		mInit = False
		btnSave.Enabled = mUser.CanSave
		mCancel = True
	End Sub
	Public ReadOnly Property Cancelled() As Boolean
		Get
			Cancelled = mCancel
		End Get
	End Property
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		mCancel = True
		SetVisibilty(Me, False)
	End Sub
	
	Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
		Utility.Shell.Open("http://support.vendor.example/")
	End Sub
	
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		
		Try
			' txtPassword_Change has already copied the typed text into mUser.Password, so this
			' compares the repeat box against the newly entered password.
			If Not txtRepeatPassword.Text = mUser.Password Then
				MsgBox(NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(239))), MsgBoxStyle.Exclamation)
			Else
				Cursor.Current = Cursors.WaitCursor
				' The box text is passed only when it differs from mUser.Password; otherwise Save
				' gets an empty string.
				If Not mUser.Password = txtPassword.Text Then
					mUser.Save(txtPassword.Text)
				Else
					mUser.Save("")
				End If
				Cursor.Current = Cursors.Default
				mCancel = False
				SetVisibilty(Me, False)
			End If
		Catch ex As Exception
			Cursor.Current = Cursors.Default
			SHOWALERT(ex)
		End Try
	End Sub
	
	Private Sub SetLanguage()
		Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(121)))
		Me.lblFullName.Text = My.Resources.ResourceManager.GetString("str" & CStr(234))
		Me.lblManufacturer.Text = My.Resources.ResourceManager.GetString("str" & CStr(235))
		Me.lblPassword.Text = My.Resources.ResourceManager.GetString("str" & CStr(113))
		Me.lblRepeatPassword.Text = My.Resources.ResourceManager.GetString("str" & CStr(236))
		Me.lblUserName.Text = My.Resources.ResourceManager.GetString("str" & CStr(112))
		Me.btnSave.Text = My.Resources.ResourceManager.GetString("str" & CStr(218))
		Me.btnCancel.Text = My.Resources.RES_CANCEL
		Me.btnHelp.Text = My.Resources.ResourceManager.GetString("str" & CStr(105))
	End Sub
	
	Private Sub chkActive_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkActive.CheckStateChanged
		If Not mInit Then mUser.Deleted = (chkActive.CheckState = System.Windows.Forms.CheckState.Unchecked)
	End Sub
	
	Private Sub frmUserEdit_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetLanguage()
	End Sub
	
	Private Sub frmUserEdit_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' A user-initiated close is refused, so the form leaves the screen only through Save or
		' Cancel, which hide it instead.
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then Cancel = True
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub optSecurity_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSecurity.CheckedChanged
		' CheckedChanged also fires on the option being unchecked, so only the newly checked one
		' acts. Its array index is the level, matching how SetUser selects
		' optSecurity(SecurityLevel).
		If eventSender.Checked Then
			Dim Index As Short = optSecurity.GetIndex(eventSender)
			If Not mInit Then mUser.ChangeSecurityLevel(Index)
		End If
	End Sub
	
	Private Sub txtPassword_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.Change
		If Not mInit Then
			mUser.Password = txtPassword.Text
			' Any password edit empties the repeat box, forcing it to be retyped before Save
			' passes the check.
			txtRepeatPassword.Text = ""
			btnSave.Enabled = mUser.CanSave()
		End If
	End Sub
	
	Private Sub txtStamp_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtStamp.Change
		If Not mInit Then
			mUser.UserStamp = txtStamp.Text
			btnSave.Enabled = mUser.CanSave()
		End If
	End Sub
	
	Private Sub txtUserLogon_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtUserLogon.Change
		If Not mInit Then
			mUser.UserLogon = txtUserLogon.Text
			btnSave.Enabled = mUser.CanSave()
		End If
	End Sub
	
	Private Sub txtUserName_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.Change
		' This runs outside the mInit check, so the label also follows the name loaded by SetUser.
		lblTarget.Text = txtUserName.Text
		If Not mInit Then
			mUser.Fullname = txtUserName.Text
			btnSave.Enabled = mUser.CanSave()
		End If
	End Sub
End Class
