' Represents one node of a registry tree loaded from the database, with display text, type and
' parent lookups, an info list and a per-node dummy value that callers set and clear. Fields are
' set once through x_Initialize, and the children live in a RegistryNodes collection created by
' the constructor. Clone builds a copied tree whose nodes point to their copied parents through
' ParentCloneNode, and MoveNext walks such a tree depth-first using a per-node cursor that
' ClearDummies resets. DeleteNullDummys prunes branches by NotNullDummysCount, and
' x_KillReferences tears a subtree down from the leaves up.
Imports NodeLib

<System.Runtime.InteropServices.ProgId("RegistryNode_NET.RegistryNode")> _
Partial Public Class RegistryNode
    Implements NodeLib.INode

    ''' <summary>
    ''' Scratch flag used only by SortedNode to tick off children it has already placed; SortedNode
    ''' clears it on every child before returning, so it is false between calls.
    ''' </summary>
    Friend Property x_Marked() As Boolean
        Get
            Return Me.m.Marked
        End Get
        Set(ByVal value As Boolean)
            Me.m.Marked = value
        End Set
    End Property


    ''' <summary>
    ''' Returns a new node carrying this node's fields, whose ParentCloneNode is this node's
    ''' ParentNode. Its child collection holds the same child objects, not copies, in ascending
    ''' NodeName order, and a node without children yields a copy with no children.
    ''' </summary>
    Public ReadOnly Property SortedNode() As RegistryNode
        Get
            Dim arrChildName() As String
            Dim oTempNode As RegistryNode
            Dim c As Integer
            Dim n As Integer
            Dim s As String
            Dim o As New RegistryNode
            'Create empty RegistryNode object
            o.x_Initialize(Me.DataBase, Me.m.NodeKey, Me.m.ParentNodeKey, Me.m.NodeTypeKey, Me.m.NodeExtraData, Me.m.NodeDeletable, Me.m.NodeDeleted, Me.m.NodeSortOrder, Me.m.NodeNumber, Me.ParentNode)
            If Me.ChildNodes.Count > 0 Then
                ReDim arrChildName(Me.ChildNodes.Count)
                c = 0
                For Each oTempNode In Me.ChildNodes
                    c = c + 1
                    arrChildName(c) = oTempNode.NodeName
                Next

                ' Exchange sort: each position n ends up holding the smallest remaining name.
                ' Example with B, A, C: at n=1, A<B swaps to A, B, C and C<A fails; at n=2, C<B
                ' fails, leaving A, B, C.
                For n = 1 To Me.ChildNodes.Count - 1
                    For c = n + 1 To Me.ChildNodes.Count
                        If arrChildName(c) < arrChildName(n) Then
                            s = arrChildName(c)
                            arrChildName(c) = arrChildName(n)
                            arrChildName(n) = s
                        End If
                    Next c
                Next n
                For c = 1 To Me.ChildNodes.Count
                    For Each oTempNode In Me.ChildNodes
                        ' Children with equal names are each placed once, because the first
                        ' unmarked match is taken and marked, so a second identical name picks the
                        ' next child. Adding to o keys by Key, which is already unique in the
                        ' source collection.
                        If oTempNode.NodeName = arrChildName(c) And Not oTempNode.x_Marked Then
                            oTempNode.x_Marked = True
                            o.ChildNodes.x_Add(oTempNode)
                            Exit For
                        End If
                    Next oTempNode
                Next c
                For Each oTempNode In Me.ChildNodes
                    oTempNode.x_Marked = False
                Next
            End If
            Return o
        End Get
    End Property


    Public ReadOnly Property SfBNumber() As String
        Get
            Return MACRO_GETSFBNUMBER(Me)
        End Get
    End Property

    Public ReadOnly Property ParentCloneNode() As RegistryNode
        Get
            Return Me.m.ParentCloneNode
        End Get
    End Property

    ''' <summary>
    ''' Counts the nodes in this subtree, itself included, whose dummy is not DBNull; a Nothing
    ''' dummy counts as set. Example: DBNull here, with children holding 5 and DBNull, gives 1.
    ''' DeleteNullDummys removes a child when this is 0.
    ''' </summary>
    Friend ReadOnly Property NotNullDummysCount() As Integer
        Get
            Dim oChildNode As RegistryNode
            Dim c As Integer

            If Not IsDBNull(Me.m.NodeDummy) Then c = c + 1
            If Not Me.m.ChildNodes Is Nothing Then
                For Each oChildNode In Me.m.ChildNodes
                    c = c + oChildNode.NotNullDummysCount
                Next
            End If
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Holds the depth assigned by DeleteNullDummys (the level passed to the call, one deeper for
    ''' each child level). ClearDummies resets it to 0, and Clone carries it over.
    ''' </summary>
    Friend Property PrintLevel() As Integer
        Get
            Return Me.m.PrintLevel
        End Get
        Set(ByVal value As Integer)
            Me.m.PrintLevel = value
        End Set
    End Property

    Public Property Dummy() As Object
        Get
            If IsReference(Me.m.NodeDummy) Then
                Return Me.m.NodeDummy
            Else
                Return Me.m.NodeDummy
            End If
        End Get
        Set(ByVal value As Object)
            If IsReference(value) And Not (TypeOf value Is String) Then
                Me.m.NodeDummy = value
            ElseIf IsReference(value) Then
                Me.m.NodeDummy = value
            Else
                Me.m.NodeDummy = value
            End If
        End Set
    End Property

    Default Public ReadOnly Property Values(ByVal strInfoType As String) As RegistryNodes
        Get
            Return Me.InfoList.GetValues(strInfoType)
        End Get
    End Property

    ''' <summary>
    ''' Creates the info list on first access, so it does not return Nothing, even after
    ''' x_KillReferences dropped it.
    ''' </summary>
    Public ReadOnly Property InfoList() As InfoList
        Get
            If Me.m.InfoList_Renamed Is Nothing Then Me.m.InfoList_Renamed = New InfoList

            Return Me.m.InfoList_Renamed
        End Get
    End Property

    Public ReadOnly Property Key() As String Implements NodeLib.INode.Key
        Get
            Return Me.m.NodeKey
        End Get
    End Property

    Private ReadOnly Property INode_SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            Return Me.m.NodeKey
        End Get
    End Property

    'This recursive property returns the childnodes of the
    'current node
    Public ReadOnly Property ChildNodes() As RegistryNodes
        Get
            Return Me.m.ChildNodes
        End Get
    End Property


    ''' <summary>
    ''' Builds display text from the language text for this node. Keys starting with SFB get the SfB
    ''' number as a prefix, a dummy whose Val is above 0 is appended in parentheses except for the
    ''' NULLREF key, and a non-empty short name is appended in brackets.
    ''' </summary>
    Public ReadOnly Property NodeName() As String
        Get
            Dim strDummy As String
            Dim strNodeProcessedName As String

            'Append dummy value for any nodes attached to DB object
            If Not IsDBNull(Me.NodeNumber) Then
                strDummy = Me.NodeNumber
                '(Not necessary, since node number is added in GetNodeText() anyway)
            End If
            'Add the property number for SFb
            If Left(Me.m.NodeKey, 3) = "SFB" Then
                strNodeProcessedName = MACRO_GETSFBNUMBER(Me) & " " & Me.DataBase.CurrentLanguage.GetNodeText(Me)
            Else
                strNodeProcessedName = Me.DataBase.CurrentLanguage.GetNodeText(Me)
            End If
            If Me.Key = "NULLREF" Then
                strNodeProcessedName = strNodeProcessedName
            ElseIf Not IsDBNull(Me.Dummy) AndAlso Val(Me.Dummy) > 0 Then
                strNodeProcessedName = strNodeProcessedName & " (" & Me.Dummy & ")"
            End If
            If Len(Me.NodeShortName) > 0 Then
                ' Children of DT_CURRENCY return here without the bracketed short name and skip
                ' the ??? replacement below. For example, text Euro with short name EUR gives Euro
                ' here and Euro [EUR] under any other parent.
                If Not Me.ParentNode Is Nothing AndAlso Me.ParentNode.Key = "DT_CURRENCY" Then
                    Return strNodeProcessedName
                End If
                strNodeProcessedName = strNodeProcessedName & " [" & Me.NodeShortName & "]"
            End If
            If strNodeProcessedName = "???" Then
                strNodeProcessedName = "Root"
            End If
            Return strNodeProcessedName
        End Get
    End Property

    Public ReadOnly Property NodeDescription() As String
        Get
            Return Me.DataBase.CurrentLanguage.GetNodeDescription(Me)
        End Get
    End Property

    Public ReadOnly Property NodeShortName() As String
        Get
            'DBNull or string
            On Error Resume Next
            ' Under On Error Resume Next, a failing lookup is swallowed and the property returns
            ' Nothing, which Len in NodeName counts as length 0.
            Return Me.DataBase.CurrentLanguage.GetNodeShortText(Me)
        End Get
    End Property

    'Returns a reference to the Database object to
    'which this RegistryNode belongs
    Public ReadOnly Property DataBase() As Database
        Get
            Return Me.m.DataBase_Renamed
        End Get
    End Property


    'This property returns the Registry node of which this
    'node is the direct child
    Public ReadOnly Property ParentNode() As RegistryNode
        Get
            ' Resolves the parent by ParentNodeKey through the database-wide collection instead of
            ' holding a reference. Nodes whose parent key is not present there, such as top-level
            ' rows loaded with an empty key, get Nothing.
            Dim oParentNode As RegistryNode = Nothing
            'Check if the parent node is among the registry nodes
            If Me.DataBase.RegistryNodes.Contains(m.ParentNodeKey) Then oParentNode = Me.DataBase.RegistryNodes(m.ParentNodeKey)
            Return oParentNode
        End Get
    End Property


    'This property returns the Registry node defining the type of this
    'registry node
    Public ReadOnly Property NodeType() As RegistryNode
        Get
            Return Me.DataBase.RegistryNodes(Me.m.NodeTypeKey)
        End Get
    End Property

    'This property returns the extra data assigned to the RegistryNode
    'object during initialization
    Public ReadOnly Property ExtraData() As Object
        Get
            Return Me.m.NodeExtraData
        End Get
    End Property

    'This property returns the deletable flag for the RegistryNode object
    Public ReadOnly Property Deletable() As Boolean
        Get
            Return Me.m.NodeDeletable
        End Get
    End Property

    'The property deleted is used during update operations
    Public Property Deleted() As Boolean
        Get
            Return Me.m.NodeDeleted
        End Get
        Set(ByVal value As Boolean)
            Me.m.NodeDeleted = value
        End Set
    End Property

    Public ReadOnly Property NodeNumber() As Object
        Get
            Return Me.m.NodeNumber
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get

        End Get
    End Property

    Private ReadOnly Property INode_Description() As String
        Get

        End Get
    End Property


    ''' <summary>
    ''' UseLongName is ignored, so NodeLib always sees the same text as NodeName.
    ''' </summary>
    Private ReadOnly Property INode_Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            Return Me.NodeName
        End Get
    End Property

    Private ReadOnly Property INode_Parent() As NodeLib.INode
        Get
            Return Me.m.DataBase_Renamed
        End Get
    End Property

    Private ReadOnly Property INode_ReadOnly() As Boolean
        Get
            Return True
        End Get
    End Property


    Public ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return Me.m.ChildNodes
        End Get
    End Property

    'This function gets called by the calling RegistryNodes object, which
    'receives the command from the parent Database object to delete node
    'related references
    Friend Sub x_KillReferences()
        Dim oNode As RegistryNode
        ' Children are torn down first, so the whole subtree drops its links. Because ChildNodes
        ' then becomes Nothing, a repeated call on this node does nothing, and later walks here
        ' skip the missing collection.
        If Not Me.m.ChildNodes Is Nothing Then
            For Each oNode In Me.m.ChildNodes
                oNode.x_KillReferences()
            Next
            Me.m.ChildNodes = Nothing
            Me.m.ParentCloneNode = Nothing
            Me.m.InfoList_Renamed = Nothing
        End If

    End Sub


    Public Sub Dump()
        Dim oChildNode As RegistryNode

        'Check to see if all references are killed
        If Me.ParentCloneNode Is Nothing Then
        End If

        If Not Me.m.ChildNodes Is Nothing Then
            For Each oChildNode In Me.m.ChildNodes
                oChildNode.Dump()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Prunes every child below this node whose whole subtree has only DBNull dummies, recording
    ''' depth in PrintLevel along the way. Example: called with 0, a child with count 0 is removed,
    ''' while a child with count 2 is kept and processed at level 1.
    ''' </summary>
    Friend Sub DeleteNullDummys(ByVal dwPrintLevel As Integer)
        'For the use of check() method
        Dim oChildNode As RegistryNode
        Dim colDeleteCandidates As New Microsoft.VisualBasic.Collection

        Me.m.PrintLevel = dwPrintLevel

        If Not Me.m.ChildNodes Is Nothing Then
            For Each oChildNode In Me.m.ChildNodes
                If oChildNode.NotNullDummysCount = 0 Then
                    colDeleteCandidates.Add(oChildNode)
                Else
                    oChildNode.DeleteNullDummys(Me.m.PrintLevel + 1)
                End If
            Next
        End If
        ' Removal waits until enumeration is over, so the child collection is not changed while it
        ' is being iterated. The collection is keyed by Key, so each removal drops exactly the
        ' collected child.
        For Each oChildNode In colDeleteCandidates
            Me.m.ChildNodes.x_Remove(oChildNode.Key)
        Next
    End Sub


    ''' <summary>
    ''' Deep-copies the subtree, and each copy points to its copied parent through ParentCloneNode,
    ''' which MoveNext uses to climb. The dummy, cursor and info list are not passed on, and
    ''' PrintLevel is copied separately because x_Initialize does not set it.
    ''' </summary>
    Public Function Clone(Optional ByVal refParentCloneNode As RegistryNode = Nothing) As RegistryNode
        Dim oChildNode As RegistryNode
        Dim oCloneNode As New RegistryNode

        oCloneNode.x_Initialize(Me.DataBase, Me.m.NodeKey, Me.m.ParentNodeKey, Me.m.NodeTypeKey, Me.m.NodeExtraData, Me.m.NodeDeletable, Me.m.NodeDeleted, Me.m.NodeSortOrder, Me.m.NodeNumber, refParentCloneNode)


        oCloneNode.PrintLevel = Me.m.PrintLevel

        If Not Me.m.ChildNodes Is Nothing Then
            For Each oChildNode In Me.m.ChildNodes
                oCloneNode.ChildNodes.x_Add(oChildNode.Clone(oCloneNode))
            Next
        End If

        Return oCloneNode
    End Function

    'This function returns the next node in the tree, or nothing
    'In the procedure, all nodes having the current node as parent
    'will be collected and sorted in language independent key sequence
    'As Nothing has no ChildNodes, or ParentNode, Nothing will be
    'returned in all iterations
    Public Function MoveNext() As RegistryNode
        ' Performs one depth-first, pre-order step: it advances this node's cursor and returns the
        ' child at that position, or else climbs through ParentCloneNode and advances the parent's
        ' cursor. Cursors must start at 0, as ClearDummies leaves them. Example on a clone R with
        ' child A (holding A1) and child B: R gives A, A gives A1, A1 climbs to A then R and gives
        ' B, and B climbs to R and gives Nothing.
        Dim oNode As RegistryNode

        'This operation must be performed even if the node has no children
        Me.m.TraverseIndex = Me.m.TraverseIndex + 1
        If Not Me.m.ChildNodes Is Nothing AndAlso Me.m.TraverseIndex <= Me.m.ChildNodes.Count Then
            oNode = Me.m.ChildNodes(Me.m.TraverseIndex)
        End If
        ' Nodes loaded from the database have no ParentCloneNode, so on them the walk ends after
        ' their last child.
        If oNode Is Nothing AndAlso (Not Me.ParentCloneNode Is Nothing) Then
            oNode = Me.ParentCloneNode.MoveNext
        End If
        Return oNode
    End Function

    ''' <summary>
    ''' Resets dummy, PrintLevel and traversal cursor across the subtree, preparing it for a new
    ''' MoveNext walk. For example, ClearDummies(DBNull.Value) makes NotNullDummysCount 0 for every
    ''' node in it.
    ''' </summary>
    Public Sub ClearDummies(ByVal vDefaultValue As Object)
        Dim oRegistryNode As RegistryNode
        Me.m.PrintLevel = 0
        Me.m.NodeDummy = vDefaultValue
        Me.m.TraverseIndex = 0
        If Not Me.m.ChildNodes Is Nothing Then
            For Each oRegistryNode In Me.m.ChildNodes
                oRegistryNode.ClearDummies(vDefaultValue)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Creates the info list lazily, as InfoList does, then appends one element pairing a type
    ''' node, a value node and extra data.
    ''' </summary>
    Friend Sub x_AddInfo(ByVal refTypeNode As RegistryNode, ByVal refValueNode As RegistryNode, ByVal vExtraData As Object)
        If Me.m.InfoList_Renamed Is Nothing Then Me.m.InfoList_Renamed = New InfoList

        Dim oInfoElement As New InfoElement
        oInfoElement.x_Init(refTypeNode, refValueNode, vExtraData)
        Me.m.InfoList_Renamed.x_Add(oInfoElement)

    End Sub

    ''' <summary>
    ''' Sets the stored fields in one call but leaves ChildNodes, PrintLevel, the dummy and the
    ''' cursor untouched. refParentCloneNode stays Nothing for nodes read from the database.
    ''' </summary>
    Friend Sub x_Initialize(ByVal refDatabase As Database, ByVal initNodeKey As String, ByVal initParentNodeKey As String, ByVal initNodeTypeKey As String, ByVal initNodeExtraData As Object, ByVal initNodeDeletable As Boolean, ByVal initNodeDeleted As Boolean, ByVal initNodeSortOrder As Integer, ByVal initNodeNumber As Object, Optional ByVal refParentCloneNode As RegistryNode = Nothing)

        Me.m.DataBase_Renamed = refDatabase
        Me.m.NodeDeletable = initNodeDeletable
        Me.m.NodeDeleted = initNodeDeleted
        Me.m.NodeExtraData = initNodeExtraData
        Me.m.NodeKey = initNodeKey
        Me.m.NodeNumber = initNodeNumber
        Me.m.NodeSortOrder = initNodeSortOrder
        Me.m.NodeTypeKey = initNodeTypeKey
        Me.m.ParentNodeKey = initParentNodeKey
        Me.m.ParentCloneNode = refParentCloneNode
    End Sub

    Private Sub Class_Initialize_Renamed()
        Me.m.ChildNodes = New RegistryNodes
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Select Case dwActionCode
            Case 54
                Return 1 + 2 + 1 + 0 'VISIBLE Or ENABLED Or CHECKED Nothing DEFAULT.
            Case Else
                Return 1 + 0 + 0 + 0 'VISIBLE Or DISABLED Nothing unchecked Nothing DEFAULT.
        End Select
    End Function

    Private Sub INode_Refresh()
    End Sub
End Class
