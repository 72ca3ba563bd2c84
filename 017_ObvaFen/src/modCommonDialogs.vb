Imports System.Diagnostics.Debug
Imports Microsoft.VisualBasic.Compatibility

Module modCommonDialogs
    ''' <summary>
    ''' Mirrors the comdlg32 OPENFILENAME layout by position; GetOpenFileName and GetSaveFileName
    ''' below read it and fill it as the comdlg32 calls did.
    ''' </summary>
    Private Structure OPENFILENAME
        Public lStructSize As Integer
        Public hwndOwner As Integer
        Public hInstance As Integer
        Public lpstrFilter As String
        Public lpstrCustomFilter As String
        Public nMaxCustomFilter As Integer
        Public nFilterIndex As Integer
        Public lpstrFile As String
        Public nMaxFile As Integer
        Public lpstrFileTitle As String
        Public nMaxFileTitle As Integer
        Public lpstrInitialDir As String
        Public lpstrTitle As String
        Public flags As Integer
        Public nFileOffset As Short
        Public nFileExtension As Short
        Public lpstrDefExt As String
        Public lCustData As Integer
        Public lpfnHook As Integer
        Public lpTemplateName As String
    End Structure

    ''' <summary>
    ''' comdlg32's save dialog, through Windows Forms: the chosen path goes back in lpstrFile ended by
    ''' a null, as the caller reads it. Returns 1 when a file is chosen, else 0.
    ''' </summary>
    Private Function GetSaveFileName(ByRef lpofn As OPENFILENAME) As Integer
        Dim dlg As New SaveFileDialog
        dlg.OverwritePrompt = (lpofn.flags And OFN_OVERWRITEPROMPT) <> 0
        dlg.FileName = Trim(Replace(lpofn.lpstrFile, vbNullChar, ""))
        GetSaveFileName = ShowFileDialog(dlg, lpofn)
        If GetSaveFileName Then lpofn.lpstrFile = dlg.FileName & vbNullChar
    End Function

    ''' <summary>
    ''' comdlg32's open dialog, through Windows Forms: the chosen path goes back in lpstrFile as the
    ''' marshalled string comes back from the API. Returns 1 when a file is chosen, else 0.
    ''' </summary>
    Private Function GetOpenFileName(ByRef lpofn As OPENFILENAME) As Integer
        Dim dlg As New OpenFileDialog
        dlg.CheckFileExists = (lpofn.flags And OFN_FILEMUSTEXIST) <> 0
        GetOpenFileName = ShowFileDialog(dlg, lpofn)
        If GetOpenFileName Then lpofn.lpstrFile = dlg.FileName
    End Function

    ''' <summary>
    ''' What the two dialogs share: the null-separated filter pairs (an unpaired last name is left
    ''' out, as the API does), filter index, start folder and title.
    ''' </summary>
    Private Function ShowFileDialog(ByVal dlg As FileDialog, ByRef lpofn As OPENFILENAME) As Integer
        Dim parts() As String = Split(Replace(lpofn.lpstrFilter, vbNullChar & vbNullChar, ""), vbNullChar)
        Dim strFilter As String = ""
        Dim i As Integer
        For i = 0 To UBound(parts) - 1 Step 2
            strFilter = strFilter & IIf(i > 0, "|", "") & parts(i) & "|" & parts(i + 1)
        Next
        dlg.Filter = strFilter
        dlg.FilterIndex = lpofn.nFilterIndex
        dlg.CheckPathExists = (lpofn.flags And OFN_PATHMUSTEXIST) <> 0
        dlg.InitialDirectory = Replace(lpofn.lpstrInitialDir, vbNullChar, "")
        If lpofn.lpstrTitle <> "" Then dlg.Title = lpofn.lpstrTitle
        If dlg.ShowDialog() = DialogResult.OK Then ShowFileDialog = 1
    End Function
    Private Const OFN_HIDEREADONLY As Short = &H4s
    Private Const OFN_OVERWRITEPROMPT As Short = &H2
    Private Const OFN_PATHMUSTEXIST As Short = &H800s
    Private Const OFN_FILEMUSTEXIST As Short = &H1000s

    ''' <summary>
    ''' Returns True with strFileName set to the chosen path; cancel or error gives False and leaves
    ''' strFileName unchanged. The filter "Text|*.txt" becomes "Text", null, "*.txt", null, null,
    ''' since the API needs a double null at the end.
    ''' </summary>
    Public Function cmdlg_SaveFile(ByVal hOwnerWnd As Integer, ByVal strInitDir As String, ByVal strFileFilter As String, ByRef strFileName As String, Optional ByVal fWarnIfExists As Boolean = True) As Boolean
        'hOwnerWnd:      Correct in VB              Handle The hWnd of the parent window
        'strInitDir:     In VB wrong.               CurDir     The Initial directory
        'hInstance:      Coorect in commondialog.   App.hInstance  The instance of the application
        'strFileFilter:   In VB wrong.              CommonDialog.Filter
        'nFilterIndex:   Correct in VB              CommonDialog.FilterIndex
        'strFileName:    Correct in VB              CommonDialog.FileName
        'nMaxFile:       Correct in VB              Set to 255
        'strFileTitle:   in VB wrong                r/o
        'nMaxFileTitle:  Correct in VB              Set to 255


        'Replace all separators "|" with "vbNullChar"
        strFileFilter = Replace(strFileFilter, "|", vbNullChar) & vbNullChar & vbNullChar

        ' An empty start folder falls back to the current directory.
        If Len(strInitDir) = 0 Then
            strInitDir = CurDir$()
        End If

        If Right(strInitDir, 1) <> IO.Path.DirectorySeparatorChar Then
            strInitDir = strInitDir & IO.Path.DirectorySeparatorChar
        End If

        Dim lngResult As Integer
        Dim [OF] As OPENFILENAME

        With [OF]
            .lStructSize = Len([OF])
            .hwndOwner = hOwnerWnd
            .hInstance = VB6.GetHInstance.ToInt32
            .lpstrFilter = strFileFilter
            .nMaxCustomFilter = 0
            .nFilterIndex = 1
            ' This is a 1025-character buffer; Mid overwrites its start with the default name
            ' without lengthening it.
            .lpstrFile = Space$(1024) & vbNullChar
            Mid(.lpstrFile, 1) = strFileName
            .nMaxFile = Len(.lpstrFile)
            .lpstrFileTitle = Space$(1024) & vbNullChar
            .nMaxFileTitle = Len(.lpstrFileTitle)
            .lpstrInitialDir = strInitDir & vbNullChar
            .flags = OFN_HIDEREADONLY Or OFN_PATHMUSTEXIST
            If fWarnIfExists Then
                .flags = .flags Or OFN_OVERWRITEPROMPT
            End If

            .nFileOffset = 0
            .nFileExtension = 0
            .lCustData = 0
            .lpfnHook = 0

            lngResult = GetSaveFileName([OF])

            ' Nonzero means the user confirmed; the path is the text before the first null.
            If lngResult Then
                'We got a file, but limited to nMaxFile (256) caracters
                strFileName = Left$(.lpstrFile, InStr(.lpstrFile, vbNullChar) - 1)
                cmdlg_SaveFile = True
            Else
                cmdlg_SaveFile = False
            End If

        End With
    End Function

    '-----OpenFile------------------------------------------------------------------

    Public Function cmdlg_OpenFile(ByVal hOwnerWnd As Integer, ByVal strInitDir As String, ByVal strFileFilter As String, ByRef strFileName As String) As Boolean
        'hOwnerWnd:      Correct in VB              Handle The hWnd of the parent window
        'strInitDir:     In VB wrong.               CurDir     The Initial directory
        'hInstance:      Coorect in commondialog.   App.hInstance  The instance of the application
        'strFileFilter:   In VB wrong.              CommonDialog.Filter
        'nFilterIndex:   Correct in VB              CommonDialog.FilterIndex
        'strFileName:    Correct in VB              CommonDialog.FileName
        'nMaxFile:       Correct in VB              Set to 255
        'strFileTitle:   in VB wrong                r/o
        'nMaxFileTitle:  Correct in VB              Set to 255

        'Replace all separators "|" with "vbNullChar"
        strFileFilter = Replace(strFileFilter, "|", vbNullChar) & vbNullChar & vbNullChar
        If Len(strInitDir) = 0 Then
            strInitDir = CurDir$()
        End If

        If Right(strInitDir, 1) <> IO.Path.DirectorySeparatorChar Then
            strInitDir = strInitDir & IO.Path.DirectorySeparatorChar
        End If

        Dim lngResult As Integer
        Dim [OF] As OPENFILENAME

        With [OF]
            .lStructSize = Len([OF])
            .hwndOwner = hOwnerWnd
            .hInstance = 0
            .lpstrFilter = strFileFilter
            .nMaxCustomFilter = 0
            .nFilterIndex = 1
            ' The buffer is not seeded, so the dialog opens with no file name.
            .lpstrFile = Space$(1024) & vbNullChar
            .nMaxFile = Len(.lpstrFile)
            .lpstrFileTitle = Space$(1024) & vbNullChar
            .nMaxFileTitle = Len(.lpstrFileTitle)
            .lpstrInitialDir = strInitDir & vbNullChar
            ' Unlike saving, only existing files can be chosen.
            .flags = OFN_HIDEREADONLY Or OFN_PATHMUSTEXIST Or OFN_FILEMUSTEXIST
            .nFileOffset = 0
            .nFileExtension = 0
            .lCustData = 0
            .lpfnHook = 0

            ' Nonzero means a file was chosen; zero leaves strFileName unchanged.
            lngResult = GetOpenFileName([OF])

            If lngResult Then
                strFileName = .lpstrFile
                cmdlg_OpenFile = True
            Else
                cmdlg_OpenFile = False
            End If

        End With
    End Function

    'SelectDirectory
    Private Declare Function SHBrowseForFolder Lib "shell32.dll" Alias "SHBrowseForFolderA" (ByRef lpbi As BROWSEINFO) As Integer
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    Private Declare Function SHGetSpecialFolderLocation Lib "shell32.dll" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByRef ppidl As Integer) As Integer
    Private Declare Sub CoTaskMemFree Lib "ole32.dll" (ByVal pv As Integer)

    Private Structure BROWSEINFO
        Dim hwndOwner As Integer
        Dim pidlRoot As Integer
        Dim pszDisplayName As String
        Dim lpszTitle As String
        Dim ulFlags As Integer
        Dim lpfn As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure

    Private Const CSIDL_DRIVES As Short = &H11s

    ''' <summary>
    ''' Browsing is rooted at CSIDL_DRIVES. Cancel gives False with strResultDir unchanged; an item
    ''' without a file-system path also gives False.
    ''' </summary>
    Public Function cmdlg_SelectDirectory(ByVal hOwnerWnd As Integer, ByVal strInitDir As String, ByRef strResultDir As String) As Boolean
        Dim lngResult1 As Integer
        Dim lngResult2 As Integer
        Dim BI As BROWSEINFO
        Dim lResult As Object
        With BI
            .hwndOwner = hOwnerWnd

            ' Fills .pidlRoot, which is freed with CoTaskMemFree at the end whether or not a
            ' folder was chosen.
            lResult = SHGetSpecialFolderLocation(hOwnerWnd, CSIDL_DRIVES, .pidlRoot)

            ' A buffer of 260 characters for the display name the API writes.
            .pszDisplayName = Space$(260)

            .ulFlags = 0
            .lpfn = 0
            .lParam = 0
            .iImage = 0

            ' Returns a pidl, or 0 on cancel; the pidl is freed only after its path is read.
            lngResult1 = SHBrowseForFolder(BI)

            If lngResult1 Then
                .pszDisplayName = Left$(.pszDisplayName, InStr(.pszDisplayName, vbNullChar) - 1)
                strResultDir = Space$(260)
                ' Returns zero for items with no file-system path, such as virtual folders.
                lngResult2 = SHGetPathFromIDList(lngResult1, strResultDir)
                If lngResult2 = 0 Then
                    cmdlg_SelectDirectory = False
                Else
                    ' Keeps the text before the first null.
                    strResultDir = Left$(strResultDir, InStr(strResultDir, vbNullChar) - 1)
                    cmdlg_SelectDirectory = True
                End If
                CoTaskMemFree(lngResult1)
            End If

            CoTaskMemFree(BI.pidlRoot)

        End With

    End Function

End Module
