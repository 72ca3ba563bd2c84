''' <summary>
''' Object-typed copy of the CElements stack over a 1-based Collection, without enumeration.
''' ELEMENT_FixTables keeps CTableStatus entries here and ELEMENT_FixCanvases keeps CCanvas entries.
''' Item swallows lookup errors, so Peek and Pop on an empty stack return Nothing.
''' </summary>
<System.Runtime.InteropServices.ProgId("CStack_NET.CStack")> Public Class CStack
    Private mCol As Collection
    Default Public ReadOnly Property Item(ByVal vKey As Object) As Object
        Get
            On Error Resume Next
            Item = mCol.Item(vKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    Public ReadOnly Property Peek() As Object
        Get
            Peek = Me.Item(Count)
        End Get
    End Property

    Friend Sub Push(ByVal refElement As Object)
        mCol.Add(refElement)
    End Sub
    Friend Function Pop() As Object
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
End Class
