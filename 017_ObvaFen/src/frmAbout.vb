''' <summary>
''' Product name, version and copyright of the program.
''' </summary>
Friend Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            ' The title is the resource string looked up by the built key, then a space and the
            ' product name.
            Me.Text = My.Resources.ResourceManager.GetString("str" & CStr(107)) & " " & .ProductName
            lblProduct.Text = .ProductName
            ' Version.ToString gives every part the assembly version has, so 1.2 shows as 1.2.0.0.
            lblVersion.Text = "Version " & .Version.ToString()
            lblCopyright.Text = .Copyright
        End With
        ' The same logo resource the spinning logo turns, shown here upright.
        picLogo.Image = My.Resources.ludoclogo
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub
End Class
