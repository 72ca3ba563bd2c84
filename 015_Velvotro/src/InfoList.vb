''' <summary>
''' Collection of InfoElements keyed by each element's composite key. Its own node key is "IL" plus
''' a per-instance key.
''' </summary>
<System.Runtime.InteropServices.ProgId("InfoList_NET.InfoList")> _
Public Class InfoList
    Implements NodeLib.INode, NodeLib.INodes, System.Collections.IEnumerable

    'PURPOSE: Holds a collection of infoelements
    'TAGS: OBJECT, COLLECTION, INFOLIST, ELEMENT
    '------------------------------------------------------------------


#Region "Public Methods"

    'PURPOSE: Returns the number of objects in the collection
    'RETURNS: integer
    Public ReadOnly Property Count() As Integer
        Get
            'assign function
            Count = mCol.Count()

            'terminate function
        End Get
    End Property

    'PURPOSE: Returns true if object being searched for is contained in the collection (search by key)
    'PARAMETERS: vKey as object
    'RETURNS: boolean
    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            'assign function
            Contains = mCol.Contains(vKey)

            'terminate function
            Exit Property
        End Get
    End Property

    'PURPOSE: Returns a particular object from the collection
    'PARAMETERS: vKey as object
    'RETURNS: object
    Public ReadOnly Property Item(ByVal vKey As Object) As InfoElement
        Get
            'assign function
            'turn on error control
            On Error Resume Next
            ' With On Error Resume Next, a missing key or an out-of-range index returns Nothing
            ' instead of raising an error. The INodes Item inherits this.
            Item = mCol.Item(vKey)

            'terminate function
            Exit Property
        End Get
    End Property

#End Region

#Region "Implementation of Interfaces"

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property Key() As String Implements NodeLib.INode.Key
        Get
            'assign property
            Key = "IL" & mMyKey
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            'assign property
            SecondaryKey = "IL" & mMyKey

            'terminate
        End Get
    End Property

    'PURPOSE: Returns self-referential name
    'PARAMETERS:
    '   UseLongName as Boolean (OPTIONAL) - True if return long name, False (DEFAULT) if return short name
    'RETURNS: String
    Private ReadOnly Property Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            'assign property
            Name = "Infolist"

            'terminate
            Exit Property
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            'assign property
            SubNodes = Me

            'terminate
            Exit Property
        End Get
    End Property

    'PURPOSE: Implementation of INodes method
    Private ReadOnly Property Count1() As Integer Implements NodeLib.INodes.Count
        Get
            'assign property
            Count1 = Me.Count

            'terminate
        End Get
    End Property

    'PURPOSE: Implementation of INodes method
    Private ReadOnly Property Item1(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.Item
        Get
            'assign property
            Item1 = Me.Item(vKey)

            'terminate property
        End Get
    End Property

#End Region

#Region "Implementation of Methods"

    ''' <summary>
    ''' Raises an error when an element with the same type and value key is already in the list.
    ''' </summary>
    Friend Sub x_Add(ByVal refElement As InfoElement)
        'add a new object to the collection
        mCol.Add(refElement, refElement.Key)

        'terminate function
        Exit Sub

    End Sub

    ''' <summary>
    ''' Raises an error when vKey matches neither a key nor a 1-based index.
    ''' </summary>
    Friend Sub x_Remove(ByRef vKey As Object)
        'remove the object from the collection
        mCol.Remove(vKey)

        'terminate function
        Exit Sub

    End Sub

    'PURPOSE: Returns an enumerator for the collection
    'RETURNS: IEnumerator
    Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the elements in insertion order.
        Return mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' Returns the first element, in insertion order, whose key contains vKey, using a
    ''' case-sensitive substring test. Non-IEntity elements are skipped, and the result is Nothing
    ''' when nothing matches.
    ''' </summary>
    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.GetGuidMatch
        Get
            'search for key in strict mode (Key must contain vKey)
            For lCounter As Integer = 1 To mCol.Count
                If TypeOf mCol.Item(lCounter) Is IEntity Then
                    If CType(mCol.Item(lCounter), IEntity).Key.Contains(CStr(vKey)) Then
                        GetGuidMatch = CType(mCol.Item(lCounter), NodeLib.INode)
                        Exit Property
                    End If
                End If
            Next lCounter

        End Get
    End Property

    ''' <summary>
    ''' Returns the values whose type key equals strType, ignoring case, in list order. When nothing
    ''' matches, the result is an empty RegistryNodes rather than Nothing.
    ''' </summary>
    Public Function GetValues(ByVal strType As String) As RegistryNodes
        Dim oRegistryNode As RegistryNodes = New RegistryNodes
        For Each oElement As InfoElement In Me
            If UCase(oElement.ValueType.Key) = UCase(strType) Then
                'add a registrynode
                oRegistryNode.x_Add(oElement.Value)
            End If
        Next
        'assign function
        GetValues = oRegistryNode
    End Function

#End Region

#Region "Private Stuff"

    'local variable to hold the collection
    Private mCol As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Per-instance key from Utility.Key.GetKey, used after the "IL" prefix.
    ''' </summary>
    Private mMyKey As String

    Private Sub Class_Initialize_Renamed()
        'create a new collection
        mCol = New Microsoft.VisualBasic.Collection

        'terminate function
        Exit Sub

    End Sub
    ''' <summary>
    ''' The instance key is set before the collection is created.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'assign unique id to object
        mMyKey = Utility.Key.GetKey

        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroy collection
        mCol = Nothing

        'terminate function
        Exit Sub

    End Sub

    'PURPOSE: Implementation of INode method
    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        'terminate function
        Exit Function

    End Function

#Region "Unimplemented Methods"

    'PURPOSE: Implementation of INodes method
    Private Function Exists(ByVal refItem As NodeLib.INode) As Boolean Implements NodeLib.INodes.Exists

        'terminate function
        Exit Function

    End Function

#End Region

#End Region

End Class
