' Lets the user log in to a database item. SetItem must be called first: it stores the item and
' fills the location, project name and login fields, and every later handler works on that stored
' item. For a remote location, the guest box follows the demo program version and the fields
' default to the Guest login; the demo version also locks the guest box and both text fields.
' Clicking OK, or pressing Enter in either text field, calls Connect with either the Guest login
' or the typed name and password. Cancel asks the desktop to redraw the item, hides the form and
' closes it.
Option Strict Off
Option Explicit On

Imports Utility.Strings
Imports VB = Microsoft.VisualBasic
Imports Velvotro

Friend Class frmConnect
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set by SetItem, and used without a check by Cancel, OK and the remote-location logic, so
	''' SetItem has to run before any of them.
	''' </summary>
	Private refDatabase As Database
	Private mCancel As Boolean

Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

    ' Redraws the stored item on the desktop before the form is hidden, so refDatabase must
    ' already be set.
    Desktop.DefaultInstance.RedrawItem_Renamed(refDatabase, False, False, False, True)

    modControls.SetVisibilty(Me, False)
    Me.Close()


End Sub

Public Sub SetItem(ByVal refItem As NodeLib.INode)

    ' Set module var
    refDatabase = refItem

    ' Make chkGuest enabled as default
    chkGuest.Enabled = True
    lblDemoDescr.Visible = False

    With refDatabase

        txtUsername.Text = .LastLogin
        txtPassword.Text = .UserPassword

        ' Get location
        txtLocation.Text = refDatabase.Location.LocationName

        If refDatabase.Location.IsRemote Then

            ' A VB True converts to -1, which Abs turns into 1 (Checked); False stays 0
            ' (Unchecked). So only the demo version starts with the guest box ticked.
            chkGuest.CheckState = System.Math.Abs(CInt(.Desktop.Settings.ProgramVersion = Velvotro.Settings.EProgramVersion.PROGRAM_VERSION_DEMO))

            txtUsername.Text = "Guest"
            txtPassword.Text = ""

            ' In the demo version the guest login cannot be changed, because the checkbox and both
            ' text fields are disabled.
            If .Desktop.Settings.ProgramVersion = Velvotro.Settings.EProgramVersion.PROGRAM_VERSION_DEMO Then
                chkGuest.Enabled = False
                lblDemoDescr.Visible = True
                txtUsername.Enabled = False
                txtPassword.Enabled = False
            End If

        End If

        txtProjectName.Text = .Name

    End With

    Dim controle As Control = txtUsername
	modControls.AutoSelect(controle)
	txtUsername = controle
	
End Sub

Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click

    Utility.Shell.Open("http://support.example/")

End Sub


Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

    Try

        With refDatabase

            ' With Option Strict Off, any state other than Unchecked counts as True here, so an
            ' Indeterminate box also connects as Guest.
            If chkGuest.CheckState Then
                .Connect("Guest", "")

            Else

                .Connect(txtUsername.Text, txtPassword.Text)

            End If

        End With

        ' The form closes only once Connect has succeeded; after a failed Connect's alert it stays
        ' open, so the login can be corrected and tried again.
        Me.Close()

    Catch ex As Exception
        SHOWALERT(ex)

    Finally
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try

End Sub

Private Sub chkGuest_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkGuest.CheckStateChanged


    ' Both fields become view-only whenever the box is not Unchecked, so the Guest text written
    ' below cannot be edited.
    txtUsername.ViewOnly = (chkGuest.CheckState <> CheckState.Unchecked)
    txtPassword.ViewOnly = txtUsername.ViewOnly

    If txtUserName.Enabled And txtUserName.Visible Then
        txtUserName.Focus()
    End If

    If chkGuest.CheckState Then
        txtUserName.Text = "Guest"
        txtPassword.Text = ""
    End If


End Sub

Private Sub SetLanguage()

    ' The window title is resource 343 passed through NOAMP, and the header label reuses that same
    ' text.
    Text = NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(343)))
    lblHeader.Text = Text

    lblType.Text = My.Resources.ResourceManager.GetString("str" & 115)
    lblLocation.Text = My.Resources.ResourceManager.GetString("str" & 110)
    lblUsername.Text = My.Resources.ResourceManager.GetString("str" & 112)
    lblPassword.Text = My.Resources.ResourceManager.GetString("str" & 113)

    btnOK.Text = My.Resources.RES_OK
    btnCancel.Text = My.Resources.RES_CANCEL
    btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
    chkGuest.Text = My.Resources.ResourceManager.GetString("str" & 114)

End Sub

Private Sub frmShow(ByVal sender As System.Object, ByVal eventargs As System.EventArgs) Handles Me.VisibleChanged

    ' Any password that SetItem filled in is cleared each time the form becomes visible. Focus
    ' ends on the OK button because it is set last.
    If Me.Visible Then
        txtPassword.Text = ""
        txtUserName.Focus()
        btnOK.Focus()
    End If


End Sub

Private Sub frmConnect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    SetLanguage()

End Sub

Private Sub frmConnect_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    Dim Cancel As Boolean = eventArgs.Cancel
    Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
    ' The flag is set on every close, whatever the reason, and the event's Cancel value is written
    ' back unchanged, so closing is never blocked here.
    mCancel = True
    eventArgs.Cancel = Cancel

End Sub

Private Sub frmConnect_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    ' Stops the scrolling colour control once the form has closed.
    ctlColorScroll1.StopIt()

End Sub

Private Sub txtPassword_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPassword.GotFocus

    Dim controle As Control = txtPassword
    modControls.AutoSelect(controle)
    txtPassword = controle
    Exit Sub


End Sub

Private Sub txtPassword_EnterPressed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPassword.ReturnInvoked

    ' Enter runs the same path as clicking OK, including the guest check and the close on success.
    btnOK_Click(btnOK, New System.EventArgs())


End Sub

Private Sub txtUserName_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtUsername.Change

    ' For example, a name of only spaces trims to length 0 and disables OK.
    btnOK.Enabled = Len(Trim(txtUserName.Text)) > 0

    Exit Sub


End Sub

Private Sub txtUsername_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUsername.GotFocus

    Dim controle As Control = txtUserName
    modControls.AutoSelect(controle)
    txtUsername = controle
    Exit Sub


End Sub

Private Sub txtUserName_EnterPressed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUsername.ReturnInvoked
    btnOK_Click(btnOK, New System.EventArgs())
End Sub
End Class
