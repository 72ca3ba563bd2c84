''' <summary>
''' Confirmation dialog whose Yes and No buttons record the user's choice in mCancel and then close
''' the form, and the caller reads that choice through CancelError once the dialog returns. Captions
''' come from numbered string resources, set when the form loads.
''' </summary>
Friend Class frmVirusWarning
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Defaults to False, so closing the form without either button reads as not cancelled.
    ''' </summary>
    Private mCancel As Boolean
    Private Sub btnNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNo.Click
        mCancel = True
        ' Close ends the modal dialog without disposing it, so the caller can still read CancelError
        ' afterwards; Hide would leave the owner disabled under Mono.
        Me.Close()
        ' Refresh and DoEvents let pending paint and close messages run before the handler
        ' returns.
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub btnYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnYes.Click
        ' Set explicitly so a reused instance clears an earlier No.
        mCancel = False
        Me.Close()
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub SetLanguage()
        '===================
        'Set buttons
        '===================
        lblWarning.Text = modClientMacros.NOAMP(My.Resources.ResourceManager.GetString("str" & 369))
        lblWarningText.Text = modClientMacros.NOAMP(My.Resources.ResourceManager.GetString("str" & 370))
        btnYes.Text = My.Resources.ResourceManager.GetString("str" & 125)
        btnNo.Text = My.Resources.ResourceManager.GetString("str" & 126)
        btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
    End Sub
    Private Sub frmVirusWarning_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetLanguage()
    End Sub
    Public ReadOnly Property CancelError() As Boolean
        Get
            ' True means the user pressed No.
            CancelError = mCancel
        End Get
    End Property
End Class
