' Walks every project of a database and reports the node tree to a visitor. The top-level entities
' come from database.p_ReadAllProjects. Folders and projects run their "MAIN" query and recurse
' into its results inside a Visit/Leave pair. Building parts, works and documents get a single
' visit call with no leave. Each level is wrapped in a single-pass MinimizedMemoryCollection, and
' node types not listed are ignored.
Imports NodeLib

Public Class NotConnectedDBIterator
    Implements DatabaseIterator
    Public Sub Iterate(ByVal visitor As DatabaseVisitor, _
                    ByVal database As Database) Implements DatabaseIterator.Iterate
        Dim entity As IEntity
        ' The Using block ends the top-level walk with a Dispose call. The collection can be
        ' enumerated only once.
        Using entities = New MinimizedMemoryCollection(database.p_ReadAllProjects())
            For Each entity In entities
                IterateSubNode(visitor, entity)
            Next
        End Using
    End Sub

    Private Sub IterateSubNode(ByVal visitor As DatabaseVisitor, ByVal node As INode)
        If TypeOf (node) Is Folder Then
            visitor.VisitFolder(node)
            Dim Query As Query
            Dim subEntity As IEntity
            Query = CType(node, Folder).QueryObject("MAIN")
            ' Initialize and Search must both run before ResultEntities is read.
            Query.Initialize(False, True)
            Query.Search()
            ' Each result is walked depth-first before LeaveFolder, so the nesting of the visit
            ' calls follows the nesting of the folders.
            For Each subEntity In New MinimizedMemoryCollection(Query.ResultEntities)
                IterateSubNode(visitor, subEntity)
            Next
            visitor.LeaveFolder()
        ElseIf TypeOf (node) Is Project Then
            visitor.VisitProject(node)
            Dim Query As Query
            Dim subEntity As IEntity
            Query = CType(node, Project).QueryObject("MAIN")
            ' Projects expand the same way as folders, through their own "MAIN" query.
            Query.Initialize(False, True)
            Query.Search()
            For Each subEntity In New MinimizedMemoryCollection(Query.ResultEntities)
                IterateSubNode(visitor, subEntity)
            Next
            visitor.LeaveProject()
        ElseIf TypeOf (node) Is BuildingPart Then
            visitor.visitBuildingPart(node)
        ElseIf TypeOf (node) Is Work Then
            visitor.VisitWork(node)
        ElseIf TypeOf (node) Is Document Then
            visitor.VisitDocument(node)
        End If
    End Sub
End Class
