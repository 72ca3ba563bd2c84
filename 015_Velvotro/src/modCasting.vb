''' <summary>
''' Typed pass-through helpers that return an entity or link under a stated type. They also read a
''' link's child entity or an entity's database and project, and test whether an entity is a Link.
''' </summary>
Module modCasting

    Public Function IEntity(ByVal refEntity As IEntity) As IEntity
        Return refEntity
    End Function

    Public Function ILink(ByVal refLink As Link) As Link
        Return refLink
    End Function

    Public Function IChildEntity(ByVal refLink As Link) As IEntity
        Return refLink.ChildEntity
    End Function

    Public Function IsLink(ByVal refEntity As IEntity) As Boolean
        If TypeOf refEntity Is Link Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IEntityDatabase(ByVal refEntity As IEntity) As Database
        Return refEntity.DataBase
    End Function

    Public Function IEntityProject(ByVal refEntity As IEntity) As Project
        Return refEntity.Project
    End Function

End Module
