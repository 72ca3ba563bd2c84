' Shows the progress of a process run by a Velvotro.Desktop, whose events are wired to the
' handlers here. ProcessStarted resets the list and bar, ProcessShow opens the window under
' mParentWindow, ProcessPercent and ProcessMessage update it, and ProcessHide either hides it or
' offers btnClose.
Option Strict On

Friend Class frmProgress
    Inherits System.Windows.Forms.Form
	
    Private mParentWindow As frmMain
    Private Sub InitializeEventHandlers(ByVal desktop As Velvotro.Desktop)
        AddHandler desktop.ProcessHide, AddressOf mDesktop_ProcessHide
        AddHandler desktop.ProcessMessage, AddressOf mDesktop_ProcessMessage
        AddHandler desktop.ProcessPercent, AddressOf mDesktop_ProcessPercent
        AddHandler desktop.ProcessShow, AddressOf mDesktop_ProcessShow
        AddHandler desktop.ProcessStarted, AddressOf mDesktop_ProcessStarted
    End Sub 'LDSPROG

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        'Luk
        Me.btnClose.Visible = False
        Me.Hide()
    End Sub

    'ProcessHide Event
    '=================
    Private Sub mDesktop_ProcessHide(ByVal fAutoHide As Boolean)
        If (fAutoHide) Then
            Me.Hide()
        Else
            Me.btnClose.Visible = True
            If (Me.btnClose.Visible) Then
                Me.btnClose.Focus()
            End If
        End If
    End Sub

    'ProcessMessage Event
    '====================
    Private Sub mDesktop_ProcessMessage(ByVal refMessage As Velvotro.SystemMessage)
        ' Only an already shown window is brought forward, but every message is still added.
        If Visible Then Me.Activate()
        lstMessages.AddMessage(refMessage)
    End Sub

    'ProcessPercent Event
    '====================
    Private Sub mDesktop_ProcessPercent(ByVal iPercent As Short)
        pBar.ProgressValue = iPercent
        ' A percent of 42 gives the text "42 %".
        pBar.SetTextAndProgress(iPercent, CStr(CInt(iPercent)) & " %")
    End Sub

    'ProcessShow Event
    '=================
    Private Sub mDesktop_ProcessShow(ByVal strProcessName As String, ByVal fMessageListMode As Boolean, ByVal fShowPercent As Boolean)

        'Best?ck at processvinduet er synligt
        If (Not Visible) Then
            ' Refresh paints the window at once rather than waiting for the next redraw.
            Show(mParentWindow)
            Refresh()
        End If
        
    End Sub

    'ProcessStarted Event
    '=====================
    Private Sub mDesktop_ProcessStarted()
        ' Clears the previous run's messages and percent before a new process reports.
        lstMessages.Clear()
        pBar.SetTextAndProgress(0, "")
    End Sub

End Class
