''' <summary>
''' Drives a DatabaseVisitor through a database depth first. Each top-level subnode is handled by
''' its runtime type. Folders and projects are visited, then their MAIN query is initialized and
''' searched, and every result is walked the same way. Only then is the matching Leave call made, so
''' Visit and Leave calls nest like brackets. Building parts, works and documents get a Visit
''' followed at once by its Leave, and a node of any other type gets no call at all.
''' </summary>
Public Class DefaultDBIterator
    Implements DatabaseIterator

    Public Sub Iterate(ByVal visitor As DatabaseVisitor, ByVal database As Database) Implements DatabaseIterator.Iterate

        For Each node As IEntity In CType(database, NodeLib.INode).SubNodes("")
            IterateSubNode(visitor, CType(node, NodeLib.INode))
        Next

    End Sub

    Private Sub IterateSubNode(ByVal visitor As DatabaseVisitor, ByVal node As NodeLib.INode)
        If TypeOf node Is Folder Then
            visitor.VisitFolder(CType(node, Folder))
            Dim oQuery As Query = CType(node, Folder).QueryObject("MAIN")
            oQuery.Initialize(False, True, Nothing, False)
            oQuery.Search()

            ' Each query result must be an INode, or CType throws InvalidCastException. Results
            ' are wrapped in MinimizedMemoryCollection before they are walked.
            For Each entity As IEntity In New MinimizedMemoryCollection(oQuery.ResultEntities)
                IterateSubNode(visitor, CType(entity, NodeLib.INode))
            Next
            visitor.LeaveFolder()
        ElseIf TypeOf node Is Project Then
            visitor.VisitProject(CType(node, Project))
            Dim oQuery As Query = CType(node, Project).QueryObject("MAIN")
            oQuery.Initialize(False, True, Nothing, False)
            oQuery.Search()

            For Each entity As IEntity In New MinimizedMemoryCollection(oQuery.ResultEntities)
                IterateSubNode(visitor, CType(entity, NodeLib.INode))
            Next
            visitor.LeaveProject()
        ElseIf TypeOf node Is BuildingPart Then
            visitor.visitBuildingPart(CType(node, BuildingPart))
            visitor.LeaveBuildingPart()
        ElseIf TypeOf node Is Work Then
            visitor.VisitWork(CType(node, Work))
            visitor.LeaveWork()
        ElseIf TypeOf node Is Document Then
            visitor.VisitDocument(CType(node, Document))
            visitor.LeaveDocument()
        End If

    End Sub

End Class
