''' <summary>
''' The IEntity and INode members of Link that the child entity answers.
''' </summary>
Partial Public Class Link

    Private Function IEntity_Save() As Boolean Implements IEntity.Save
        Return m.Child.Save()
    End Function

    Private ReadOnly Property IEntity_Item(ByVal strRoleKey As String) As Links Implements IEntity.Item
        Get
            Return m.Child.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property INode_Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            Return MACRO_INODE(m.Child).Name(UseLongName)
        End Get
    End Property

    ''' <summary>
    ''' Whether the link can be hung under targetLink (Nothing: at the top of its role): the target
    ''' must belong to the same root and be neither this link nor a link below it.
    ''' </summary>
    Public Function CanMoveToParent(ByVal targetLink As Link) As Boolean
        If targetLink Is Nothing Then Return m.ParentLink IsNot Nothing
        If targetLink.RootEntity IsNot m.Root Then Return False
        Dim refLink As Link = targetLink
        While refLink IsNot Nothing
            If refLink Is Me Then Return False
            refLink = refLink.ParentLink
        End While
        Return True
    End Function

    ''' <summary>
    ''' Resets the child entity, so its data is read again on next use.
    ''' </summary>
    Public Sub Reset_Renamed()
        If m.Child IsNot Nothing Then m.Child.Reset_Renamed()
    End Sub

End Class
