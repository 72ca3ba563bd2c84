''' <summary>
''' Modal dialog that asks for a revision name and reports the choice through DialogResult. OK
''' accepts an empty name only when the constructor flagged a first revision, replacing it with a
''' single space. Otherwise an empty name shows a required-name message and keeps the dialog open.
''' Each text edit re-marks OK as the default button.
''' </summary>
Public Class frmChooseRevisionName

    Private mFirstRevision As Boolean

    Public Sub New(ByVal firstRevision As Boolean)
        InitializeComponent()
        mFirstRevision = firstRevision
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If mFirstRevision AndAlso RevisionName.Text.Length = 0 Then
            RevisionName.Text = " "
        End If
        If RevisionName.Text.Length > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show(My.Resources.RES_REVISONNAME_REQUIRED)

        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub RevisionName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevisionName.TextChanged
        btnOk.NotifyDefault(True)
    End Sub
End Class
