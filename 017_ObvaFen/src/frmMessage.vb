Imports ObvaFen.Common
''' <summary>
''' Error dialog: SetError logs an exception and shows its message and stack trace, including one
''' inner exception. The button handlers record the user's choice in LastAction, which the caller
''' reads after the dialog closes or hides.
''' </summary>
Friend Class frmMessage
    Inherits System.Windows.Forms.Form

    Private mLastAction As modErrorHandler.enmErrorHandling

    Private Sub btnAbort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAbort.Click
        mLastAction = modErrorHandler.enmErrorHandling.ehAbort
        ' Abort, Ignore and Retry only hide the form, so the caller can still read LastAction from
        ' the live instance, while OK closes it.
        Me.Hide()
        Me.Refresh()
    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        mLastAction = modErrorHandler.enmErrorHandling.ehOK
        Me.Close()
    End Sub

    Private Sub btnIgnore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnIgnore.Click
        mLastAction = modErrorHandler.enmErrorHandling.ehIgnore
        Me.Hide()
        Me.Refresh()
    End Sub

    Private Sub btnRetry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRetry.Click
        mLastAction = modErrorHandler.enmErrorHandling.ehRetry
        Me.Hide()
        Me.Refresh()
    End Sub

    ReadOnly Property LastAction() As modErrorHandler.enmErrorHandling
        Get
            LastAction = mLastAction
        End Get
    End Property

    Public Sub SetError(ByVal err As Exception)
        modVelvotro.WriteLog(err.ToString, Enums.enmLogGroup.Errors)

        ' Message and stack trace are joined with no separator, and only the first level of
        ' InnerException is appended.
        lblText.Text = err.Message & err.StackTrace
        If Not err.InnerException Is Nothing Then
            lblText.Text = lblText.Text & " Inner " & err.InnerException.Message & err.InnerException.StackTrace
        End If
    End Sub

    Private Sub SetLanguage()
        ' Captions come from resources named "str" plus a number, and the title also passes
        ' through NOAMP.
        Me.Text = modClientMacros.NOAMP(My.Resources.ResourceManager.GetString("str" & 371))
        btnAbort.Text = My.Resources.ResourceManager.GetString("str" & 104)
        btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
    End Sub

    Private Sub frmMessage_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetLanguage()

    End Sub
End Class
