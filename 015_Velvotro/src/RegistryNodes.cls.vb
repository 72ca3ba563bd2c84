' Holds RegistryNode objects in an insertion-ordered VB Collection keyed by each node's Key, and
' exposes them to NodeLib through INode and INodes. x_PopulateFromRecordset fills the collection
' from a reader and then links every node into a tree. One instance therefore serves both as a
' flat lookup by key and as the owner of a separate root node reached through RegistryRoot. Each
' node's child list is itself an instance of this class.
Imports NodeLib


<System.Runtime.InteropServices.ProgId("RegistryNodes_NET.RegistryNodes")> _
Public Class RegistryNodes
    Implements NodeLib.INode
    Implements NodeLib.INodes
    Implements IEnumerable

    'local variable to hold collection
    Private mMyKey As String
    Private mCol As Microsoft.VisualBasic.Collection
    Private mRoot As RegistryNode

    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            Return mCol.Contains(vKey)
        End Get
    End Property

    ''' <summary>
    ''' Accepts a 1-based position given as a non-string number from 1 to Count, or a key; anything
    ''' else yields Nothing instead of an error. Example: item(0) is Nothing, and item("5") is
    ''' looked up as a key, not a position.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal vKey As Object) As RegistryNode
        Get
            'used when referencing an element in the collection
            'vkey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)

            If (IsNumeric(vKey) AndAlso Not TypeOf vKey Is String AndAlso vKey >= 1 AndAlso vKey <= mCol.Count) OrElse mCol.Contains(vKey) Then
                item = mCol.Item(vKey)
            Else
                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get
            'used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count
            Return mCol.Count
        End Get
    End Property


    Public ReadOnly Property RegistryRoot() As RegistryNode
        Get
            Return Me.mRoot
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get

        End Get
    End Property


    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            ' The key is the prefix REGNODES plus the value Utility.Key.GetKey gave this instance
            ' at construction.
            Return "REGNODES" & mMyKey
        End Get
    End Property


    Private ReadOnly Property INode_SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            Return "REGNODES" & mMyKey
        End Get
    End Property

    Private ReadOnly Property INode_Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            Return My.Resources.ResourceManager.GetString("str" & 168)
        End Get
    End Property


    Private ReadOnly Property INode_Parent() As NodeLib.INode
        Get
            Return Me.mRoot.DataBase()
        End Get
    End Property


    Private ReadOnly Property INode_SubItems(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Scans linearly in collection order and returns the first element implementing IEntity whose
    ''' Key.Contains(vKey) holds, or Nothing when none does.
    ''' </summary>
    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.GetGuidMatch
        Get
            Dim c As Integer
            Dim oEntity As IEntity
            For c = 1 To Me.mCol.Count
                If TypeOf mCol.Item(c) Is IEntity Then
                    oEntity = mCol.Item(c)
                    If CType(oEntity, IEntity).Key.Contains(vKey) Then
                        Return oEntity
                    End If
                End If
            Next c
            Return Nothing

        End Get
    End Property

    Private ReadOnly Property INodes_Count() As Integer Implements NodeLib.INodes.Count
        Get
            Return Me.Count
        End Get
    End Property

    Private ReadOnly Property INodes_Item(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.Item
        Get
            Return Me.item(vKey)
        End Get
    End Property

    Public Sub x_Add(ByVal refRegistryNode As RegistryNode)
        ' Entries are keyed by the node's Key, so adding a second node with the same Key makes
        ' Collection.Add raise an error. The order of adds is the enumeration order.
        mCol.Add(refRegistryNode, refRegistryNode.Key, Nothing, Nothing)
    End Sub


    Friend Sub x_Remove(ByRef vKey As Object)
        mCol.Remove(vKey)
    End Sub

    Public Sub Remove(ByRef vKey As Object)
        Me.x_Remove(vKey)
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function


    Private Sub Class_Initialize_Renamed()
        'creates the collection when this Class is created
        mCol = New Microsoft.VisualBasic.Collection
    End Sub

    Public Sub New()
        mMyKey = Utility.Key.GetKey
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this Class is terminated
        mCol = Nothing
    End Sub

    ''' <summary>
    ''' Returns a new collection holding the same node objects whose Key does not contain strKeysCS
    ''' as one substring. For example, with keys DT_CURRENCY and SFB01, ExcludeKeys("SFB") keeps
    ''' only DT_CURRENCY.
    ''' </summary>
    Public Function ExcludeKeys(ByVal strKeysCS As String)
        Dim oNode As RegistryNode
        Dim oRegistryNodes As New RegistryNodes
        For Each oNode In Me
            If InStr(oNode.Key, strKeysCS) = 0 Then
                oRegistryNodes.x_Add(oNode)
            End If
        Next
        Return oRegistryNodes
    End Function


    ''' <summary>
    ''' The first pass creates every node and the second pass links them, so a parent is found
    ''' whatever order the rows arrive in. Parent lookup goes through each node's
    ''' DataBase.RegistryNodes rather than this instance, so linking relies on that collection
    ''' already holding the parents.
    ''' </summary>
    Friend Sub x_PopulateFromRecordset(ByVal oRs As System.Data.DataTableReader, ByVal refDatabase As Database)
        Dim oRegistryNode As RegistryNode
        'The database recordset is sorted in parent node, sortorder order.
        'Run through it once to create RegistryNode objects
        While oRs.Read
            oRegistryNode = New RegistryNode
            ' Appending "" turns DBNull keys into empty strings, and prefixing "0" turns a DBNull
            ' sort order into 0. For example, "0" & 12 gives "012", which CInt reads as 12.
            oRegistryNode.x_Initialize(refDatabase, oRs("NodeKey"), oRs("ParentNodeKey") & "", oRs("NodeTypeKey") & "", oRs("NodeExtraData"), oRs("NodeDeletable"), oRs("NodeDeleted"), CInt("0" & oRs("NodeSortOrder")), oRs("NodeNumber"))
            Me.x_Add(oRegistryNode)
        End While
        oRs.Close()

        'Create a root node for the RegistryNodes collection
        Me.mRoot = New RegistryNode
        ' The ROOT node is not added to mCol, so it is reached only through RegistryRoot; nodes
        ' whose parent is not found become its children.
        Me.mRoot.x_Initialize(refDatabase, "ROOT", "", "ROOT", DBNull.Value, False, False, 0, DBNull.Value)

        For Each oRegistryNode In Me
            If oRegistryNode.ParentNode Is Nothing Then
                mRoot.ChildNodes.x_Add(oRegistryNode)
            Else
                oRegistryNode.ParentNode.ChildNodes.x_Add(oRegistryNode)
            End If
        Next
    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality

    End Function
    Private Function INodes_Exists(ByVal refItem As NodeLib.INode) As Boolean Implements NodeLib.INodes.Exists

    End Function

End Class
