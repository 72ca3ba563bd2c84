Option Strict Off
Option Explicit On
Module modPicOp

	' picture operation module

	Public Structure PICTDESC_BMP
		Dim Size As Integer
		Dim Type As Integer
		Dim hBmp As Integer
		Dim hPal As Integer
		Dim Reserved As Integer
	End Structure

	Public Structure GUID
		Dim Data1 As Integer
		Dim Data2 As Short
		Dim Data3 As Short
		<VBFixedArray(7)> Dim Data4() As Byte
        Sub Initialize()
            ReDim Data4(7)
        End Sub
	End Structure

	Public Structure BITMAP
		Dim bmType As Integer
		Dim bmWidth As Integer
		Dim bmHeight As Integer
		Dim bmWidthBytes As Integer
		Dim bmPlanes As Short
		Dim bmBitsPixel As Short
		Dim bmBits As Integer
	End Structure

	Public Structure PALETTEENTRY
		Dim peRed As Byte
		Dim peGreen As Byte
		Dim peBlue As Byte
		Dim peFlags As Byte
	End Structure

	Public Structure LOGPALETTE256
		Dim palVersion As Short
		Dim palNumEntries As Short
		<VBFixedArray(255)> Dim palPalEntry() As PALETTEENTRY
        Sub Initialize()
            ReDim palPalEntry(255)
        End Sub
	End Structure

	Public Structure POINTL
		Dim X As Integer
		Dim Y As Integer
	End Structure


	Public Structure RECT
		Dim Left_Renamed As Integer
		Dim Top As Integer
		Dim Right_Renamed As Integer
		Dim Bottom As Integer
	End Structure


	' constants
	Public Const API_FALSE As Integer = 0
	Public Const API_TRUE As Integer = 1
	Public Const GW_HWNDNEXT As Integer = 2
	Public Const GW_CHILD As Integer = 5
	Public Const GWL_STYLE As Integer = -16

	' device capabilities constants
	Public Const RASTERCAPS As Integer = 38
	Public Const SIZEPALETTE As Integer = 104
	Public Const RC_PALETTE As Integer = &H100

	' window style constants
	Public Const WS_VSCROLL As Integer = &H200000
	Public Const WS_HSCROLL As Integer = &H100000

	' scrollbar width constants
	Public Const SM_CXVSCROLL As Integer = 2
	Public Const SM_CYHSCROLL As Integer = 3

	' Image constants
	Public Const SRCCOPY As Integer = &HCC0020
	Public Const SRCPAINT As Integer = &HEE0086
	Public Const SRCAND As Integer = &H8800C6
	Public Const NOTSRCCOPY As Integer = &H330008

	Private Const MAXSTRETCHBLTMODE As Short = 4

	Private Const WM_SYSCOMMAND As Short = &H112s
	Private Const SC_RESTORE As Integer = 61728

	' api declaration
	Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    <Runtime.InteropServices.DllImport("gdi32.dll")> Private Function CreateBitmap(ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal cPlanes As UInteger, ByVal cBitsPerPel As UInteger, ByVal lpvBits As IntPtr) As IntPtr
    End Function
    Declare Function CreateCompatibleBitmap Lib "gdi32" (ByVal hdc As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
    Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As Integer) As Integer
    Declare Function CreatePalette Lib "gdi32" (ByRef lpLogPalette As LOGPALETTE256) As Integer
    Declare Function SelectObject Lib "gdi32" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer
    Declare Function DeleteDC Lib "gdi32" (ByVal hdc As Integer) As Integer
    Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal iCapabilitiy As Integer) As Integer
    Declare Function GetSystemPaletteEntries Lib "gdi32" (ByVal hdc As Integer, ByVal wStartIndex As Integer, ByVal wNumEntries As Integer, ByRef lpPaletteEntries As PALETTEENTRY) As Integer
    Declare Function OleCreatePictureIndirect Lib "olepro32.dll" (ByRef PicDesc As PICTDESC_BMP, ByRef RefIID As GUID, ByVal fPictureOwnsHandle As Integer, ByRef IPic As Image) As Integer
    Declare Function RealizePalette Lib "gdi32" (ByVal hdc As Integer) As Integer
    Declare Function SelectPalette Lib "gdi32" (ByVal hdc As Integer, ByVal hPalette As Integer, ByVal bForceBackground As Integer) As Integer
    Private Declare Function SetStretchBltMode Lib "gdi32" (ByVal hdc As Integer, ByVal nStretchMode As Integer) As Integer
    Private Declare Function StretchBlt Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer
    Private Declare Function IsWindowVisible Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function GetParent Lib "user32" (ByVal hwnd As Integer) As Integer
    Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Private Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    Private Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hwnd As Integer, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer


	' functions

