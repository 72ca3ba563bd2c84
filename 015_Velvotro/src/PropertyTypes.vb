' Holds the property types of a database in a keyed collection and exposes them as a typed,
' enumerable list and through the INode and INodes interfaces of a node tree.
' x_PopulateFromRecordset reads one PropertyType per row, initializes it and adds it under its tag
' code. Item, Contains and x_Remove then use that tag code as the key. The collection acts as its
' own child list, and its node key combines a fixed prefix with a key generated when the instance
' is created.
Option Strict Off
Option Explicit On

Imports NodeLib
Imports NodeLib.Enums

<System.Runtime.InteropServices.ProgId("PropertyTypes_NET.PropertyTypes")> _
Public Class PropertyTypes
    Implements INodes, INode, System.Collections.IEnumerable

    'local variable to hold collection
    Private mMyKey As String
    ''' <summary>
    ''' A Visual Basic Collection keyed by each PropertyType's Key, where positions are 1-based and
    ''' key lookups ignore case.
    ''' </summary>
    Private mCol As Collection

    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            Return mCol.Contains(vKey)
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal vKey As Object) As PropertyType
        Get
            ' Accepts either a tag code or a 1-based position, and a key that is not present
            ' raises an exception from the collection.
            Return mCol.Item(vKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements INodes.Count
        Get
            Return mCol.Count
        End Get
    End Property


    Private ReadOnly Property [Key]() As String Implements NodeLib.INode.Key
        Get
            ' Key and SecondaryKey return the same string, built from a fixed prefix and the
            ' instance key set in New.
            Return "PROPERTYTYPES" & mMyKey
        End Get
    End Property
    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            Return "PROPERTYTYPES" & mMyKey
        End Get
    End Property

    Private ReadOnly Property [Default](Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            ' The display name is the resource string str167 from the project resources.
            Return My.Resources.ResourceManager.GetString("str" & 167)
        End Get
    End Property

    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get

        End Get
    End Property

    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.GetGuidMatch ''vKey skal være et Entity's GUID
        Get
            ' Scans by 1-based position and skips entries that are not IEntity. Returns the first
            ' whose Key contains vKey as a substring, or Nothing if none does.
            For i As Integer = 1 To mCol.Count
                If TypeOf mCol(i) Is IEntity Then
                    If DirectCast(mCol(i), IEntity).Key.Contains(vKey) Then
                        Return DirectCast(mCol(i), NodeLib.INode)
                    End If
                End If
            Next
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Children(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            ' The collection serves as its own sub-node list, so the tree descends straight into
            ' the property types.
            Return Me
        End Get
    End Property

    Private ReadOnly Property INodes_Item(ByVal vKey As Object) As INode Implements INodes.Item
        Get
            Return Me(vKey)
        End Get
    End Property

    Friend Sub x_Add(ByVal refPropertyType As PropertyType)
        ' Adding a second type with the same Key raises an exception, so tag codes must be unique
        ' within one collection.
        mCol.Add(refPropertyType, refPropertyType.Key)
    End Sub
    Friend Sub x_Remove(ByRef vKey As Object)
        ' Takes a tag code or a 1-based position, and a missing key raises an exception.
        mCol.Remove(vKey)
    End Sub
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the PropertyType objects in the order they were added.
        GetEnumerator = mCol.GetEnumerator
    End Function

    Private Sub Class_Initialize_Renamed()
        'Create the collection object.
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        ' Set before anything else because Key and SecondaryKey read it.
        mMyKey = Utility.Key.GetKey
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub
    Friend Sub x_PopulateFromRecordset(ByVal oRs As Data.DataTableReader, ByVal refDatabase As Database)
        Dim refPropertyType As PropertyType
        With oRs
            ' Reads until the reader is exhausted and then closes it, so the caller cannot read
            ' further from it.
            Do While .Read
                refPropertyType = New PropertyType
                ' RuleType & "" turns a null column into an empty string, which
                ' PropertyType.RuleType later reads as NULL. Prefixing 0 lets Val parse the
                ' deletable and deleted flags even when they are null: null gives 0 and False,
                ' while 1 becomes 01 and gives True.
                refPropertyType.x_Initialize _
                    (refDatabase, _
                    oRs("PropertyTagCode"), _
                    oRs("DataType"), _
                    oRs("CategoryType"), _
                    oRs("RuleType") & "", _
                    Val("0" & oRs("PropertyDeletable")) <> 0, _
                    Val("0" & oRs("PropertyDeleted")) <> 0, _
                    oRs("PropertySortOrder"), _
                    oRs("PropertyHidden"))
                x_Add(refPropertyType)
            Loop
            .Close()
        End With
    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As enmButtonStatus Implements INode.QueryFunctionality

    End Function

    Private Function INodes_Exists(ByVal refItem As INode) As Boolean Implements INodes.Exists

    End Function
End Class
