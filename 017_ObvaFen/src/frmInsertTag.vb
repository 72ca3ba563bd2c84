''' <summary>
''' Lets the user pick one of the tags that may be inserted where the caret is.
''' </summary>
Friend Class frmInsertTag

    ''' <summary>
    ''' Lists the tags and selects the first.
    ''' </summary>
    Public Sub Populate(ByVal tags As String())
        lstTags.Items.Clear()
        lstTags.Items.AddRange(tags)
        If lstTags.Items.Count > 0 Then lstTags.SelectedIndex = 0
    End Sub

    Public ReadOnly Property SelectedTag() As String
        Get
            Return CStr(lstTags.SelectedItem)
        End Get
    End Property

    Private Sub lstTags_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTags.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
