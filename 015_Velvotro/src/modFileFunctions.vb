' Reads Windows version details and shell type names and icons for files, with several
' version.dll, shell32 and user32 calls carried out through .NET, the registry and Windows Forms.
' Version data flows from GetFileVersionBuffer, which sizes and fills a byte block, into
' GetFileVersion, which checks it with VersionBufferValid and reads the fixed header and string
' table through VerQueryValue. Because GetFileVersionInfo reports failure, that block is the
' one-byte marker and GetFileVersion returns False. Icons share mIcons: SHGetFileInfo stores one
' under a new number, DrawIcon paints it by that number, and DestroyIcon disposes it.
Imports Microsoft.VisualBasic.Compatibility

Public Module modFileFunctions

    ' Constants for windows file version information structures
    Public Const VS_FF_INFOINFERRED As Short = &H10S

    Public Const VS_FF_PATCHED As Short = &H4S

    Public Const VS_FF_PRERELEASE As Short = &H2S

    Public Const VS_FF_PRIVATEBUILD As Short = &H8S

    Public Const VOS_DOS As Integer = &H10000

    Public Const VOS_NT As Integer = &H40000

    Public Const VOS__WINDOWS16 As Short = &H1S

    Public Const VOS__WINDOWS32 As Short = &H4S

    Public Const VOS_OS216 As Integer = &H20000

    Public Const VOS_OS232 As Integer = &H30000

    Public Const VOS__PM16 As Short = &H2S

    Public Const VOS__PM32 As Short = &H3S

    Public Const VOS_UNKNOWN As Short = &H0S

    Public Const VFT_APP As Short = &H1S

    Public Const VFT_DLL As Short = &H2S

    Public Const VFT_DRV As Short = &H3S

    Public Const VFT_FONT As Short = &H4S

    Public Const VFT_STATIC_LIB As Short = &H7S

    Public Const VFT_VXD As Short = &H5S

    Public Const VFT_UNKNOWN As Short = &H0S

    Public Const VFT2_DRV_COMM As Short = &HAS

    Public Const VFT2_DRV_DISPLAY As Short = &H4S

    Public Const VFT2_DRV_INSTALLABLE As Short = &H8S

    Public Const VFT2_DRV_KEYBOARD As Short = &H2S

    Public Const VFT2_DRV_LANGUAGE As Short = &H3S

    Public Const VFT2_DRV_MOUSE As Short = &H5S

    Public Const VFT2_DRV_NETWORK As Short = &H6S

    Public Const VFT2_DRV_PRINTER As Short = &H1S

    Public Const VFT2_DRV_SOUND As Short = &H9S

    Public Const VFT2_DRV_SYSTEM As Short = &H7S

    Public Const VFT2_FONT_RASTER As Short = &H1S

    Public Const VFT2_FONT_TRUETYPE As Short = &H3S

    Public Const VFT2_FONT_VECTOR As Short = &H2S

    Public Const VFT2_UNKNOWN As Short = &H0S

    Public Const FILE_ATTRIBUTE_ARCHIVE As Short = &H20S

    Public Const FILE_ATTRIBUTE_COMPRESSED As Short = &H800S

    Public Const FILE_ATTRIBUTE_DIRECTORY As Short = &H10S

    Public Const FILE_ATTRIBUTE_HIDDEN As Short = &H2S

    Public Const FILE_ATTRIBUTE_NORMAL As Short = &H0S

    Public Const FILE_ATTRIBUTE_READONLY As Short = &H1S

    Public Const FILE_ATTRIBUTE_SYSTEM As Short = &H4S

    Public Const SHGFI_ATTRIBUTES As Short = &H800S

    Public Const SHGFI_DISPLAYNAME As Short = &H200S

    Public Const SHGFI_EXETYPE As Short = &H2000S

    Public Const SHGFI_ICON As Short = &H100S

    Public Const SHGFI_ICONLOCATION As Short = &H1000S

    Public Const SHGFI_LARGEICON As Short = &H0S

    Public Const SHGFI_LINKOVERLAY As Short = &H8000S

    Public Const SHGFI_OPENICON As Short = &H2S

    Public Const SHGFI_PIDL As Short = &H8S

    Public Const SHGFI_SELECTED As Integer = &H10000

    Public Const SHGFI_SHELLICONSIZE As Short = &H4S

    Public Const SHGFI_SMALLICON As Short = &H1S

    Public Const SHGFI_SYSICONINDEX As Short = &H4000S

    Public Const SHGFI_TYPENAME As Short = &H400S

    Public Const SHGFI_USEFILEATTRIBUTES As Short = &H10S
    ''' <summary>
    ''' SHGetFileInfo in this module fills only two fields. hIcon receives an mIcons key. szTypeName
    ''' receives the type name as an array exactly as long as that name.
    ''' </summary>
    Public Structure SHFILEINFO
        Public hIcon As Integer
        Public iIcon As Integer
        Public dwAttributes As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=260), VBFixedString(260)> Public szDisplayName() As Char
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=80), VBFixedString(80)> Public szTypeName() As Char
    End Structure
    ''' <summary>
    ''' Thirteen 4-byte fields, so Marshal.SizeOf gives 52. That is the figure
    ''' GetFileVersionInfoSize returns for a versioned file, and PtrToStructure in GetFileVersion
    ''' fills exactly these fields in this order.
    ''' </summary>
    Public Structure VS_FIXEDFILEINFO
        Public dwSignature As Integer
        Public dwStructVersion As Integer
        Public dwFileVersionMS As Integer
        Public dwFileVersionLS As Integer
        Public dwProductVersionMS As Integer
        Public dwProductVersionLS As Integer
        Public dwFileFlagsMask As Integer
        Public dwFileFlags As Integer
        Public dwFileOS As Integer
        Public dwFileType As Integer
        Public dwFileSubtype As Integer
        Public dwFileDateMS As Integer
        Public dwFileDateLS As Integer
    End Structure
    ''' <summary>
    ''' Readable result of GetFileVersion: the numeric header fields turned into text or labels,
    ''' plus one entry per string-table name it looks up.
    ''' </summary>
    Public Structure structFixedFileInfo
        Public Signature As Integer
        Public StructVersion As String
        Public FileVersion As String
        Public ProductVersion As String
        Public FileType As String
        Public FileOS As String
        Public FileSubType As String
        Public FileDate As String
        Public strComments As String
        Public strInternalName As String
        Public strProductName As String
        Public strCompanyName As String
        Public strLegalCopyright As String
        Public strProductVersion As String
        Public strFileDescription As String
        Public strLegalTrademarks As String
        Public strPrivateBuild As String
        Public strFileVersion As String
        Public strOriginalFilename As String
        Public strSpecialBuild As String
    End Structure

    Public Declare Sub CopyMemory Lib "kernel32.dll" Alias "RtlMoveMemory" (ByRef Destination As IntPtr, ByRef Source As IntPtr, ByVal Length As Integer)
    ''' <summary>
    ''' version.dll's size query, through .NET: nonzero when the file carries a version resource, 0
    ''' when it has none or cannot be read.
    ''' </summary>
    Public Function GetFileVersionInfoSize(ByVal lptstrFilename As String, ByRef lpdwHandle As Integer) As Integer
        lpdwHandle = 0
        Try
            ' A file without a version resource has FileVersion Nothing, which Len counts as 0, so
            ' the result keeps its default 0. A missing or unreadable file throws, and the empty
            ' Catch leaves the same 0.
            If Len(System.Diagnostics.FileVersionInfo.GetVersionInfo(lptstrFilename).FileVersion) > 0 Then
                ' The size reported is that of the fixed header (52 bytes), not of a full resource
                ' block, so a positive value serves only as a has-version signal.
                GetFileVersionInfoSize = Runtime.InteropServices.Marshal.SizeOf(GetType(VS_FIXEDFILEINFO))
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' version.dll's block read, through .NET: the raw block cannot come back through the one
    ''' ByRef IntPtr, so it reports the read as failed (0) and the caller keeps its no-version marker.
    ''' </summary>
    Public Function GetFileVersionInfo(ByVal lptstrFilename As String, ByVal dwHandle As Integer, ByVal dwLen As Integer, ByRef lpData As IntPtr) As Integer
        GetFileVersionInfo = 0
    End Function

    ''' <summary>
    ''' Because pBlock is ByRef Byte, passing bBuffer(0) hands over the address of the array's first
    ''' byte, which is how callers pass the whole block. lplpBuffer receives an address that callers
    ''' wrap in an IntPtr to read from.
    ''' </summary>
    Public Declare Function VerQueryValue Lib "version.dll" Alias "VerQueryValueA" (ByRef pBlock As Byte, ByVal lpSubBlock As String, ByRef lplpBuffer As Integer, ByRef puLen As Integer) As Integer

    ''' <summary>
    ''' Icons handed out by SHGetFileInfo, by the number given as hIcon, until DestroyIcon.
    ''' </summary>
    Private mIcons As New Collections.Generic.Dictionary(Of Integer, System.Drawing.Icon)
    ''' <summary>
    ''' Starts at 0 and only grows, so the first icon is number 1 and a number is never handed out
    ''' twice, even after DestroyIcon frees it.
    ''' </summary>
    Private mLastIcon As Integer

    ''' <summary>
    ''' shell32's file info, through .NET: the type name from the extension's registered class (or
    ''' "EXT File", as the shell names an unregistered type) and, with SHGFI_ICON, an icon for the
    ''' file, which the file need not exist for. Returns 1.
    ''' </summary>
    Public Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As Integer
        ' GetExtension keeps the dot, which Mid from position 2 drops: report.txt gives "TXT", and
        ' a name with no extension gives "".
        Dim strExt As String = UCase(Mid(IO.Path.GetExtension(pszPath), 2))
        Dim strType As String = ""
        If (uFlags And SHGFI_TYPENAME) <> 0 Then
            ' The extension key's default value names a class key, and that key's default value is
            ' the display name. Appending "" turns a missing value (Nothing) into an empty string
            ' before use.
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("." & strExt)
            If Not key Is Nothing Then key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(key.GetValue("") & "")
            If Not key Is Nothing Then strType = key.GetValue("") & ""
            ' Fallback when no name was found: data.xyz with nothing registered gives "XYZ File",
            ' and a file with no extension gives " File", trimmed to "File".
            If strType = "" Then strType = Trim(strExt & " File")
            psfi.szTypeName = strType.ToCharArray()
        End If
        If (uFlags And SHGFI_ICON) <> 0 Then
            ' The WinLogo system icon covers paths that do not exist, so SHGFI_ICON always yields
            ' an icon; existing files get the icon associated with them.
            Dim ico As System.Drawing.Icon = System.Drawing.SystemIcons.WinLogo
            If IO.File.Exists(pszPath) Then ico = System.Drawing.Icon.ExtractAssociatedIcon(pszPath)
            mLastIcon = mLastIcon + 1
            ' Builds a separate sized icon, 16 by 16 with SHGFI_SMALLICON and 32 by 32 otherwise,
            ' so the table entry holds its own object for DestroyIcon to dispose.
            mIcons(mLastIcon) = New System.Drawing.Icon(ico, IIf((uFlags And SHGFI_SMALLICON) <> 0, 16, 32), IIf((uFlags And SHGFI_SMALLICON) <> 0, 16, 32))
            ' hIcon carries the mIcons key, not a Windows icon handle; only DrawIcon and
            ' DestroyIcon here accept it.
            psfi.hIcon = mLastIcon
        End If
        ' The result is 1 on every path, so GetSHFileInfo always reports success.
        SHGetFileInfo = 1
    End Function

    ''' <summary>
    ''' user32's DrawIcon, through Windows Forms: hDC is the handle of the window drawn on, as the
    ''' callers pass it.
    ''' </summary>
    Public Function DrawIcon(ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal hIcon As Integer) As Integer
        ' A number not in mIcons, whether never issued or already destroyed, draws nothing and
        ' returns 0.
        If Not mIcons.ContainsKey(hIcon) Then Exit Function
        ' FromHwnd treats hDC as a window handle, and Using disposes the Graphics after each
        ' single draw.
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(New IntPtr(hDC))
            g.DrawIcon(mIcons(hIcon), x, y)
        End Using
        DrawIcon = 1
    End Function

    Public Function DestroyIcon(ByVal hIcon As Integer) As Integer
        ' A second call with an already destroyed number does nothing and returns 0.
        If Not mIcons.ContainsKey(hIcon) Then Exit Function
        mIcons(hIcon).Dispose()
        mIcons.Remove(hIcon)
        DestroyIcon = 1
    End Function

    ' string c functions
    Public Function MACRO_FIXPATH(ByVal strPath As String) As String
        ' Trims first so trailing blanks never sit in front of the added separator.
        strPath = Trim(strPath)

        ' Empty input stays empty instead of becoming a lone separator.
        If Len(strPath) > 0 Then
            ' Example: " C:\Data " is trimmed to "C:\Data" and becomes "C:\Data\"; a path already
            ' ending in the separator is returned unchanged.
            If Right$(strPath, 1) <> IO.Path.DirectorySeparatorChar Then
                strPath = strPath & IO.Path.DirectorySeparatorChar
            End If
        End If

        MACRO_FIXPATH = strPath

    End Function

    Public Function MACRO_HIWORD(ByVal dwValue As Integer) As Integer
        Dim strString As String

        ' Hex$ drops leading zeros, so padding to eight digits puts the high word in the left
        ' four: &H50002 becomes "00050002", whose high word "0005" is 5.
        strString = Right$("00000000" & Hex$(dwValue), 8)

        MACRO_HIWORD = CInt("&H" & Left$(strString, 4))

    End Function

    Public Function MACRO_LOWORD(ByVal dwValue As Integer) As Integer
        Dim strString As String

        strString = Right$("00000000" & Hex$(dwValue), 8)

        ' Same padding as MACRO_HIWORD, taking the right four digits: &H50002 gives "0002", which
        ' is 2.
        MACRO_LOWORD = CInt("&H" & Right$(strString, 4))

    End Function

    ''' <summary>
    ''' XOR swap: with b1 = &amp;H12 and b2 = &amp;H34, the three steps give b1 = &amp;H26, then b2
    ''' = &amp;H12, then b1 = &amp;H34. If both arguments are the same variable, it ends as 0.
    ''' </summary>
    Public Sub MACRO_BYTESWAP(ByRef b1 As Byte, ByRef b2 As Byte)
        ' exchanges 2 byte values without using a temp variable
        b1 = b1 Xor b2
        b2 = b1 Xor b2
        b1 = b1 Xor b2
    End Sub

    Public Function MACRO_LEADINGHEX(ByVal hexval As Integer, ByVal nDigits As Integer) As String

        ' Pads to eight digits, then keeps the rightmost nDigits: (10, 2) gives "0A". A value with
        ' more hex digits than nDigits is cut to its low digits, so (&H1AB, 2) gives "AB".
        MACRO_LEADINGHEX = Right$("00000000" & Hex$(hexval), nDigits)

    End Function

    ' windows file version info
    Public Function GetFileVersionBuffer(ByVal strFilename As String, ByRef fIs32bit As Boolean) As Byte()
        Dim lHandle As Integer
        Dim lResult As Integer
        Dim lSize As Integer
        Dim pBuffer() As Byte
        Dim bDummyBuff(0) As Byte

        ' A zero size means no version resource or an unreadable file; fIs32bit reports only
        ' whether a size came back.
        lSize = GetFileVersionInfoSize(strFilename, lHandle)

        If lSize = 0 Then
            fIs32bit = False
        Else
            fIs32bit = True

            ReDim pBuffer(lSize - 1)

            lResult = GetFileVersionInfo(strFilename, 0&, lSize, pBuffer(0))

            If lResult Then

                GetFileVersionBuffer = VB6.CopyArray(pBuffer)
                Exit Function

            End If
        End If

        ' The one-element marker has UBound 0, which VersionBufferValid rejects, so GetFileVersion
        ' returns False for it.
        GetFileVersionBuffer = VB6.CopyArray(bDummyBuff)

    End Function

    Public Function VersionBufferValid(ByRef bBuffer() As Byte) As Boolean
        ' Any block of two or more bytes passes; the one-byte marker from GetFileVersionBuffer
        ' does not.
        VersionBufferValid = UBound(bBuffer) > 0

    End Function

    Private Function GetVersionString(ByVal MS As Integer, ByVal LS As Integer) As String

        GetVersionString = Trim$(MACRO_HIWORD(MS)) & "." & _
                           Trim$(MACRO_LOWORD(MS)) & "." & _
                           Trim$(MACRO_HIWORD(LS)) & "." & _
                           Trim$(MACRO_LOWORD(LS))

    End Function

    ''' <summary>
    ''' Returns False and leaves sFFI untouched when the block fails VersionBufferValid or the root
    ''' query fails. It returns True once the fixed header is read, even if string entries come back
    ''' empty.
    ''' </summary>
    Public Function GetFileVersion(ByRef bBuffer() As Byte, ByRef sFFI As structFixedFileInfo) As Boolean
        Dim lRetVal As Integer
        Dim lLen As Integer
        Dim lpBuffer As Integer

        Dim udtFFI As VS_FIXEDFILEINFO
        Dim strLanguage As String
        Dim lFFI As New IntPtr

        GetFileVersion = False

        If VersionBufferValid(bBuffer) Then

            ' The sub-block "\" is the fixed header; on success lpBuffer holds its address and
            ' lLen its length.
            lRetVal = VerQueryValue(bBuffer(0), "\", lpBuffer, lLen)

            If lRetVal > 0 Then

                lFFI = New IntPtr(lpBuffer)
                udtFFI = Runtime.InteropServices.Marshal.PtrToStructure(lFFI, GetType(VS_FIXEDFILEINFO))

                With sFFI
                    ' get the file info
                    sFFI.FileOS = udtFFI.dwFileOS
                    ' StructVersion is a String, so the Integer is stored as decimal text.
                    sFFI.Signature = udtFFI.dwSignature
                    sFFI.StructVersion = udtFFI.dwStructVersion

                    ' get the versions
                    sFFI.FileVersion = GetVersionString(udtFFI.dwFileVersionMS, udtFFI.dwFileVersionLS)
                    sFFI.ProductVersion = GetVersionString(udtFFI.dwProductVersionMS, udtFFI.dwProductVersionLS)

                    ' get the type
                    Select Case udtFFI.dwFileType
                        ' A type not listed, such as VFT_STATIC_LIB (7), matches no Case and
                        ' leaves FileType as the caller passed it.
                        Case VFT_APP
                            sFFI.FileType = "Application"
                        Case VFT_DLL
                            sFFI.FileType = "Dynamic Link Library (DLL)"
                        Case VFT_DRV
                            sFFI.FileType = "Device Driver"
                        Case VFT_FONT
                            sFFI.FileType = "Font file"
                        Case VFT_UNKNOWN
                            sFFI.FileType = "Unknown file type"
                        Case VFT_VXD
                            sFFI.FileType = "Virtual Device Driver"
                    End Select

                    ' get the os
                    Select Case udtFFI.dwFileOS
                        ' dwFileOS is matched whole, so a combined value such as &H40004 (VOS_NT
                        ' Or VOS__WINDOWS32) matches no Case. FileOS then keeps the decimal text
                        ' set above, "262148".
                        Case VOS_DOS
                            sFFI.FileOS = "DOS"
                        Case VOS_NT
                            sFFI.FileOS = "Windows NT"
                        Case VOS_OS216
                            sFFI.FileOS = "OS/2 16-bit"
                        Case VOS_OS232
                            sFFI.FileOS = "OS/2 32-bit"
                        Case VOS__WINDOWS16
                            sFFI.FileOS = "Windows 16-bit"
                        Case VOS__WINDOWS32
                            sFFI.FileOS = "Windows 32-bit"
                        Case VOS_UNKNOWN
                            sFFI.FileOS = "Unknown OS"
                    End Select

                    ' get the language (for string table lookups)
                    strLanguage = GetFileVersionLanguage(bBuffer)

                    ' get the file version info
                    .strComments = GetFileVersionInfoElement(bBuffer, strLanguage, "Comments")
                    ' Every lookup uses the same language-and-codepage key; an entry the file
                    ' lacks comes back from GetFileVersionInfoElement as Nothing.
                    .strCompanyName = GetFileVersionInfoElement(bBuffer, strLanguage, "CompanyName")
                    .strFileDescription = GetFileVersionInfoElement(bBuffer, strLanguage, "FileDescription")
                    .strFileVersion = GetFileVersionInfoElement(bBuffer, strLanguage, "FileVersion")
                    .strInternalName = GetFileVersionInfoElement(bBuffer, strLanguage, "InternalName")
                    .strLegalCopyright = GetFileVersionInfoElement(bBuffer, strLanguage, "LegalCopyright")
                    .strLegalTrademarks = GetFileVersionInfoElement(bBuffer, strLanguage, "LegalTrademarks")
                    .strOriginalFilename = GetFileVersionInfoElement(bBuffer, strLanguage, "OriginalFilename")
                    .strPrivateBuild = GetFileVersionInfoElement(bBuffer, strLanguage, "PrivateBuild")
                    .strProductName = GetFileVersionInfoElement(bBuffer, strLanguage, "ProductName")
                    .strProductVersion = GetFileVersionInfoElement(bBuffer, strLanguage, "ProductVersion")
                    .strSpecialBuild = GetFileVersionInfoElement(bBuffer, strLanguage, "SpecialBuild")

                    GetFileVersion = True
                End With
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the eight-hex-digit string-table key from the first translation entry: stored bytes
    ''' &amp;H34 &amp;H12 &amp;H78 &amp;H56 swap pairwise to &amp;H12 &amp;H34 &amp;H56 &amp;H78 and
    ''' give "12345678". A failed query leaves the bytes at 0, giving "00000000", and an invalid
    ''' block returns Nothing.
    ''' </summary>
    Private Function GetFileVersionLanguage(ByRef bBuffer() As Byte) As String
        Dim bBytes(3) As Byte
        Dim lRetVal As Integer
        Dim lLen As Integer
        Dim lpBuffer As Integer

        If VersionBufferValid(bBuffer) Then
            ' fixed length info
            lRetVal = VerQueryValue(bBuffer(0), "\VarFileInfo\Translation", lpBuffer, lLen)

            ' get the value from translation
            If lRetVal Then Runtime.InteropServices.Marshal.Copy(New IntPtr(lpBuffer), bBytes, 0, 4)

            ' language is in word-reversed byte order.

            ' swap bytes 0 and 1
            MACRO_BYTESWAP(bBytes(0), bBytes(1))
            ' swap bytes 2 and 3
            MACRO_BYTESWAP(bBytes(2), bBytes(3))

            ' now, convert the int to a string
            GetFileVersionLanguage = MACRO_LEADINGHEX(bBytes(0), 2) & _
                                     MACRO_LEADINGHEX(bBytes(1), 2) & _
                                     MACRO_LEADINGHEX(bBytes(2), 2) & _
                                     MACRO_LEADINGHEX(bBytes(3), 2)

        End If
    End Function

    ''' <summary>
    ''' Queries \StringFileInfo\&lt;key&gt;\&lt;name&gt;, for example
    ''' \StringFileInfo\12345678\CompanyName; when the query fails, strBuffer is never assigned and
    ''' the result is Nothing.
    ''' </summary>
    Private Function GetFileVersionInfoElement(ByRef bBuffer() As Byte, ByVal strLanguage As String, ByVal strElement As String) As String
        Dim lRetVal As Integer
        Dim lLen As Integer
        Dim lpBuffer As Integer
        Dim strBuffer As String

        lRetVal = VerQueryValue(bBuffer(0), "\StringFileInfo\" & strLanguage & "\" & strElement, lpBuffer, lLen)

        If lRetVal Then
            ' Pre-sizes the text to the length the query reported before the value is copied in.
            strBuffer = Space(lLen)
            lRetVal = lstrcpy(strBuffer, lpBuffer)
        End If

        GetFileVersionInfoElement = strBuffer

    End Function

    ' windows icons
    Public Function GetSHFileInfo(ByVal strFilename As String, ByRef sSHFI As SHFILEINFO, Optional ByVal fSmallIcon As Boolean = False, Optional ByVal fShortCutIcon As Boolean = False, Optional ByVal fSelectedIcon As Boolean = False, Optional ByVal fOpenIcon As Boolean = False) As Boolean
        Dim lFlags As Integer
        Dim lResult As Integer

        ' get shell32 info (icons)
        lFlags = SHGFI_ICON Or SHGFI_TYPENAME Or SHGFI_USEFILEATTRIBUTES

        ' SHGFI_SMALLICON selects the 16-pixel size in SHGetFileInfo; the shortcut, selected and
        ' open options below add bits that SHGetFileInfo here does not read.
        If fSmallIcon Then
            lFlags = lFlags Or SHGFI_SMALLICON
        End If

        If fShortCutIcon Then
            lFlags = lFlags Or SHGFI_LINKOVERLAY
        End If

        If fSelectedIcon Then
            lFlags = lFlags Or SHGFI_SELECTED
        End If

        If fOpenIcon Then
            lFlags = lFlags Or SHGFI_OPENICON
        End If

        lResult = SHGetFileInfo(strFilename, FILE_ATTRIBUTE_ARCHIVE, sSHFI, Runtime.InteropServices.Marshal.SizeOf(sSHFI), lFlags)
        GetSHFileInfo = lResult <> 0

    End Function

End Module