Public Function FileToBin(ByRef sFilename As String, Optional ByRef bKillFile As Boolean = False) As Byte()
 
	' Simple function to read a file into memory as a byte() field

	Dim e As Short
	Dim b() As Byte
 
	On Error GoTo ErrHand
 
	' Returns Nothing when no file matches, and also after any error, once the handle is closed.
	If Dir(sFilename, FileAttribute.Normal) = "" Then Exit Function
 
	e = FreeFile
 
	' The file is opened with a read lock, so other processes cannot read it while it is being
	' loaded here.
	FileOpen(e, sFilename, OpenMode.Binary, OpenAccess.Read, OpenShare.LockRead)
 
	' ReDim takes an upper bound, so the array holds exactly LOF bytes.
	ReDim b(LOF(e) - 1)
	FileGet(e, b)
	FileClose(e)
 
	FileToBin = CType(b.Clone, Byte())
 
	If bKillFile Then
		' Deletion comes only after FileClose, because the file cannot be deleted while it is
		' still open here.
		Kill(sFilename)
	End If
 
Exit Function
ErrHand:
	FileClose(e)
 
End Function

Public Function BinToFile(ByRef b() As Byte, ByRef sFilename As String) As Boolean
 
	'Save a byte array back to file

	Dim e As Short

	On Error GoTo ERR_
	e = FreeFile

	' Binary mode keeps the bytes of an existing file past the new end, so an older file is removed first.
	If Dir(sFilename, FileAttribute.Normal) <> "" Then Kill(sFilename)
	FileOpen(e, sFilename, OpenMode.Binary)

	FilePut(e, b)

	FileClose(e)
	BinToFile = True
	Exit Function
	ERR_:
	BinToFile = False
	FileClose(e)

End Function

Public Function StrippedFileName(ByRef s As String) As String

	'=== remove the extension from the filename ===
	Dim i As Short

	' The Short index limits input to 32767 characters; longer strings overflow.
	For i = Len(s) To 1 Step -1
		If Mid(s, i, 1) = "." Then
			' Cuts at the last dot: "report.v2.doc" gives "report.v2"; with no dot the string is
			' returned unchanged.
			StrippedFileName = Left(s, i - 1)
			Exit Function
		End If
	Next 
	StrippedFileName = s
End Function

Public Function FileExtension(ByRef s As String) As String

	'=== get the extension of the filename ===
	Dim i As Short

	For i = Len(s) To 1 Step -1
		If Mid(s, i, 1) = "." Then
			' "report.v2.doc" gives "doc"; a trailing dot gives an empty string, and with no dot
			' the result is Nothing.
			FileExtension = Right(s, Len(s) - i)
			Exit Function
		End If
	Next 
End Function

Public Function FileForename(ByRef s As String) As String

	'=== remove the extension from the filename ===
	Dim i As Short

	' The extension is removed before the path, so a dot in a folder name is only seen when the
	' file name itself has none.
	For i = Len(s) To 1 Step -1
		If Mid(s, i, 1) = "." Then
			' s is ByRef, so the caller's variable is also changed; "C:\docs\plan.dwg" ends as
			' "plan" in both.
			s = Left(s, i - 1)
			Exit For
		End If
	Next 

	'=== remove the path from the filename in s ===
	For i = Len(s) To 1 Step -1
		If Mid(s, i, 1) = "\" Then
			s = Right(s, Len(s) - i)
			Exit For
		End If
	Next 
	FileForename = s
