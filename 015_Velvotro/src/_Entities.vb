' Enumerable entity collection contract: filtering by entity type or write access yields another
' _Entities, items are found by key or GUID match, and entities are added singly or from another
' collection, with a count and type exposed.
Imports NodeLib

Public Interface _Entities
    Inherits System.Collections.IEnumerable
    Default ReadOnly Property FilterEntities(ByVal strEntityType As String) As _Entities
    ReadOnly Property WriteAccessProjects As _Entities

    ReadOnly Property GetGuidMatch(ByVal vKey As Object) As INode
    ReadOnly Property Contains(ByVal vKey As Object) As Boolean

    Sub Add(ByVal refEntity As IEntity)

    ReadOnly Property EntityType() As String
    ReadOnly Property Count() As Integer
    Sub AddEntities(ByVal refEntities As _Entities)
    Function Delete()
    ReadOnly Property item(ByVal vKey As Object) As IEntity
    ReadOnly Property BaseItem(ByVal vKey As Object) As IEntity
End Interface
