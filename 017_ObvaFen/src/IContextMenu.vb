Class IContextMenu
    ''' <summary>
    ''' The body is empty: every ActionCode is ignored and refNode comes back unchanged.
    ''' </summary>
    Public Sub Action(ByVal ActionCode As Integer, ByRef refNode As NodeLib.INode)
    End Sub
End Class
