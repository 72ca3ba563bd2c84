Public Class Shell
    Declare Function ShellExecuteA Lib "shell32.dll" (ByVal hWnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr

    Public Shared Sub Open(ByVal file As String)
        Shell.ShellExecuteA(Application.OpenForms(0).Handle, "", file, "", "", 3)
    End Sub
End Class
