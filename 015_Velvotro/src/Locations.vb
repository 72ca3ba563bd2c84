' Keeps Location objects in a VB Collection keyed by each Location's Key, and exposes them through
' INodes and IEnumerable. Items go in and out only through the Friend x_Add and x_Remove. The
' default Item property looks up an exact key. The INodes Item property instead scans for the
' first entity whose Key contains the given value. Enumeration hands out the inner collection's
' own enumerator.
Imports NodeLib

<System.Runtime.InteropServices.ProgId("Locations_NET.Locations")> _
Public Class Locations
    Implements INodes, System.Collections.IEnumerable
    Private mCol As Collection

    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            Contains = mCol.Contains(vKey)
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal vKey As Object) As Location
        Get
            Item = mCol.Item(vKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements NodeLib.INodes.Count
        Get
            Count = mCol.Count()
        End Get
    End Property
    Friend Sub x_Add(ByVal refLocation As Location)
        ' Collection.Add raises an error when the key is already present, so each Location must
        ' carry a distinct Key before being added.
        mCol.Add(refLocation, refLocation.Key)
    End Sub
    Friend Sub x_Remove(ByRef vKey As Object)
        mCol.Remove(vKey)
    End Sub

    ''' <summary>
    ''' Callers going through INodes get the containment scan below rather than the exact-key lookup
    ''' of the default Item property.
    ''' </summary>
    Private ReadOnly Property Item1(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.Item
        Get
            Item1 = GetGuidMatch(vKey)
        End Get
    End Property

    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.GetGuidMatch
        Get
            Dim t As Integer
            ' Collection indexes are 1-based, so the scan runs from 1 to Count in insertion order
            ' and returns the first hit.
            For t = 1 To mCol.Count
                If TypeOf mCol.Item(t) Is IEntity Then
                    ' Items that are not IEntity are skipped. A match needs only
                    ' Key.Contains(vKey), so it is not an exact comparison.
                    If CType(mCol.Item(t), IEntity).Key.Contains(vKey) Then
                        Return CType(mCol.Item(t), NodeLib.INode)
                    End If
                End If
            Next
            ' Reached only when no item matched.
            GetGuidMatch = Nothing
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub

    ''' <summary>
    ''' The collection is created here, so every other member depends on construction having run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    Private Overloads Function Exists(ByVal refItem As NodeLib.INode) As Boolean Implements NodeLib.INodes.Exists
    End Function
End Class
