' An assembly-internal contract for any type that is handed an Entity to work on.
Imports Velvotro


Friend Interface _IEntityEdit
    Sub SetEntity(ByVal refEntity As Entity)
End Interface
