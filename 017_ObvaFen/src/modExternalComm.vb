Imports System.Runtime.InteropServices
Module modExternalComm

    'Declare Wie die pfleuge
    Public Const GWL_WNDPROC As Short = -4
    Public Const WM_COPYDATA As Short = &H4A

    Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As IntPtr, ByRef hpvSource As IntPtr, ByVal cbCopy As Integer)

    Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" _
    (ByVal lpPrevWndFunc As WindowProcDelegate, ByVal hwnd As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lngParam As Integer) As Integer

    Public Delegate Function WindowProcDelegate(ByVal hw As Integer, ByVal uMsg As Integer, ByVal wParam As Integer, ByVal lngParam As Integer) As Integer

    ''' <summary>
    ''' Given a delegate, it returns the previous window procedure, also as a delegate; Hook saves
    ''' it and Unhook puts it back.
    ''' </summary>
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As WindowProcDelegate) As WindowProcDelegate

    Public Structure COPYDATASTRUCT
        Dim dwData As Integer
        Dim cbData As Integer
        Dim lpData As Integer
    End Structure

    Public lpPrevWndProc As WindowProcDelegate
    ''' <summary>
    ''' Holds the delegate handed to native code so the garbage collector cannot free it while the
    ''' window still calls it.
    ''' </summary>
    Private mWndProc As WindowProcDelegate
    ''' <summary>
    ''' Handle of the window to subclass. It must be set before Hook and stay unchanged until
    ''' Unhook.
    ''' </summary>
    Public gHW As Integer

    Public Sub Hook()
        mWndProc = AddressOf WindowProc
        lpPrevWndProc = SetWindowLong(gHW, GWL_WNDPROC, mWndProc)
    End Sub


    Public Sub Unhook()
        Dim lResponse As WindowProcDelegate
        lResponse = SetWindowLong(gHW, GWL_WNDPROC, lpPrevWndProc)
    End Sub

    Public Function WindowProc(ByVal hw As Integer, ByVal uMsg As Integer, ByVal wParam As Integer, ByVal lngParam As Integer) As Integer
        Dim lReturn As Integer


        ' Only WM_COPYDATA is inspected, and every message, that one included, still goes on to
        ' the previous procedure.
        If uMsg = WM_COPYDATA Then

            InterProcessComms(lngParam)

        End If
        'Invoke the usual windowproc before returning
        lReturn = CallWindowProc(lpPrevWndProc, hw, uMsg, wParam, lngParam)
        Return lReturn
    End Function

    Public Sub InterProcessComms(ByRef lngParam As Integer)

        Dim b(255) As Byte
        Dim s As String
        Dim lp As COPYDATASTRUCT
        Dim pScr As IntPtr

        'Kopier data over:

        pScr = CType(lngParam, IntPtr)

        ' The lParam of WM_COPYDATA points to the sender's COPYDATASTRUCT. dwData picks the
        ' action: 1 and 2 do nothing, and 3 carries a string.
        lp = CType(Marshal.PtrToStructure(pScr, GetType(COPYDATASTRUCT)), COPYDATASTRUCT)
        lngParam = CType(pScr, Integer)


        Select Case lp.dwData
            Case 1


            Case 2


            Case 3
                ' Clamped to 0 through 255 (UBound of the 256-byte buffer): a cbData of 600 copies
                ' 255 bytes, and a negative one copies none.
                Dim cbCopy As Integer = Math.Min(Math.Max(lp.cbData, 0), UBound(b))
                Marshal.Copy(New IntPtr(lp.lpData), b, 0, cbCopy)
                ' The bytes are read as UTF-16 text, then passed through StrConv with
                ' VbStrConv.Wide.
                s = StrConv(System.Text.Encoding.Unicode.GetString(b), VbStrConv.Wide)
                ' Bytes of b that were not copied stay zero and decode to null characters, so the
                ' string is cut at the first one.
                If InStr(1, s, vbNullChar) > 0 Then s = Left(s, InStr(1, s, vbNullChar) - 1)
                ProcessString(s)

        End Select

    End Sub

    Public Sub ProcessString(ByRef sInput As String)

        Dim s() As String

        ' Expects six semicolon-separated fields, and field 0 is ignored. For example,
        ' "x;a;b;c;d;e" passes a to e on; any other count does nothing.
        s = Split(sInput, ";")
        If UBound(s) = 5 Then
            frmEventHandler.RequestOpenBuildingPart(s(1), s(2), s(3), s(4), s(5))
        End If


    End Sub


End Module
