''' <summary>
''' Holds one indexing message string in a public, writable field.
''' </summary>
Public Class IndexingMessageEvent
    Public message As String
    Public Sub New(ByVal message As String)
        Me.message = message
    End Sub
End Class
