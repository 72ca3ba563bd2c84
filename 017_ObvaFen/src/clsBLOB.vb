Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Converts pictures to and from byte arrays by going through a temporary file in the application
''' directory.
''' </summary>
Friend Class clsBLOB

    Dim strSQL As String
    Dim LenData As Integer
    Dim Numblocks As Short
    Dim LeftOver As Integer

    Dim i As Short
    Const BLOCKSIZE As Integer = 100000

    ''' <summary>
    ''' Writes the bytes to a temporary file, loads the image from it, then deletes the file. On any
    ''' error it closes and deletes the file and returns Nothing.
    ''' </summary>
    Public Function BinToPic(ByRef picData() As Byte) As Image

        On Error GoTo L0

        Dim IntFile As Short
        Dim StrTempPath As String

        'Get the next free file handle.
        IntFile = CShort(FreeFile())
        '+++ VB6TONET: The 'App.Path' must be checked. If you encounter problems,
        '+++ replace this 'App.Path' expression with your own directory path.
        StrTempPath = My.Application.Info.DirectoryPath & "\tmp" & CStr(IntFile) & ".img"

        ' The temporary file is named after the free handle number, so handle 1 gives "tmp1.img".
        FileOpen(IntFile, StrTempPath, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        'Put the data in.
        FilePut(IntFile, picData)

        'Close the file.
        FileClose(IntFile)
        'Read in the image.
        BinToPic = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(StrTempPath)))
        'Kill the temporary data.
        Kill(StrTempPath)
        Exit Function

L0:
        ' Resume Next lets the cleanup run even when the file was never opened or created.
        On Error Resume Next
        'Close the file.
        FileClose(IntFile)
        'Kill the temporary data.
        Kill(StrTempPath)
    End Function

    ''' <summary>
    ''' Saves the image to a temporary file and reads it back as bytes. The file is deleted
    ''' afterwards.
    ''' </summary>
    Public Function PicToBin(ByRef pic As Image) As Byte()

        On Error GoTo L0

        Dim intFile As Short
        Dim strTmpPath As String
        Dim tmpBin() As Byte
        Dim newBin() As Byte

        'Get the next free file handle.
        intFile = CShort(FreeFile())

        '+++ VB6TONET: The 'App.Path' must be checked. If you encounter problems,
        '+++ replace this 'App.Path' expression with your own directory path.
        strTmpPath = My.Application.Info.DirectoryPath & "\tmp" & CStr(intFile) & ".img"

        'Save the image to the file.
        pic.Save(strTmpPath)

        'Open that file.
        FileOpen(intFile, strTmpPath, OpenMode.Binary, OpenAccess.Read, OpenShare.LockRead)

        'Make the array big enough for the data.
        ReDim tmpBin(CInt(LOF(intFile)) - 1)

        'Read the data into the array.
        FileGet(intFile, tmpBin, 1)

        'Close the file.
        FileClose(intFile)

        'Kill the temp file.
        Kill(strTmpPath)

        'Copy the data into newbin().
        newBin = CType(VB6.CopyArray(tmpBin), Byte())

        'Return the bytes.
        PicToBin = newBin
        Exit Function

L0:
        ' Returns Nothing when the error happens before the copy into newBin.
        On Error Resume Next
        'Close the file.
        FileClose(intFile)

        'Kill the temp file.
        Kill(strTmpPath)

        'Return the bytes.
        PicToBin = newBin

    End Function

End Class
