''' <summary>
''' Holds one log message string in the public field mMessage.
''' </summary>
Public Class LogEvent
    Public mMessage As String
    Public Sub New(ByVal message As String)
        mMessage = message
    End Sub
End Class
