' Keeps a keyed collection of Database entities and exposes it through INodes and INode, so that
' it acts as a node whose sub-nodes are its own items. The constructor creates the collection.
' x_PopulateFromRecordset fills it from a data reader, and x_Add and x_Remove change it. When
' reading rows, a Database already held by a given Location is reused if its GUID matches;
' otherwise a new one is created and initialized from the row. Lookups by key, by position or by
' partial key match all read the same underlying Collection.
Option Explicit On
Imports System.Runtime.InteropServices
Imports NodeLib
Imports NodeLib.Constants
Imports NodeLib.Enums
Imports Velvotro.modVelvotroMACROS
<ProgId("Databases_NET.Databases")> Public Class Databases
    Implements INodes, INode, System.Collections.IEnumerable

    ''' <summary>
    ''' Generated once per instance and used by the INode Key property, so that each Databases node
    ''' gets its own "DATABASE"-prefixed key.
    ''' </summary>
    Dim mMyKey As String = Utility.Key.GetKey()

    Dim mRegistryService As KernelData.IRegistryServices
    Private mEventManager As EventManager

    Dim mCol As Collection

    Default Public ReadOnly Property item(ByVal vKey As Object) As Database
        Get
            ' With errors suppressed, a missing key or an out-of-range index leaves the result as
            ' Nothing instead of raising.
            On Error Resume Next

            item = mCol.Item(vKey)

        End Get
    End Property

    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            Contains = mCol.Contains(vKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As INode Implements NodeLib.INodes.GetGuidMatch
        Get
            Dim x As Integer
            ' Walks positions from 1 because Collection is 1-based. It returns the first entity
            ' whose key contains vKey as a substring, so a partial key can match. It returns
            ' Nothing when the collection is empty or nothing matches.
            For x = 1 To mCol.Count
                If TypeOf (mCol(x)) Is IEntity Then
                    If CType(mCol(x), IEntity).Key.Contains(vKey) Then
                        GetGuidMatch = mCol(x)
                        Exit Property
                    End If
                End If
            Next x
            GetGuidMatch = Nothing
        End Get
    End Property

    Friend Sub x_Add(ByVal refDatabase As Database)

        ' Each Database is stored under its IEntity key, so adding a second item with the same key
        ' makes Collection.Add raise.
        mCol.Add(refDatabase, CType(refDatabase, IEntity).Key)

    End Sub

    Friend Sub x_Remove(ByRef vKey As Object)

        mCol.Remove(vKey)

    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    Private Sub Class_Initialize_Renamed()

        mCol = New Collection()

    End Sub
    Public Sub New(ByVal registryService As KernelData.IRegistryServices, ByVal eventManager As EventManager)
        MyBase.New()
        mRegistryService = registryService
        mEventManager = eventManager
        ' Must run in the constructor so that mCol exists before any property or enumeration
        ' touches it.
        Class_Initialize_Renamed()
    End Sub


    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    Friend Sub x_PopulateFromRecordset(ByVal oRs As System.Data.Common.DbDataReader, Optional ByVal refLocation As Location = Nothing)

        Dim refDatabase As Database
        Dim bFound As Boolean
        Dim refDatabase2 As Database

        While oRs.Read
            '  Add this entity to the database, but only if the entity is not already in the collection.
            bFound = False
            ' When a location is supplied, a database it already holds with the same GUID is added
            ' itself, so both collections share one object rather than a duplicate.
            If Not (refLocation Is Nothing) Then
                For Each refDatabase2 In refLocation.Databases
                    If refDatabase2.DatabaseGUID = oRs.Item("EntityGUID") Then
                        Me.x_Add(refDatabase2)
                        bFound = True
                        Exit For
                    End If
                Next refDatabase2
            End If
            If Not bFound Then
                ' No existing match was found, so a new database entity is created and its fields
                ' are filled from this row's columns.
                refDatabase = MACRO_CREATEENTITY(Nothing, Nothing, "ET_DATABASE", mEventManager, False, Nothing, Desktop.DefaultInstance, mRegistryService)
                refDatabase.x_Initialize(refLocation, CStr(oRs.Item("EntityGUID")), CBool(oRs.Item("InternetShared")), CStr(oRs.Item("Description")), CStr(oRs.Item("DatabaseType")), CStr(oRs.Item("FileName")), CStr(oRs.Item("ServerName")), CStr(oRs.Item("DatabaseName")))
                Me.x_Add(refDatabase)
            End If
        End While

        ' The reader is closed here after the last row, so the caller cannot read from it
        ' afterwards.
        oRs.Close()

    End Sub

    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality

    End Function

#Region "INodes interface"


    Private ReadOnly Property INodes_Count() As Integer Implements NodeLib.INodes.Count
        Get
            INodes_Count = Me.Count
        End Get
    End Property

    Private Function Exists(ByVal refItem As INode) As Boolean Implements NodeLib.INodes.Exists

    End Function
    ''' <summary>
    ''' Delegates to the default item property, so a missing key yields Nothing here as well.
    ''' </summary>
    Private ReadOnly Property INodes_Item(ByVal vKey As Object) As INode Implements INodes.Item
        Get
            INodes_Item = item(vKey)
        End Get
    End Property



#End Region

#Region "INode"

    Private ReadOnly Property IDefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get

        End Get
    End Property


    Private ReadOnly Property Key() As String Implements NodeLib.INode.Key
        Get
            Return "DATABASE" & mMyKey
        End Get
    End Property
    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            Return ""
        End Get
    End Property


    Private ReadOnly Property Nodes(Optional ByVal strRole As String = "") As INodes Implements NodeLib.INode.SubNodes
        Get
            ' Returns this same collection as the sub-nodes whatever role is asked for.
            Return Me
        End Get
    End Property

    Private ReadOnly Property SelectionName(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get

            ' The display name is the resource string "str123", and UseLongName has no effect.
            SelectionName = My.Resources.ResourceManager.GetString("str" & CStr(123))

        End Get
    End Property


#End Region

End Class
