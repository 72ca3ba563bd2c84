''' <summary>
''' Hands out sequential string keys "0", "1", "2" from one shared counter.
''' </summary>
Public Class Key
    Private Shared mKey As Integer = 0
    Public Shared Function GetKey() As String
        Dim newKey As String = mKey.ToString()
        mKey = mKey + 1
        Return newKey
    End Function

End Class
