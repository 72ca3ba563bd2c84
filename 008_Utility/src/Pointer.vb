Imports System.Runtime.InteropServices

Public Class Pointer
    ''' <summary>
    ''' Maps each pinned address back to its handle so that FreePtr can release it.
    ''' </summary>
    Private Shared mPtrMap As New Dictionary(Of IntPtr, GCHandle)
    Public Shared Function GetPtr(ByVal o As Object) As IntPtr
        ' Pinning stops the object moving, so the address stays valid until FreePtr; non-blittable
        ' objects throw here.
        Dim gch As GCHandle = GCHandle.Alloc(o, GCHandleType.Pinned)
        Dim ptr As IntPtr = gch.AddrOfPinnedObject()
        mPtrMap(ptr) = gch
        Return ptr
    End Function

    Public Shared Sub FreePtr(ByVal p As IntPtr)
        Dim gch As GCHandle
        ' An unknown or already freed pointer is ignored.
        If mPtrMap.TryGetValue(p, gch) Then
            mPtrMap.Remove(p)
            gch.Free()
        End If
    End Sub
End Class
