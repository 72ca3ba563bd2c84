''' <summary>
''' Ends the program on a fatal error: ERR_ENDPROCESS logs the exception's full text, shows the
''' module's held error description as a critical desktop message, then ends the process.
''' </summary>
Friend Module modError
    Private mErrNumber As Integer
    Private mErrDescription As String
    Private mErrModule As String
    Private mErrSource As String
    Private mErrHelpContext As Integer
    Private mErrHelpFile As String

    Private mLastDLLError As Integer

    Public Sub ERR_ENDPROCESS(ByVal refErr As Exception, ByVal strModule As String)
        WriteLog(refErr.ToString())
        Desktop.DefaultInstance.x_ProcessMessage(mErrDescription, Enums.enmMessageType.Critical, Nothing)
        Desktop.DefaultInstance.x_ProcessEnd(False)
    End Sub
End Module
