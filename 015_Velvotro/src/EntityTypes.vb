''' <summary>
''' Collection of entity types keyed by each entity type's Key. Its own node key is "ENTITYTYPES"
''' plus a per-instance key from Utility.Key.GetKey, so two instances get different keys.
''' </summary>
<System.Runtime.InteropServices.ProgId("EntityTypes_NET.EntityTypes")> _
Public Class EntityTypes
    Implements NodeLib.INode, NodeLib.INodes, System.Collections.IEnumerable

    'OWNERSHIP CHANGE flags
    '1.  Found Declare code but no ownership change on Add methods
    '    Should be no propagation to parent, since root is PUBLIC NODE

    '------------------------------------------------------------------
    'PURPOSE: Holds a collection of EntityTypes
    'TAGS: OBJECT, COLLECTION
    '------------------------------------------------------------------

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
            Key = "ENTITYTYPES" & mMyKey

            'terminate
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            'assign property
            SecondaryKey = "ENTITYTYPES" & mMyKey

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
            Name = My.Resources.ResourceManager.GetString("str" & CStr(162))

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
    ''' The entity type's Key becomes the collection key. A VB Collection raises an error when that
    ''' key is already present, so callers must check Contains first.
    ''' </summary>
    Friend Sub x_Add(ByVal refEntityType As EntityType)
        'add a new object to the collection
        mCol.Add(refEntityType, refEntityType.Key)

        'terminate function
        Exit Sub

    End Sub

    ''' <summary>
    ''' vKey may be a string key or a 1-based index. Remove raises an error when neither matches.
    ''' </summary>
    Friend Sub x_Remove(ByRef vKey As Object)
        'remove the object from the collection
        mCol.Remove(vKey)

        'terminate function
        Exit Sub

    End Sub

#End Region

#Region "Private Stuff"

    'local variable to hold the collection
    Private mCol As Microsoft.VisualBasic.Collection

    'local variable to hold the key of the object
    Private mMyKey As String

    'PURPOSE: Returns a particular object from the collection
    'PARAMETERS: vKey as Object
    'RETURNS: object
    Default Public ReadOnly Property Item(ByVal vKey As Object) As EntityType
        Get
            'assign function
            Item = mCol.Item(vKey)

            'terminate function
            Exit Property
        End Get
    End Property

    'PURPOSE: Returns the number of objects in the collection
    'RETURNS: integer
    Public ReadOnly Property Count() As Integer
        Get
            'assign function
            Count = mCol.Count()

            'terminate function
            Exit Property

        End Get
    End Property

    'PURPOSE: Returns true if object being searched for is contained in the collection (search by key)
    'RETURNS: boolean
    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            'assign function
            Contains = mCol.Contains(vKey)

            'terminate function
            Exit Property
        End Get
    End Property

    ''' <summary>
    ''' Returns the first element, in insertion order, whose key contains vKey. Returns Nothing when
    ''' nothing matches or the collection is empty.
    ''' </summary>
    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.GetGuidMatch
        Get
            'search for key in strict mode (Key must contain vKey)
            For lCounter As Integer = 1 To mCol.Count
                ' An integer index selects by position, from 1 to Count. Elements that are not
                ' IEntity are skipped.
                If TypeOf mCol.Item(lCounter) Is IEntity Then
                    ' The match is a case-sensitive substring test, so a short vKey can match
                    ' several keys, and the earliest one wins.
                    If CType(mCol.Item(lCounter), IEntity).Key.Contains(CStr(vKey)) Then
                        GetGuidMatch = CType(mCol.Item(lCounter), NodeLib.INode)
                        Exit Property
                    End If
                End If
            Next lCounter

        End Get
    End Property

    'PURPOSE: Adds the EntityTypes and their PropertyTypes read from the recordset to the collection
    'PARAMETERS: oRs as DataTableReader, refDatabase as Database
    Friend Sub x_PopulateFromRecordset(ByVal oRs As System.Data.DataTableReader, ByVal refDatabase As Database)
        Dim oEntityType As EntityType

        ' Each row pairs one entity type with one property tag code. Rows for the same entity
        ' type, wherever they occur, are merged into a single EntityType. The reader is closed at
        ' the end.
        Do While oRs.Read()
            ' The check is required because x_Add raises an error on a key that already exists.
            If Not mCol.Contains(CStr(oRs.Item("EntityType"))) Then
                'add a new entitytype
                oEntityType = New EntityType

                'initialize it
                oEntityType.x_Init(refDatabase.RegistryNodes.Item(oRs.Item("EntityType")))

                'and add it to the collection
                Me.x_Add(oEntityType)
            Else
                'otherwise assign a reference to the existing entitytype
                oEntityType = CType(mCol.Item(oRs.Item("EntityType")), EntityType)
            End If

            'now add the current property to the collection of properties
            'for the entitytype
            oEntityType.PropertyTypes.x_Add(refDatabase.PropertyTypes.Item(oRs.Item("PropertyTagCode")))

        Loop

        'close recordset
        oRs.Close()

        'terminate function
        Exit Sub

    End Sub

    'PURPOSE: Implements the GetEnumerator member for enumerable collection
    'RETURNS: IEnumerator
    Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the stored elements in insertion order, not their keys.
        Return mCol.GetEnumerator
    End Function

    'PURPOSE: Initializes the collection
    Private Sub Class_Initialize_Renamed()
        'create a new collection
        mCol = New Microsoft.VisualBasic.Collection

        'terminate function
        Exit Sub

    End Sub
    ''' <summary>
    ''' The instance key is set before the collection is created. Both are in place before any
    ''' member can be used.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'assign unique collection id
        mMyKey = Utility.Key.GetKey

        Class_Initialize_Renamed()
    End Sub

    'PURPOSE: Terminates the collection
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
