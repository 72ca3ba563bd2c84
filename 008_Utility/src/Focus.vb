Imports System.Runtime.InteropServices

Public Class Focus

    ' needed data
    <DllImport("user32.dll", EntryPoint:="GetFocus", SetLastError:=True)> _
    Private Shared Function GetFocus() As IntPtr
    End Function


    ' public static method that handols work
    Public Shared Function GetFocusedControl() As Windows.Forms.Control
        ' declare a return value
        Dim FocusControl As Windows.Forms.Control = Nothing

        ' get the handle for the focused control
        Dim controlHandle As IntPtr = GetFocus()

        ' don't continue if no handle was found
        If Not controlHandle = IntPtr.Zero Then
            ' get the .NET control from the handle
            FocusControl = Control.FromHandle(controlHandle)
        End If

        ' return the control (or nothing)
        Return FocusControl

    End Function
End Class
