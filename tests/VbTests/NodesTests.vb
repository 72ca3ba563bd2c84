Imports Xunit

''' <summary>
''' NodeLib's list of nodes: GetGuidMatch finds a node by its key in the list or in a child's list.
''' </summary>
Public Class NodesTests

    <Fact>
    Public Sub GetGuidMatchFindsKeyInListAndChildList()
        Dim child As New NodeLib.Node
        child.Init("CHILD", "Child")
        Dim parent As New NodeLib.Node
        parent.Init("PARENT", "Parent")
        parent.AddSubNode(child)
        Dim list As New NodeLib.Nodes
        list.Add(parent)

        Assert.Same(parent, list.GetGuidMatch("PARENT"))
        Assert.Same(child, list.GetGuidMatch("CHILD"))
    End Sub
End Class
