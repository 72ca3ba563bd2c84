''' <summary>
''' Contract for a tree view that tracks its root and selection and redraws, adds or removes single
''' nodes.
''' </summary>
Public Interface INodeContainer
    
    Property SelectedNode() As INode
    Property RootNode() As INode
    Sub ShowRootNode(ByVal NewVal As Boolean)

    Sub RedrawNode(ByVal refItem As INode, ByVal NameAndIconOnly As Boolean)
    Sub AddNode(ByVal refItem As INode)
    Sub DeleteNode(ByVal refItem As INode)

End Interface
