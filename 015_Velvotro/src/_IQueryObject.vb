''' <summary>
''' Keyed query store that is told when entities are added or deleted.
''' </summary>
Public Interface _IQueryObject

    Sub EntityDeleted(ByVal refEntity As IEntity)
    Sub AddEntity(ByVal refEntity As IEntity)
    Sub DeleteQuery(ByVal strKey As String)
    Default ReadOnly Property QueryObject(ByVal strKey As String) As Query

End Interface
