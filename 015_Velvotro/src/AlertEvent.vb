''' <summary>
''' Carries one alert text, stored as given in a public field.
''' </summary>
Public Class AlertEvent
    Public message As String

    Public Sub New(ByVal message As String)
        Me.message = message
    End Sub

End Class
