#Region "Imports"
Imports System.ComponentModel
Imports System.Resources
Imports SolveRa
Imports Velvotro
#End Region
Friend Class frmLicenseIdBPas
    Inherits Form

#Region "Construction and initialization"
    'Initialization.
    ' BPas license object for handling all licensing functions,
    ' BPas license: Create a new instance and set it

    Private Start As Boolean
    Private mBPasLicens As BPasLicens
    Private TimerTaeller As Integer

    Public Delegate Sub LicenseFailedEventHandler()
    Public Event LicenseFailed As LicenseFailedEventHandler

    Private Shared mFrmLicenseId As frmLicenseIdBPas

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal bPasLicense As BPasLicens)
        MyBase.New()
        mBPasLicens = bPasLicense
        Try
            mFrmLicenseId = Me
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            Me.WriteLicensLine("Henter Licens-id: " & GetSetting(AppName:="Velvotro", Section:="LicensForm", Key:="LicensId", [Default]:=""))
            ' Initialize and CheckLicense replace this with the BrugerIdBpas setting before the
            ' dialog is shown.
            txtBruger.Text = GetSetting(AppName:="Velvotro", Section:="LicensForm", Key:="LicensId", [Default]:="")

            Me.WriteLicensLine("frmLicenceId loaded.")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region
    'UPGRADE_WARNING: Event Afslut.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Afslut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Afslut.Click
        ' This only raises LicenseFailed. The form is not closed here.
        RaiseEvent LicenseFailed()
    End Sub

   
    'UPGRADE_WARNING: Event btnHelp.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        Utility.Shell.Open("http://support.example/")
    End Sub

    ''' <summary>Called by Desktop load.
    ''' If no velvotro study version, then checks the license with the license server,
    ''' else skip the total license function.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Initialize()
        ' A study version skips all licence checks, so the timer is never started.
        If mBPasLicens.ValidStudyVersion Then Exit Sub

        ' Interval 3000 with the countdown in Timer1_Tick gives a check on the first tick, about 3
        ' s in, and then one every 11 ticks, about 33 s.
        If Not mBPasLicens.HasLicenseExpired(Velvotro.Desktop.DefaultInstance.Settings.PreferIPLogin) Then
            Timer1.Enabled = True
            TimerTaeller = 0
            Timer1.Interval = 3000

        Else
            Dim showLoginDialog As Boolean = True
            ' Only the first configured IP address is tried. A successful IP login skips the
            ' prompt and goes straight to CheckLicense.
            If Velvotro.Desktop.DefaultInstance.Settings.PreferIPLogin Then showLoginDialog = Not mBPasLicens.AuthenticateIPUser(Velvotro.Desktop.DefaultInstance.Settings.IPAddress(0))

            ' When every licence is in use, this form shows the server message instead of the
            ' prompt. No new login is attempted until the user presses Ok.
            If showLoginDialog And mBPasLicens.LastErrorAllLicensesUsed = True Then
                If Not Me.Visible Then
                    'ShowDialog is set modal to disable the Administrator program.
                    txtBruger.Text = GetSetting(AppName:="Velvotro", Section:="LicensForm", Key:="BrugerIdBpas", [Default]:="")
                    ErrorTextBox.Text = mBPasLicens.LastErrorMessage
                    Me.ShowDialog()
                End If
            Else
                If showLoginDialog Then
                    'ShowDialog
                    If System.Windows.Forms.DialogResult.OK = frmLicensePromptBPas.ShowDialog(Me) Then
                        txtBruger.Text = frmLicensePromptBPas.txtUser.Text
                        txtPassword.Text = frmLicensePromptBPas.txtPassword.Text
                        SaveSetting(AppName:="Velvotro", Section:="LicensForm", Key:="BrugerIdBpas", Setting:=txtBruger.Text)
                    Else
                        ' The timer is stopped so that no further check runs once failure has been
                        ' signalled.
                        Timer1.Enabled = False
                        'Exit Velvotro
                        RaiseEvent LicenseFailed()
                        Exit Sub
                    End If

                    WriteLicensLine("BPas initialiser Begin")

                    mBPasLicens.AuthenticateUser(txtBruger.Text, txtPassword.Text)
                    WriteLicensLine("BPas initialiser End")
                End If

                ' This is reached after a prompted login and also after a successful IP login.
                CheckLicense()
            End If
        End If
    End Sub


    'UPGRADE_WARNING: Event Send.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'

    Public Sub Send_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Send.Click
        Dim showLoginDialog As Boolean = True

        If Velvotro.Desktop.DefaultInstance.Settings.PreferIPLogin Then showLoginDialog = Not mBPasLicens.AuthenticateIPUser(Velvotro.Desktop.DefaultInstance.Settings.IPAddress(0))

        If showLoginDialog Then
            ' The e-mail is saved only when the prompt form was not closed with its cancel button.
            If Not frmLicensePromptBPas.AfslutPressed Then SaveSetting(AppName:="Velvotro", Section:="LicensForm", Key:="BrugerIdBpas", Setting:=txtBruger.Text)

            mBPasLicens.AuthenticateUser(txtBruger.Text, txtPassword.Text)
        End If
        ' Send stays disabled until the user edits the e-mail or password, which prevents repeated
        ' submits of the same credentials.
        Send.Enabled = False

        'Launch a check license.
        CheckLicense()

        WriteLicensLine("Send_Click End")

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        Try
            ' The countdown runs 10 to 0 across ticks, so a check runs on every eleventh tick.
            If TimerTaeller <= 0 Then
                'time to make a new check
                TimerTaeller = 10

                'launch a new check
                CheckLicense()

            Else
                'count down
                TimerTaeller = TimerTaeller - 1
            End If
        Catch ex As Exception
            Me.WriteLicensLine(ex.ToString)
        End Try
    End Sub

    Public Sub CheckLicense()

        If mBPasLicens.ValidStudyVersion Then
            Exit Sub
        End If

        If mBPasLicens.HasLicenseExpired(Velvotro.Desktop.DefaultInstance.Settings.PreferIPLogin) Then
            ' The timer and Send stay off until the user changes a field and presses Ok again.
            Timer1.Enabled = False
            Send.Enabled = False
            ' ShowDialog cannot be called on a form that is already visible, so the dialog is only
            ' opened when hidden.
            If Not Me.Visible Then
                'ShowDialog is set modal to disable the Administrator program.
                txtBruger.Text = GetSetting(AppName:="Velvotro", Section:="LicensForm", Key:="BrugerIdBpas", [Default]:="")
                ErrorTextBox.Text = mBPasLicens.LastErrorMessage
                Me.ShowDialog()
            End If
        Else
            ' A valid licence hides the dialog, which closes it if it is open.
            Me.Visible = False
        End If
    End Sub

    Private Sub WriteLicensLine(ByVal message As String)
        WriteLog(message, Enums.enmLogGroup.Licens, False)
    End Sub

    'UPGRADE_WARNING: Event txtPassword.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        Send.Enabled = True
    End Sub

    'UPGRADE_WARNING: Event txtBruger.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtBruger_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBruger.TextChanged
        Send.Enabled = True
    End Sub

End Class
