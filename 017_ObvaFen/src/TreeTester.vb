''' <summary>
''' Builds a fixed-shape test tree of NodeLib.INode objects and hands its root to CtlTree1 each time
''' the form is resized. MyNode and Childs build each other recursively: each node creates a Childs
''' collection, and that collection creates its nodes one level deeper. The whole tree is therefore
''' built eagerly inside the root's constructor. Keys come from one counter shared by all nodes.
''' </summary>
Public Class TreeTester

    Private Sub TreeTester_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Every resize discards the previous tree and builds a new one of 31 nodes.
        CtlTree1.RootItem = New MyNode(5, 0, 0)
    End Sub
End Class

Public Class MyNode
    Implements NodeLib.INode

    Private mChildren As NodeLib.INodes
    Private mChilds As Integer
    Private mKey As Integer
    ''' <summary>
    ''' This counter is shared by all MyNode instances and never reset, so a tree built on a later
    ''' resize starts its keys at 31, then 62, and so on.
    ''' </summary>
    Private Shared mSharedKey As Integer = 0

    Public Overloads ReadOnly Property Key() As String Implements NodeLib.INode.Key
        Get
            Return mKey.ToString
        End Get
    End Property
    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            Return mKey.ToString
        End Get
    End Property

    Public ReadOnly Property Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            Return "root" & mKey
        End Get
    End Property
    Public ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return mChildren
        End Get
    End Property
    Public Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Return NodeLib.Enums.enmButtonStatus.Enabled
    End Function

    Public ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            Return 0
        End Get
    End Property

    Public Sub New(ByVal childs As Integer, ByVal key As Integer, ByVal level As Integer)
        ' The child count comes from the level: nodes at levels 0 and 1 get five children and
        ' deeper nodes none. Starting from a root at level 0, this gives 1 + 5 + 25 = 31 nodes.
        mChilds = IIf(level > 1, 0, 5)
        ' The key is taken before the children are built, so keys run in depth-first pre-order:
        ' root 0, first child 1, its children 2 to 6, second child 7.
        mKey = mSharedKey
        mSharedKey += 1
        mChildren = New Childs(mChilds, mKey, level + 1)
    End Sub
End Class

Public Class Childs
    Implements NodeLib.INodes

    Private mChilds As Integer
    Private mCollection As New List(Of MyNode)

    Public Overloads ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            For Each nde As MyNode In mCollection
            Next
        End Get
    End Property
    Public Overloads ReadOnly Property GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.GetGuidMatch
        Get
            Return Nothing
        End Get
    End Property
    Public Overloads ReadOnly Property Count() As Integer Implements NodeLib.INodes.Count
        Get
            Return mChilds
        End Get
    End Property
    Public Function Exists(ByVal refItem As NodeLib.INode) As Boolean Implements NodeLib.INodes.Exists
        Return False
    End Function
    Public Overloads ReadOnly Property Item(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.Item
        Get

        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements NodeLib.INodes.GetEnumerator
        ' Enumeration walks the built list, whose length matches the Count reported from mChilds
        ' once construction has finished.
        Return mCollection.GetEnumerator
    End Function


    Public Sub New(ByVal childs As Integer, ByVal key As Integer, ByVal level As Integer)
        mChilds = childs
        For i As Integer = 0 To mChilds - 1
            mCollection.Add(New MyNode(0, i + key + 1, level))
        Next
    End Sub
End Class
