''' <summary>
''' Asks for the size of a new table and whether it is exported vertically. The dialog keeps its
''' last values between uses.
''' </summary>
Friend Class frmInsertTable

    Private mCancelled As Boolean = True

    ''' <summary>
    ''' True unless the last use of the dialog ended with OK.
    ''' </summary>
    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return mCancelled
        End Get
    End Property

    Public ReadOnly Property Rows() As Integer
        Get
            Return CInt(nudRows.Value)
        End Get
    End Property

    Public ReadOnly Property Cols() As Integer
        Get
            Return CInt(nudCols.Value)
        End Get
    End Property

    Public ReadOnly Property VerticalTableExport() As Boolean
        Get
            Return chkVertical.Checked
        End Get
    End Property

    Private Sub frmInsertTable_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        mCancelled = True
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        mCancelled = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
