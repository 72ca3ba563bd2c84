''' <summary>
''' Shown while the program closes the desktop and its databases.
''' </summary>
Friend Class frmExit

    Private Sub frmExit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.ProductName
        lblMessage.Text = "Afslutter " & My.Application.Info.ProductName & " ..."
    End Sub

    Private Sub frmExit_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Painted at once: the closing work that follows Show keeps the message loop busy.
        If Me.Visible Then Me.Refresh()
    End Sub
End Class
