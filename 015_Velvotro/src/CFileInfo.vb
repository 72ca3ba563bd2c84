' Wraps one file path as a node of the program's tree, exposing its name parts, size, content,
' version resource strings, shell display data and icon, and a way to open it. New stores the
' desktop used to report progress, and x_Initialize must then set the path; when the version
' buffer is valid it also fills the fixed file info that the version properties read. Name parts
' are recomputed from the stored path by string reversal on every read. Display name, type name
' and icon each refill one shared shell-info structure. Execute opens the file through the local
' ShellExecute wrapper and turns its result code into a raised error handled by the process error
' routine.
Imports NodeLib
Imports Microsoft.VisualBasic.Compatibility

<System.Runtime.InteropServices.ProgId("CFileInfo_NET.CFileInfo")> Public Class CFileInfo
    Implements INode
    ''' <summary>
    ''' ShellExecute, through .NET. A return value of 32 or less means failure, and the constants
    ''' below name those codes.
    ''' </summary>
    Private Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
        ' Through .NET: the system's opener for the file (Utility.Shell.Open); 33 is success.
        If Not IO.File.Exists(lpFile) Then Return SE_ERR_FNF
        ' Any exception from the opener, whatever its cause, becomes 31 (no association). Success
        ' gives 33, above the failure bound of 32, so Execute's Select falls to Case Else. A
        ' folder path returns 2 before any open is tried, since File.Exists is false for folders.
        Try
            Utility.Shell.Open(lpFile)
            Return 33
        Catch
            Return SE_ERR_NOASSOC
        End Try
    End Function

    ''' <summary>
    ''' State set by x_Initialize: the raw version buffer, whether GetFileVersion succeeded, the
    ''' full path, the parsed version strings, and the flag handed to GetFileVersionBuffer that
    ''' Is32Bit reports.
    ''' </summary>
    Private mBuffer() As Byte
    Private mInitialized As Boolean
    Private mFileName As String
    Private mFFI As structFixedFileInfo
    ''' <summary>
    ''' Shared by DisplayName, TypeName_Renamed and RenderIcon; each refills it before reading, so
    ''' it only ever holds the last call's result.
    ''' </summary>
    Private mSHFI As SHFILEINFO
    Private mIs32Bit As Boolean

    'This code is for those errors returned when
    'you use the function over 32.
    Private Const ERROR_BAD_FORMAT As Short = 11
    Private Const SE_ERR_ACCESSDENIED As Short = 5 'access was denied
    Private Const SE_ERR_ASSOCINCOMPLETE As Short = 27 'filename association is either incomplete or invalid
    Private Const SE_ERR_DDEBUSY As Short = 30 'the DDE action could not run due to other DDE actions
    Private Const SE_ERR_DDEFAIL As Short = 29 'the DDE transaction failed
    Private Const SE_ERR_DDETIMEOUT As Short = 28 'the DDE transaction was not completed due to a timeout
    Private Const SE_ERR_DLLNOTFOUND As Short = 32 'a required DLL could not be found
    Private Const SE_ERR_FNF As Short = 2 'file was not found
    Private Const SE_ERR_NOASSOC As Short = 31 'there is no program associated with this type of file
    Private Const SE_ERR_OOM As Short = 8 'there is insufficient free memory to perform the action
    Private Const SE_ERR_PNF As Short = 3 'path was not found
    Private Const SE_ERR_SHARE As Short = 26 'a sharing violation occurred


    ''' <summary>
    ''' Show commands for the nShowCmd argument; some names share a value, such as SW_MAXIMIZE and
    ''' SW_SHOWMAXIMIZED both being 3, and Execute passes SW_SHOW.
    ''' </summary>
    Private Const SW_HIDE As Short = 0 'start minimized and disabled
    Private Const SW_MAXIMIZE As Short = 3 'start maximized
    Private Const SW_MINIMIZE As Short = 6 'start minimized
    Private Const SW_RESTORE As Short = 9 'start at its previous position
    Private Const SW_SHOW As Short = 5 'start as enabled
    Private Const SW_SHOWMAXIMIZED As Short = 3 'start maximized
    Private Const SW_SHOWMINIMIZED As Short = 2 'start minimized
    Private Const SW_SHOWMINNOACTIVE As Short = 7 'start minimized and don't disable
    Private Const SW_SHOWNA As Short = 8 'show do not disable
    Private Const SW_SHOWNOACTIVATE As Short = 4 'show at its most recent size and position and do not disable
    Private Const SW_SHOWNORMAL As Short = 1 'start at its previous position

    ''' <summary>
    ''' Set by New. Execute and x_Initialize report process start and end through it, so it must be
    ''' set before either runs.
    ''' </summary>
    Private mDesktop As Velvotro.Desktop
    Public ReadOnly Property Executable() As Boolean
        Get
            ' Compares against the upper-cased extension from FileNameExt. A name with no
            ' extension, or any extension not listed, leaves the Boolean default of False.
            Select Case FileNameExt
                Case "COM", "BAT", "JS", "VBS", "DLL", "EXE", "DOC"
                    Executable = True
            End Select
        End Get
    End Property
    Public ReadOnly Property FileDate() As Object
        Get
            ' Read from the file system on every call rather than stored, so it reflects the file
            ' as it is now at the stored path.
            FileDate = FileDateTime(mFileName)
        End Get
    End Property
    ''' <summary>
    ''' Text after the last dot of the file name, upper-cased. For example, "plan.v2.dwg" from
    ''' "C:\docs\plan.v2.dwg" reversed is "gwd.2v.nalp"; the part before the first dot is "gwd", which reversed back gives
    ''' "DWG".
    ''' </summary>
    Public ReadOnly Property FileNameExt() As String
        Get
            Dim Result As String

            ' Works on FileName, not the full path, so a dot in a folder name is ignored:
            ' "C:\v1.2\readme" gives FileName "readme" and no extension.
            If InStr(FileName, ".") > 0 Then
                Result = StrReverse(FileName)
                ' InStr finds the first dot of the reversed text, which is the last dot of the
                ' name. A name ending in a dot therefore gives an empty extension.
                Result = Left(Result, InStr(Result, ".") - 1)
                Result = StrReverse(Result)
            End If
            FileNameExt = UCase(Result)
        End Get
    End Property
    ''' <summary>
    ''' Part after the last path separator, or the whole stored name if there is none. For example,
    ''' "C:\docs\plan.dwg" gives "plan.dwg".
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            ' InStr returns a 1-based position or 0, and any nonzero position counts as True. A
            ' path ending in a separator gives an empty name, since Left takes zero characters.
            If InStr(mFileName, IO.Path.DirectorySeparatorChar) Then
                FileName = StrReverse(mFileName)
                FileName = Left(FileName, InStr(FileName, IO.Path.DirectorySeparatorChar) - 1)
                FileName = StrReverse(FileName)
            Else
                FileName = mFileName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Part before the last path separator, without it. For example, "C:\docs\plan.dwg"
    ''' gives "C:\docs".
    ''' </summary>
    Public ReadOnly Property FilePath() As String
        Get
            If InStr(mFileName, IO.Path.DirectorySeparatorChar) Then
                FilePath = StrReverse(mFileName)
                ' Mid starts just past the first separator of the reversed text, dropping the name
                ' and its separator. For example, "C:\plan.dwg" reversed is "gwd.nalp\:C", Mid
                ' from 10 keeps ":C", and that reversed gives "C:".
                FilePath = Mid(FilePath, InStr(FilePath, IO.Path.DirectorySeparatorChar) + 1)
                FilePath = StrReverse(FilePath)
            Else
                ' A bare name with no separator yields an empty path, not a current folder.
                FilePath = ""
            End If
        End Get
    End Property
    Public ReadOnly Property Is32Bit() As Boolean
        Get
            Is32Bit = mIs32Bit
        End Get
    End Property
    ''' <summary>
    ''' This and the version strings below read mFFI, which x_Initialize fills only when the version
    ''' buffer is valid; otherwise they return whatever the structure holds by default.
    ''' </summary>
    Public ReadOnly Property ProductName() As String
        Get
            ProductName = mFFI.strProductName
        End Get
    End Property
    Public ReadOnly Property ProductVersion() As String
        Get
            ProductVersion = mFFI.strProductVersion
        End Get
    End Property
    Public ReadOnly Property Comments() As String
        Get
            Comments = mFFI.strComments
        End Get
    End Property
    Public ReadOnly Property CompanyName() As String
        Get
            CompanyName = mFFI.strCompanyName
        End Get
    End Property
    Public ReadOnly Property FileDescription() As String
        Get
            FileDescription = mFFI.strFileDescription
        End Get
    End Property
    Public ReadOnly Property FileVersion() As String
        Get
            FileVersion = mFFI.strFileVersion
        End Get
    End Property
    Public ReadOnly Property InternalName() As String
        Get
            InternalName = mFFI.strInternalName
        End Get
    End Property
    Public ReadOnly Property LegalCopyright() As String
        Get
            LegalCopyright = mFFI.strLegalCopyright
        End Get
    End Property
    Public ReadOnly Property LegalTrademarks() As String
        Get
            LegalTrademarks = mFFI.strLegalTrademarks
        End Get
    End Property
    Public ReadOnly Property OriginalFileName() As String
        Get
            OriginalFileName = mFFI.strOriginalFilename
        End Get
    End Property
    Public ReadOnly Property PrivateBuild() As String
        Get
            PrivateBuild = mFFI.strPrivateBuild
        End Get
    End Property
    Public ReadOnly Property SpecialBuild() As String
        Get
            SpecialBuild = mFFI.strSpecialBuild
        End Get
    End Property
    Public ReadOnly Property FileType() As String
        Get
            FileType = mFFI.FileType
        End Get
    End Property
    Public ReadOnly Property FileOS() As String
        Get
            FileOS = mFFI.FileOS
        End Get
    End Property
    Public ReadOnly Property DisplayName() As String
        Get
            ' Each read calls GetSHFileInfo again and overwrites the shared mSHFI, so nothing is
            ' cached between reads; Trim removes surrounding spaces from the returned field.
            GetSHFileInfo(mFileName, mSHFI, False, False, False, False)
            DisplayName = Trim(mSHFI.szDisplayName)
        End Get
    End Property
    Public ReadOnly Property TypeName_Renamed() As String
        Get
            GetSHFileInfo(mFileName, mSHFI, False, False, False, False)
            TypeName_Renamed = Trim(mSHFI.szTypeName)
        End Get
    End Property
    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get
            ' The node's default action is the open function, the same one Execute performs for
            ' this file.
            INode_DefaultAction = Enums.enmVelvotroFunctions.lfOpen
        End Get
    End Property
    Private ReadOnly Property INode_Key() As String Implements INode.Key
        Get
            ' The full stored path is the key, so two instances for one path share a key, while
            ' Name shows only the part after the last separator.
            INode_Key = mFileName
        End Get
    End Property
    Private ReadOnly Property INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            INode_SecondaryKey = ""
        End Get
    End Property
    Private ReadOnly Property INode_Name(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            INode_Name = FileName
        End Get
    End Property

    Private ReadOnly Property INode_RelatedNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
        End Get
    End Property
    ''' <summary>
    ''' Chooses a unit by decimal thresholds of 500, 500,000 and 500,000,000 bytes, dividing by
    ''' 1000, 1,000,000 or 1,000,000,000 and showing one decimal. For example, 499 gives "499
    ''' bytes", 1500 gives "1.5 Kb" and 2,300,000 gives "2.3 Mb".
    ''' </summary>
    Public Function FileSizeString() As String
        Dim tmpSize As Long

        tmpSize = FileSize()

        If (tmpSize < 500) Then
            FileSizeString = tmpSize & " bytes"
        Else
            ' Rounding can reach the next threshold without switching unit: 499,999 bytes is
            ' 499.999, which shows as "500.0 Kb".
            If (tmpSize < 500000) Then
                FileSizeString = VB6.Format(tmpSize / 1000, "0.0") & " Kb"
            Else
                If (tmpSize < 500000000) Then
                    FileSizeString = VB6.Format(tmpSize / 1000000, "0.0") & " Mb"
                Else
                    FileSizeString = VB6.Format(tmpSize / 1000000000, "0.0") & " Gb"
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Opens the file under a free file number only to read its length with LOF, then closes it
    ''' again; the stored path must point at a reachable file.
    ''' </summary>
    Public Function FileSize() As Long
        Dim lngH As Integer
        lngH = FreeFile()
        FileOpen(lngH, mFileName, OpenMode.Binary)
        FileSize = LOF(lngH)
        FileClose(lngH)
    End Function

    Public Function FileContent() As Byte()
        Dim iFile As IO.FileStream
        Dim fileByteArray() As Byte

        ' Opened read-only; the Finally closes the stream even when reading throws.
        iFile = New IO.FileStream(mFileName, IO.FileMode.Open, IO.FileAccess.Read)
        Try
            ' The length is cast to Integer, so the file must fit an Integer-sized array. An empty
            ' file gives ReDim to -1, which is a zero-length array.
            ReDim fileByteArray(CInt(iFile.Length()) - 1)
            iFile.Read(fileByteArray, 0, CInt(iFile.Length()))
        Finally
            iFile.Close()
        End Try
        FileContent = VB6.CopyArray(fileByteArray)
    End Function

    ''' <summary>
    ''' Returns True only when the wrapper's code matches none of the listed errors. Any listed code
    ''' raises an error, which the Catch hands to ERR_ENDPROCESS, and the function then returns the
    ''' default False.
    ''' </summary>
    Public Function Execute() As Boolean
        Dim lRet As Integer
        Dim sMsg As String

        Try

            ' Starts a desktop process with a message naming the file. On success x_ProcessEnd
            ' below closes it; on an error that line is skipped and ERR_ENDPROCESS receives the
            ' exception instead.
            mDesktop.x_ProcessStart("Åbner filen '" & mFileName & "'", False, 0)

            lRet = ShellExecute(0, "open", mFileName, "", "", SW_SHOW)

            ' With the wrapper above, a missing file gives 2 and reaches the not-found message,
            ' and a failed open gives 31. Success gives 33, which falls to Case Else and leaves
            ' sMsg empty, so Len is 0.
            Select Case lRet
                Case ERROR_BAD_FORMAT
                    sMsg = "The specified executable file was somehow invalid"
                Case SE_ERR_ACCESSDENIED
                    sMsg = "Access was denied"
                Case SE_ERR_ASSOCINCOMPLETE
                    sMsg = "The filename association is either incomplete or invalid"
                Case SE_ERR_DDEBUSY
                    sMsg = "The DDE action could not run because other DDE actions are in process"
                Case SE_ERR_DDEFAIL
                    sMsg = "The DDE transaction failed"
                Case SE_ERR_DDETIMEOUT
                    sMsg = "The DDE transaction was not completed because the request timed out"
                Case SE_ERR_DLLNOTFOUND
                    sMsg = "A required DLL file could not be found"
                Case SE_ERR_FNF
                    sMsg = "The file could not be found"
                Case SE_ERR_NOASSOC
                    sMsg = "There is no program associated with the specified type of file"
                Case SE_ERR_OOM
                    sMsg = "Windows has insufficient memory to perform the operation"
                Case SE_ERR_PNF
                    sMsg = "The path could not be found"
                Case SE_ERR_SHARE
                    sMsg = "A sharing violation occured"
                Case 0
                    sMsg = "The operating system is out of memory or resources"
                Case Else
            End Select

            If Len(sMsg) > 0 Then
                Execute = False
                ' The error number is vbObjectError plus the code, so a missing file raises
                ' vbObjectError + 2 with the message "Error: The file could not be found.".
                Err.Raise(vbObjectError + lRet, "CFileInfo::Execute", "Error: " & sMsg & ".")
            Else
                Execute = True
            End If

            mDesktop.x_ProcessEnd(True)

        Catch ex As Exception
            ERR_ENDPROCESS(ex, "CFileInfo::Execute")
        End Try
    End Function

    ''' <summary>
    ''' Must follow New, because it sets the path every other member reads and uses mDesktop.
    ''' mInitialized becomes True only when GetFileVersion succeeds on a valid buffer; otherwise it
    ''' stays False.
    ''' </summary>
    Friend Sub x_Initialize(ByVal strFileName As String)
        mFileName = strFileName
        mBuffer = GetFileVersionBuffer(strFileName, mIs32Bit)
        If VersionBufferValid(mBuffer) Then
            mDesktop.x_ProcessStart("", False, 0)
            ' The process start and end bracket only the version parsing; an invalid buffer skips
            ' both calls and leaves mFFI untouched.
            mInitialized = GetFileVersion(mBuffer, mFFI)
            mDesktop.x_ProcessEnd(True)
        End If
    End Sub

    Public Sub RenderIcon(ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, Optional ByVal fSmallIcon As Boolean = False, Optional ByVal fShortCutOverlay As Boolean = False, Optional ByVal fSelected As Boolean = False, Optional ByVal fOpenIcon As Boolean = False)
        ' Refills mSHFI with an icon chosen by the size, overlay and selection flags. A zero
        ' handle means no icon was obtained, and nothing is drawn.
        GetSHFileInfo(mFileName, mSHFI, fSmallIcon, fShortCutOverlay, fSelected, True)

        If (mSHFI.hIcon <> 0) Then
            DrawIcon(hDC, x, y, mSHFI.hIcon)
            ' Destroyed right after drawing, so each call frees the icon it obtained. The handle
            ' value left in mSHFI is no longer valid after this line.
            DestroyIcon(mSHFI.hIcon)
        End If
    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality

    End Function

    ''' <summary>
    ''' Only stores the desktop; x_Initialize must be called afterwards to bind the file.
    ''' </summary>
    Public Sub New(ByVal desktop As Desktop)
        mDesktop = desktop
    End Sub

End Class