End Function

	Private Function PictureFromBitmap(ByVal hBmp As Integer, ByVal hPal As Integer) As Image
		'******************************************************************
        ' Function:  PictureFromBitmap()
		'
		' Input   :  hBmp    - The bitmap handle
		'            hPal    - The palette handle ( not necessary )
		'
		' Output  :  Function returns the wanted PictureBox.Picture
		'
		' Comments:  To use this function create a picture box with
		'            property AutoRedraw = True, use this function and
		'            pass the returned Picture to your PictureBox.
		'            PictureBox.Picture = PictureFromBitmap( .., .. )
		'
		' Date    :  11-29-1998
		'******************************************************************

		Dim Pic As GUID '' IPicture GUID
		Dim PicDesc As PICTDESC_BMP '' PICTDESC_BMP Struct
		Dim tmpPic As Image '' New Picture object
		Dim e As Integer

		' IPicture const: {7BF80980-BF32-101A-8BBB-00AA00300CAB}
		''
		Pic.Initialize()
		Pic.Data1 = &H7BF80980
		Pic.Data2 = &HBF32S
		Pic.Data3 = &H101AS
		Pic.Data4(0) = &H8BS
		Pic.Data4(1) = &HBBS
		Pic.Data4(2) = 0
		Pic.Data4(3) = CByte(&HAA)
		Pic.Data4(4) = CByte(&H0)
		Pic.Data4(5) = CByte(&H30)
		Pic.Data4(6) = CByte(&HC)
		Pic.Data4(7) = CByte(&HAB)

		' Prepare PicDesc structure
		'
		PicDesc.Size = Len(PicDesc)
		PicDesc.Type = 1 '' PICTYPE_BITMAP
		PicDesc.hBmp = hBmp
		PicDesc.hPal = hPal

        ' Passing 1 for fPictureOwnsHandle hands the bitmap and palette handles to the picture, so
        ' the caller must not delete them afterwards.
        e = OleCreatePictureIndirect(PicDesc, Pic, 1, tmpPic)
		' This call will initialize an object with the IPicture Interface
		' Return the new Picture object
		''
		PictureFromBitmap = tmpPic

