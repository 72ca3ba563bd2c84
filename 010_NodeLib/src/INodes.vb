''' <summary>
''' Read-only collection of INode items that can be enumerated, counted, tested for membership and
''' looked up by key or position.
''' </summary>
Public Interface INodes
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer
    Function Exists(ByVal refItem As INode) As Boolean

    ReadOnly Property Contains(ByVal vKey As Object) As Boolean
    ReadOnly Property GetGuidMatch(ByVal vKey As Object) As INode
    Default ReadOnly Property Item(ByVal vKey As Object) As INode

End Interface
