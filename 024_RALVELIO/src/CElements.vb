''' <summary>
''' Last-in, first-out stack of cElement objects kept in a 1-based VB Collection. Push appends, Peek
''' reads the last entry, and Pop returns and removes it. Enumeration yields the entries from bottom
''' to top.
''' </summary>
<System.Runtime.InteropServices.ProgId("CElements_NET.CElements")> Public Class CElements
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    Default Public ReadOnly Property Item(ByVal vKey As Object) As cElement
        Get
            ' Errors from a missing key or an out-of-range index are swallowed, so the result is
            ' Nothing. Peek on an empty stack asks for index 0 and gets Nothing.
            On Error Resume Next
            Item = mCol.Item(vKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    Public ReadOnly Property Peek() As cElement
        Get
            Peek = Me.Item(Count)
        End Get
    End Property

    Friend Sub Push(ByVal refElement As cElement)
        mCol.Add(refElement)
    End Sub
    Friend Function Pop() As cElement
        If Me.Count > 0 Then
            Pop = Peek
            mCol.Remove(Me.Count)
        End If
    End Function

    Private Sub Class_Initialize()
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub

    Private Sub Class_Terminate()
        mCol = Nothing
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function
End Class
