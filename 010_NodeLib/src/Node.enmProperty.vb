Partial Public Class Node
    ''' <summary>
    ''' The first index of a name/value list read from the registry: 0 the value's name (the key),
    ''' 1 its value.
    ''' </summary>
    Public Enum enmProperty
        prpKey = 0
        prpValue = 1
    End Enum
End Class
