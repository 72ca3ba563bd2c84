Friend Class frmNewDomain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog ends by its DialogResult, which hides it rather than closing it, so the caller
    ''' can still read Cancelled afterwards and its owner is enabled again.
    ''' </summary>
    Private mCancel As Boolean

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Cancelled = mCancel
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        mCancel = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        mCancel = False
        ' Saves the full address from CreateURL, not the raw text.
        Velvotro.Desktop.DefaultInstance.Settings.DomainAdd(Velvotro.Desktop.DefaultInstance.CreateURL(txtDomain.Text).FullAddress)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub txtDomain_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDomain.TextChanged
        ' Whitespace-only text keeps OK disabled.
        btnOK.Enabled = Len(Trim(txtDomain.Text)) > 0
    End Sub

End Class
