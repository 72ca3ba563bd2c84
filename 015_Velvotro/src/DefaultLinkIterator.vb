''' <summary>
''' Walks a link tree recursively and depth-first. The DocumentVisitor overload reports each child
''' entity as either a chapter or a static chapter, opening it before its child links and closing it
''' after them. When the root is a WorkDescr, static chapters receive the root's base-entity parent
''' instead of the root itself. The LinkVisitor overload wraps each subtree in plain
''' VisitLink/LeaveLink calls.
''' </summary>
Public Class DefaultLinkIterator
    Implements LinkIterator
    Public Sub Iterate(ByVal visitor As DocumentVisitor, _
                        ByVal link As Link) Implements LinkIterator.Iterate
        Dim subLink As Link

        Dim tmpParentEntity As IEntity
        tmpParentEntity = CType(link.RootEntity, IEntity)
        If TypeOf (link.RootEntity) Is WorkDescr Then
            tmpParentEntity = link.RootEntity.BaseEntity.GetParent
        End If

        If TypeOf (link.ChildEntity) Is Chapter Then
            visitor.VisitChapter(CType(link.ChildEntity, Chapter), link.RootEntity)
        Else
            visitor.VisitStaticChapter(CType(link.ChildEntity, StaticChapter), tmpParentEntity)
        End If

        For Each subLink In link.ChildLinks
            Iterate(visitor, subLink)
        Next
        If TypeOf (link.ChildEntity) Is Chapter Then
            visitor.LeaveChapter()
        Else
            visitor.LeaveStaticChapter()
        End If
    End Sub

    Public Sub Iterate(ByVal visitor As LinkVisitor, _
                   ByVal link As Link)
        visitor.VisitLink(link)
        Dim subLink As Link
        For Each subLink In link.ChildLinks
            Iterate(visitor, subLink)
        Next
        visitor.LeaveLink()
    End Sub
    
End Class