End Function

	Public Function PictureFromDC(ByVal hDCSrc As Integer, ByVal nLeft As Integer, ByVal nTop As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Image
		''******************************************************************
        ' Function:  PictureFromDC()
		'
		' Input   :  hDCSrc  - The source DC
		'            nLeft   - Left corner of rectangle to copy to pic
		'            nTop    - Top corner of rectangle to copy to pic
		'            nWidth  - Width of the wanted Picture
		'            nHeight - Height of the wanted Picture
		'
		' Output  :  Function returns the wanted PictureBox.Picture
		'
		' Comments:  To use this function create a picturebox with
		'            property AutoRedraw = True, use this function and
		'            pass the returned Picture to your PictureBox.
		'
		'            PictureBox.Picture = PicFromClip( .., .., .., .., ..)
		'
		' Date    :  11-29-1998
		'******************************************************************
		'
		Dim hDCMemory As Integer
		Dim hBmp As Integer
		Dim hBmpPrev As Integer
		Dim r As Integer
		Dim hPal As Integer
		Dim hPalPrev As Integer
		Dim RasterCapsScrn As Integer
		Dim HasPaletteScrn As Integer
		Dim PaletteSizeScrn As Integer
		Dim LogPal As LOGPALETTE256

		''
		''    ** Create a memory device compatible with the above DC variable
		hDCMemory = CreateCompatibleDC(hDCSrc)
		''
		''    ** Create a compatible bitmap
		hBmp = CreateCompatibleBitmap(hDCSrc, nWidth, nHeight)
		''
		''    ** Select the bitmaps into the compatible DC
		hBmpPrev = SelectObject(hDCMemory, hBmp)
		''
		''    ** Test for Palette
		''
		''    ** Get the number of palette entries
		PaletteSizeScrn = GetDeviceCaps(hDCSrc, SIZEPALETTE)
		''
		''    ** Get the raster capabilities of the screen
		''
		''    ** This determines whether the screen has a palette
		RasterCapsScrn = GetDeviceCaps(hDCSrc, RASTERCAPS)
		''
		''    ** If the screen has a palette make a copy
		HasPaletteScrn = RasterCapsScrn And RC_PALETTE
		''
		If HasPaletteScrn And PaletteSizeScrn = 256 Then
			LogPal.palVersion = &H300s
			LogPal.palNumEntries = 256
			Call GetSystemPaletteEntries(hDCSrc, 0, 256, LogPal.palPalEntry(0))
			' ** Create the palette
			hPal = CreatePalette(LogPal)
			' ** Select the new palette into the memory DC
			hPalPrev = SelectPalette(hDCMemory, hPal, 0)
			' ** Realize the palette in the memory DC
			r = RealizePalette(hDCMemory)
		End If
		''    ** Copy the source rectangle into the memory DC
		r = BitBlt(hDCMemory, 0, 0, nWidth, nHeight, hDCSrc, nLeft, nTop, SRCCOPY)

        ''
        ''    ** For Win9X re-select the bitmap out of the device context
        ''    ** before retreiving the bitmap handle
        hBmp = SelectObject(hDCMemory, hBmpPrev)
        ' Undoes the palette selection only when one was made above; otherwise hPal stays 0 and
        ' the picture gets no palette.
        If HasPaletteScrn And PaletteSizeScrn = 256 Then
            hPal = SelectPalette(hDCMemory, hPalPrev, 0)
        End If
        ''
        ''    ** Delete the device context
        Call DeleteDC(hDCMemory)
        ''
        '' ** Call the PictureFromBitmap function and
        Return PictureFromBitmap(hBmp, hPal)
    End Function

	Public Function EnumWindowProc(ByVal hwnd As Integer, ByVal lParam As Integer) As String

		Dim sDescription As String
		Dim sClass As String
		'' only intrested in the "main" windows
		If GetParent(hwnd) = 0 And IsWindowVisible(hwnd) Then
			Dim sID As String = GetWindowIdentification(hwnd, sDescription, sClass)
			' Case-insensitive substring test against the window title, or the class name when the
			' title is empty.
			If InStr(LCase(sID), "autocad 200") > 0 Then
                ' SC_RESTORE in WM_SYSCOMMAND asks the window to come back from minimized or
                ' maximized state.
                SendMessage(CType(hwnd, IntPtr), WM_SYSCOMMAND, CType(SC_RESTORE, IntPtr), CType(0, IntPtr))
				' Returning 0 stops after the first match; 1 keeps the search going.
				EnumWindowProc = 0
				Exit Function
			End If
		End If
		EnumWindowProc = 1

	End Function


    Private Function GetWindowIdentification(ByVal hwnd As Integer, ByRef sIDtype As String, ByRef sClass As String) As String
        Dim bs As String
        Dim sl As Integer
        Dim s As String

        sl = GetWindowTextLength(hwnd)
        'some windows doesn't have any text. Eg. ThunderTextBox
        'to identify it we use the class name instead
        If sl > 0 Then
            'the window has text. Use it as identifier
            s = Space(sl + 1)
            Dim sll As Integer = GetWindowText(hwnd, s, sl + 1)
            sIDtype = "title"
            ' sClass keeps its 64-character buffer with the null and trailing spaces; only the
            ' returned identifier passes through TrimNull.
            sClass = Space(64)
            sl = GetClassName(hwnd, sClass, 64)
        Else
            'does not have text. Use class instead
            bs = Space(64)
            sl = GetClassName(hwnd, bs, 64)
            sClass = bs
            sIDtype = "class"
            s = bs
        End If
        GetWindowIdentification = TrimNull(s)

    End Function

	Private Function TrimNull(ByRef startstr As String) As String

		Dim sPosN As Short
		sPosN = InStr(startstr, Chr(0))

		' Cuts at the first null; a string without one is returned unchanged.
		If sPosN Then
			TrimNull = Left(startstr, sPosN - 1)
		Else
			TrimNull = startstr
		End If


	End Function
Private Function GetFiletype(ByRef sFilename As String) As System.Drawing.Imaging.ImageFormat
        ' Only the last three characters are compared, so ".jpeg" matches nothing and the result
        ' is Nothing for any unlisted ending.
        Dim sExt As String = LCase(Right(sFilename, 3))
        If sExt = "jpg" Then
            GetFiletype = Imaging.ImageFormat.Jpeg
        ElseIf sExt = "png" Then
            GetFiletype = Imaging.ImageFormat.Png
        ElseIf sExt = "bmp" Then
            GetFiletype = Imaging.ImageFormat.Bmp
        ElseIf sExt = "wmf" Then
            GetFiletype = Imaging.ImageFormat.Wmf
        End If
End Function

Private Function GetNewFilname(ByRef sFilename As String) As String
        Dim iPos As Short
        For iPos = Len(sFilename) To 1 Step -1
            If Mid(sFilename, iPos, 1) = "." Then
                ' Inserts "_lc" before the last dot: "plan.png" becomes "plan_lc.png"; a name
                ' without a dot gives Nothing.
                GetNewFilname = Left(sFilename, iPos - 1) + "_lc" + Right(sFilename, Len(sFilename) - iPos + 1)
                Exit For
            End If
        Next
    End Function


	Public PIC_FILE_FORMATS As String
End Module
