''' <summary>
''' Reports an exception through modVelvotro.SendError, then shows it modally in frmMessage.
''' ERRORHANDLER returns frmMessage.LastAction once the dialog closes. SHOWALERT first resets the
''' cursor to the default.
''' </summary>
Module modErrorHandler

    Public Enum enmErrorHandling
        ehOK = 1
        ehCancel = 2
        ehRetry = 4
        ehIgnore = 8
        ehAbort = 16
        ''' <summary>
        ''' 14 is ehCancel, ehRetry and ehIgnore combined (2 + 4 + 8).
        ''' </summary>
        ehStandard = 14
    End Enum

    Public Function ERRORHANDLER(ByRef refErr As Exception) As enmErrorHandling

        modVelvotro.SendError(refErr)

        frmMessage.SetError(refErr)
        frmMessage.ShowDialog()

        ERRORHANDLER = frmMessage.LastAction

    End Function

    Public Function SHOWALERT(ByVal err As Exception) As enmErrorHandling

        modVelvotro.SendError(err)
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        frmMessage.SetError(err)
        frmMessage.ShowDialog()


    End Function

End Module
