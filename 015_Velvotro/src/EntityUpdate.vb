''' <summary>
''' Holds a single entity reference in a public field.
''' </summary>
Public Class EntityUpdate
    Public mEntity As Velvotro.IEntity
End Class
