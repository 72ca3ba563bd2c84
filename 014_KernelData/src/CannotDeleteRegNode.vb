''' <summary>
''' Exception that holds only a caller-supplied message, with no inner exception or added fields.
''' </summary>
Public Class CannotDeleteRegNode
    Inherits Exception
    Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
