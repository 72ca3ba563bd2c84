Friend Class frmLicenseLock
#Region "Variables"
    Private mBPasLicens As SolveRa.BPasLicens

#End Region 'Variables

#Region "Methods"

    ''' <summary>
    ''' Runs on every visibility change, hiding included, and limits the date picker to the span
    ''' from now to seven days ahead, starting at now.
    ''' </summary>
    Private Sub frmLicenseLock_Visible(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.VisibleChanged
        Dato.MaxDate = DateAdd(DateInterval.Day, 7, Now)
        Dato.MinDate = Now
        Dato.Value = Now
        ' LaasOp can be used only while the license is locked, and the focus goes to LaasOp when
        ' locked and to Annuler otherwise.
        LaasOp.Enabled = mBPasLicens.IsLicenseLocked()

        If mBPasLicens.IsLicenseLocked() Then
            LaasOp.Focus()
        Else
            Annuler.Focus()
        End If

    End Sub

    Private Sub Laas_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Laas.Click
        Laas.Enabled = False
        ' Joins the chosen day with the hour and minute boxes, so 14 and 30 give 14:30 that day,
        ' and Date.Parse reads it in the current culture.
        Dim success As Boolean = mBPasLicens.LockLicense(Date.Parse(Dato.Value.Date.ToShortDateString & " " & timer_Renamed.Text & ":" & minutter.Text))
        Laas.Enabled = True

        If success Then
            ' Hiding the form raises VisibleChanged again.
            SetVisibilty(Me, False)
        Else
            MessageBox.Show(My.Resources.LicenseLockFailed)
        End If

    End Sub

    Private Sub Annuler_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Annuler.Click
        SetVisibilty(Me, False)
    End Sub

    Private Sub LaasOp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LaasOp.Click

        ' On failure the form stays open after the message.
        If mBPasLicens.UnlockLicense() Then
            SetVisibilty(Me, False)
        Else
            MessageBox.Show(My.Resources.LicenseUnLockFailed)

        End If

    End Sub

#End Region 'Methods

End Class
