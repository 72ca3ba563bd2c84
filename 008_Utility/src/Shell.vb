Public Class Shell
    Declare Function ShellExecuteA Lib "shell32.dll" (ByVal hWnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr

    ''' <summary>
    ''' Opens a file or an address in the program the system gives it. Shell32 is Windows' own;
    ''' elsewhere the platform's opener, xdg-open, does it.
    ''' </summary>
    Public Shared Sub Open(ByVal file As String)
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
            System.Diagnostics.Process.Start("xdg-open", """" & file & """")
            Return
        End If
        Shell.ShellExecuteA(Application.OpenForms(0).Handle, "", file, "", "", 3)
    End Sub
End Class
