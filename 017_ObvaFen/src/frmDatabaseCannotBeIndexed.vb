''' <summary>
''' Tells that a database can't be indexed for search. Ticking the box turns the warning off in
''' the settings.
''' </summary>
Friend Class frmDatabaseCannotBeIndexed

    Private mSettings As Velvotro.Settings

    Public Sub New(ByVal databaseName As String, ByVal settings As Velvotro.Settings)
        InitializeComponent()
        mSettings = settings
        Me.Text = My.Application.Info.ProductName
        lblMessage.Text = "Databasen '" & databaseName & "' kan ikke indekseres, så dens indhold kan ikke findes med søgningen."
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If chkDontShow.Checked Then mSettings.ShowDatabaseIndexWarning = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
