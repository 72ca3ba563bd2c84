Module modHDSerial

    ''' <summary>
    ''' Result of msiGetVolumeInformation. On failure both strings are "ERROR", both numbers are -1
    ''' and every flag is False.
    ''' </summary>
    Public Structure msiVolumeInformation
        Dim msiRootPathName As String                   ' as passed in
        Dim msiVolumeNameBuffer As String               ' label of the volume
        Dim msiVolumeSerialNumber As Integer            ' digits of the volume
        Dim msiMaximumComponentLength As Integer        ' e.g. up to 255 for long
        ' filenames
        Dim msiFileNameCaseIsPreserved As Boolean       ' case of files will be preserved on this disk
        Dim msiFileNamesCaseSensitive As Boolean        ' whether case of files
        ' matters on this disk
        Dim msiUnicodeStoredOnDisk As Boolean
        Dim msiPersistentACLS As Boolean                ' access control lists
        Dim msiSupportsCompression As Boolean           ' NTFS only
        Dim msiVolumeCompressed As Boolean              ' NTFS only
        Dim msiFileSystemNameBuffer As String           ' e.g. "NTFS" or "FAT"
    End Structure

    Public Const FILE_CASE_SENSITIVE_SEARCH As Short = &H1S
    Public Const FILE_CASE_PRESERVED_NAMES As Short = &H2S
    Public Const FILE_UNICODE_ON_DISK As Short = &H4S
    Public Const FILE_PERSISTENT_ACLS As Short = &H8S
    Public Const FILE_FILE_COMPRESSION As Short = &H10S
    Public Const FILE_VOLUME_IS_COMPRESSED As Integer = &H80000
    Public Const FS_CASE_IS_PRESERVED As Short = &H2S
    Public Const FS_CASE_SENSITIVE As Short = &H1S
    Public Const FS_PERSISTENT_ACLS As Short = &H8S
    Public Const FS_UNICODE_STORED_ON_DISK As Short = &H4S
    Public Const FS_FILE_COMPRESSION As Short = &H10S
    Public Const FS_VOL_IS_COMPRESSED As Integer = &H80000
    ' The Win32 API version of the function, which we won't call directly so
    ' we can declare As String instead of As Any
    Public Declare Function msiGetVolumeInformationAPI Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    ''' <summary>
    ''' RootPath is passed to GetVolumeInformationA as given. A drive root carries its trailing
    ''' backslash, as in "C:\", which MACRO_FIXPATH can add.
    ''' </summary>
    Public Function msiGetVolumeInformation(ByVal RootPath As String) As msiVolumeInformation

        Dim rtn As msiVolumeInformation
        Dim nVolumeSerialNumber As Integer
        Dim nMaximumComponentLength As Integer
        Dim nFileSystemFlags As Integer
        Dim sVolumeNameBuffer As String
        Dim nVolumeNameSize As Integer
        Dim sFileSystemNameBuffer As String
        Dim nFileSystemNameSize As Integer
        Dim nRet As Integer

        ' Preset our properties to default values:
        rtn.msiRootPathName = RootPath

        rtn.msiFileNameCaseIsPreserved = False
        rtn.msiFileNamesCaseSensitive = False
        rtn.msiUnicodeStoredOnDisk = False
        rtn.msiPersistentACLS = False
        rtn.msiSupportsCompression = False
        rtn.msiVolumeCompressed = False

        ' Allocate some string buffers to hold string results from the api call:
        sVolumeNameBuffer = Space(256)
        ' Each size passed must match the length of its Space buffer, 256 here.
        nVolumeNameSize = 256
        sFileSystemNameBuffer = Space(256)
        nFileSystemNameSize = 256

        ' call the api:
        nRet = msiGetVolumeInformationAPI(RootPath, sVolumeNameBuffer, nVolumeNameSize, nVolumeSerialNumber, nMaximumComponentLength, nFileSystemFlags, sFileSystemNameBuffer, nFileSystemNameSize)

        ' A return of zero means the call failed, for example for an empty drive or a bad root
        ' path.
        If nRet = 0 Then
            ' treat error:
            rtn.msiVolumeNameBuffer = "ERROR"
            rtn.msiVolumeSerialNumber = -1
            rtn.msiMaximumComponentLength = -1
            rtn.msiFileSystemNameBuffer = "ERROR"

        Else

            ' Return the strings, trimming off the null char at the end
            rtn.msiVolumeNameBuffer = Left$(sVolumeNameBuffer, Len(sVolumeNameBuffer) - 1)
            rtn.msiVolumeSerialNumber = nVolumeSerialNumber
            rtn.msiMaximumComponentLength = nMaximumComponentLength
            rtn.msiFileSystemNameBuffer = Left$(sFileSystemNameBuffer, Len(sFileSystemNameBuffer) - 1)

            ' Decode and evaluate the various file system flag returns from the api
            ' call result.
            If (nFileSystemFlags And FILE_CASE_PRESERVED_NAMES) Then rtn.msiFileNameCaseIsPreserved = True
            If (nFileSystemFlags And FILE_CASE_SENSITIVE_SEARCH) Then rtn.msiFileNamesCaseSensitive = True
            If (nFileSystemFlags And FILE_UNICODE_ON_DISK) Then rtn.msiUnicodeStoredOnDisk = True
            If (nFileSystemFlags And FILE_PERSISTENT_ACLS) Then rtn.msiPersistentACLS = True
            If (nFileSystemFlags And FILE_FILE_COMPRESSION) Then rtn.msiSupportsCompression = True
            If (nFileSystemFlags And FILE_VOLUME_IS_COMPRESSED) Then rtn.msiVolumeCompressed = True
        End If

        ' Return the resulting UDT.
        msiGetVolumeInformation = rtn

    End Function

    ''' <summary>
    ''' Returns "ERROR" when the volume cannot be read.
    ''' </summary>
    Public Function GetVolumeName(ByVal RootPath As String) As String

        ' Simply returns the volume label for the passed drive:
        ' Note - a drive containing a network share will normally have a volume label
        ' of the share name - so in this case this function can be used to find out
        ' what share is on a drive.

        GetVolumeName = msiGetVolumeInformation(RootPath).msiVolumeNameBuffer
    End Function

    Public Function GetVolumeSerialNumber(ByVal RootPath As String) As String

        ' Gives the serial as signed decimal text, so serials with the top bit set come out
        ' negative and a failure gives "-1".
        GetVolumeSerialNumber = CStr(msiGetVolumeInformation(RootPath).msiVolumeSerialNumber)

    End Function

    Public Function GetVolumeSerialNumber12Char(ByVal RootPath As String) As String
        Dim I As Integer
        ' Negative serials are made positive. -2147483648 has no positive Integer, so the
        ' multiplication throws OverflowException.
        I = CInt(GetVolumeSerialNumber(RootPath))
        If I < 0 Then I *= -1
        ' Pads with a fixed run of digits and keeps the first 12 characters. For example, serial
        ' 1234 gives "123412345678", and a failed read (-1) gives "112345678901".
        GetVolumeSerialNumber12Char = Left$(CStr(I) + "123456789012", 12)
    End Function
End Module
