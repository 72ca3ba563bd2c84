''' <summary>
''' Keeps child INode items in a VB Collection keyed by each item's Key, so Add throws on a
''' duplicate key and Item accepts either that key or a 1-based index. The collection is itself an
''' INode: its SubNodes returns itself, its name defaults to "Nodes", its key is "SUBNODES" plus a
''' value from Utility.Key.GetKey, and DefaultAction and QueryFunctionality pass through to the
''' single child when Count is 1. FindTreeNodeKey and GetGuidMatch check this level first, then
''' recurse into each child's SubNodes. DistinctNodesCollection flattens the whole subtree, each
''' parent before its children, into a new Collection, which throws if two descendants share a key.
''' </summary>
<System.Runtime.InteropServices.ProgId("Nodes_NET.Nodes")> Public Class Nodes
    Implements System.Collections.IEnumerable, INode, INodes
    Private mCol As Collection

    Private mName As String         ' Nodes
    Private mTypename As String
    Private mKey As String
    Private mSecondaryKey As String


    Public ReadOnly Property DistinctNodesCollection() As Collection
        Get
            Dim objCon As New Collection
            x_AddNodes(objCon)
            DistinctNodesCollection = objCon
        End Get
    End Property

    Public ReadOnly Property MixedTypes() As Boolean
        Get
            Return Len(mTypename) = 0 And Count > 0
        End Get
    End Property

    Private ReadOnly Property DataObject_Files()
        Get

        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get
            Dim objNode As INode

            If Count = 1 Then
                objNode = Item(1)
                INode_DefaultAction = objNode.DefaultAction()
            End If
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements INode.Key
        Get
            INode_Key = mKey
        End Get
    End Property

    Private ReadOnly Property INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            INode_SecondaryKey = mSecondaryKey
        End Get
    End Property

    Public Property Name() As String
        Get
            Name = mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Private ReadOnly Property Nodes_Name(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Nodes_Name = mName
        End Get
    End Property

    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            INode_SubNodes = Me
        End Get
    End Property

    'returns the number of Nodes in the collection
    Public ReadOnly Property Count() As Integer Implements INodes.Count
        Get
            Count = mCol.Count
        End Get
    End Property

    'finds whether an element exists in the collection.
    'vKey contains the Key of the element in question
    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements INodes.Contains
        Get
            Contains = mCol.Contains(CStr(vKey))
        End Get
    End Property

    'used to retrieve an element from the collection
    'vKey contains either the Key or the Index number
    'of the element to be retrieved
    Default Public ReadOnly Property Item(ByVal vKey As Object) As INode Implements INodes.Item
        Get
            Item = CType(mCol.Item(vKey), INode)
        End Get
    End Property

    Friend Function x_AddNodes(ByVal refCols As Collection)
        Dim objItem1 As INode
        Dim objNodes1 As Nodes
        For Each objItem1 In Me
            refCols.Add(objItem1, objItem1.Key())
            objNodes1 = CType(objItem1.SubNodes(), Nodes)
            objNodes1.x_AddNodes(refCols)
        Next
    End Function

    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As INode Implements INodes.GetGuidMatch
        Get
            Dim objItem As INode
            Dim objIterator As Nodes
            Dim blnReturn As Boolean

            If Contains(vKey) Then
                GetGuidMatch = Item(vKey)
            Else
                For Each objItem In Me
                    objIterator = CType(objItem.SubNodes(), Nodes)

                    blnReturn = objIterator.GetGuidMatch(vKey) Is Nothing

                    If Not blnReturn Then
                        GetGuidMatch = objIterator.GetGuidMatch(vKey)
                    End If
                Next
            End If
        End Get
    End Property

    Public Function FindTreeNodeKey(ByVal strKey As String) As INode
        'This function is to allow hyper link click results by via Key
        'e.g. ..//Nodes/POI_GUID
        Dim objNode As INode
        Dim objNodes As Nodes
        Dim objIterator As INode

        If Contains(strKey) Then
            objNode = Item(strKey)
        End If

        If objNode Is Nothing Then
            For Each objIterator In Me
                If TypeOf objIterator.SubNodes() Is Nodes Then
                    objNodes = CType(objIterator.SubNodes(), Nodes)

                    objNode = objNodes.FindTreeNodeKey(strKey)

                    If Not (objNode Is Nothing) Then
                        Exit For
                    End If
                End If
            Next
        End If

        FindTreeNodeKey = objNode

    End Function

    'this property allows you to enumerate
    'this collection with the For...Each syntax
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    Public Function Add(ByVal refItem As INode) As INode
        mCol.Add(refItem, refItem.Key)
        Add = refItem
    End Function

    Public Sub Remove(ByRef vKey As Object)
        mCol.Remove(vKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
        mName = "Nodes"

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
        mKey = "SUBNODES" + Utility.Key.GetKey()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    Private Sub DataObject_Clear()
    End Sub

    Private Function DataObject_GetData(ByVal Format_Renamed As Short) As Object
        DataObject_GetData = Me
    End Function

    Private Function DataObject_GetFormat(ByVal Format_Renamed As Short) As Boolean
        DataObject_GetFormat = True
    End Function

    Private Sub DataObject_SetData(Optional ByVal Value As Object = Nothing, Optional ByVal Format_Renamed As Object = Nothing)
    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As Enums.enmButtonStatus Implements INode.QueryFunctionality
        Dim objNode As INode

        If Count = 1 Then
            objNode = Item(1)
            INode_QueryFunctionality = objNode.QueryFunctionality(dwActionCode)
        End If
    End Function

    Private Function INodes_Exists(ByVal refItem As INode) As Boolean Implements INodes.Exists

    End Function

End Class
