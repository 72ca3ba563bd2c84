' Shows a preview of a picture or drawing file for a picture control and, when the user confirms,
' builds the image data that control stores. The parent control must be set through parent_Renamed
' before LoadFile runs. LoadFile picks the source type from the file extension, then either
' rasterises a drawing through the image generator or loads a bitmap directly, and displays the
' result. OK fits that image into the parent's original pixel size and encodes three PNG byte
' arrays from it. Cancel clears those arrays and sets the Cancel flag; the flag and the parent
' reference both live in the private structure m.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.IO
Imports System.Drawing.imaging
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmPreview
#Region "Public Properties"
	''' <summary>
	''' The parent picture control, whose file names, sizes and picture buffers this form reads and
	''' fills. LoadFile and the OK handler use it without checking, so it has to be assigned before
	''' either runs.
	''' </summary>
	Public Property parent_Renamed() As ctlPicture
		Get
			parent_Renamed = m.parent_Renamed
		End Get
		Set(ByVal value As ctlPicture)
            m.parent_Renamed = value
		End Set
	End Property
	''' <summary>
	''' Becomes True when the user cancels, so the caller can tell after the form closes. LoadFile,
	''' the form load handler and the OK handler all set it back to False.
	''' </summary>
	Public Property Cancel() As Boolean
		Get
			Cancel = m.Cancel
		End Get
		Set(ByVal value As Boolean)
            m.Cancel = value
        End Set

    End Property
#End Region

#Region "Enums"
    Const ImgSize As Short = 900
    ''' <summary>
    ''' Drawing rasteriser. LoadFile creates a new one on each call, and cancelling releases it.
    ''' </summary>
    Private objDWG As DRAWINGPROCESSORLib.ImageGenerator
	Private Const MAXSTRETCHBLTMODE As Short = 4
#End Region

#Region "APIs"
	Private Declare Function GetPixel Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer) As Integer
	Private Declare Function SetPixelV Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer) As Integer
	Private Declare Function GetTickCount Lib "kernel32" () As Integer
	Private Declare Function StretchBlt Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer
	Private Declare Function SetStretchBltMode Lib "gdi32" (ByVal hdc As Integer, ByVal nStretchMode As Integer) As Integer
#End Region

#Region "Methods"
	''' <summary>
	''' Sets the parent's source type, produces an Image for the file and shows it in Picture1.
	''' Enabling OK at the end means OK can only be pressed once a file has been loaded this way.
	''' </summary>
	Sub LoadFile()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		objDWG = New DRAWINGPROCESSORLib.ImageGenerator
		m.Cancel = False

		ProgressBar1.Value = 0


		' Comparison is case-insensitive. A jpg is filed under the PNG source type, and an
		' extension outside these four leaves PictureTypeSource at whatever value it already had.
		If LCase(m.parent_Renamed.FileExtension2) = "dwg" Then
			m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.DWGtype
		ElseIf LCase(m.parent_Renamed.FileExtension2) = "jpg" Then
			m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.PNGtype
		ElseIf LCase(m.parent_Renamed.FileExtension2) = "bmp" Then
			m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.BMPtype
		ElseIf LCase(m.parent_Renamed.FileExtension2) = "gif" Then
			m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.GIFtype
		End If
		' For drawings, tempImage is the picture the drawing was rasterised to.
		Dim tempImage As image
		' A drawing is rendered to a PNG at FilenamePNGlRes, and that PNG is then loaded as the
		' preview. The tooltip tells the user that double-clicking opens the drawing in the
		' external editor.
		If m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.DWGtype Then
			Me.ToolTip1.SetToolTip(Me.Picture1, "Dobbelklik billed for at åbne tegning i AutoCad")
			With objDWG
                    .setInitFile(My.Application.Info.DirectoryPath & "\adinit.dat")
                    .setAuthorization("I have read and agree to the Whip-n-Post-X license agreement")
                    .setGenModelSpace(1)
				.initEngine()
                    .setOptions(0, 2)
                    ' Output size is the original pixel size times SizeLres. For example, 800x600
                    ' with SizeLres 0.5 renders at 400x300.
                    .setRasterOptions(0, 0, 1, CInt(m.parent_Renamed.PictureWidthPixelsOrig * m.parent_Renamed.SizeLres), CInt(m.parent_Renamed.PictureHeightPixelsOrig * m.parent_Renamed.SizeLres))
                    .setSingleColor(1, RGB(0, 0, 0))
                    .setBkColor(RGB(255, 255, 255))
                    .setFontDir(My.Application.Info.DirectoryPath & "\Fonts")
                    .setGenFrozenLayers(0)
                    .setAdvancedOptions(1, 1, 1)
                    .generateDwf(m.parent_Renamed.FileName, m.parent_Renamed.FilenamePNGlRes)
                End With
                ' When the check is False, the last four characters of the path (normally ".png")
                ' are replaced with "-model.png". For example, "pic.png" becomes "pic-model.png",
                ' and both the preview and the OK handler then read that file.
                If Not m.parent_Renamed.CheckAcadR14 Then
                    m.parent_Renamed.FilenamePNGlRes = Microsoft.VisualBasic.Left(m.parent_Renamed.FilenamePNGlRes, Len(m.parent_Renamed.FilenamePNGlRes) - 4) & "-model.png"
                End If
                tempImage = System.Drawing.Image.FromFile(m.parent_Renamed.FilenamePNGlRes)
            ElseIf m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.PNGtype Or m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.BMPtype Or m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.GIFtype Then
            Me.ToolTip1.SetToolTip(Me.Picture1, "")
            tempImage = System.Drawing.Image.FromFile(m.parent_Renamed.FileName)
        End If

        ' For drawings, the raw bytes of the source file are also kept on the parent in
        ' PictureDWG.
        If LCase(m.parent_Renamed.FileExtension2) = "dwg" Then m.parent_Renamed.PictureDWG = FileToBin((m.parent_Renamed.FileName), False)

        Me.Picture1.Visible = True
        Me.Picture1.Image = tempImage
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        cmdOk.Enabled = True
    End Sub
#End Region
#Region "GUI Events and Procedures"

    ''' <summary>
    ''' Clears every picture buffer on the parent so that no partial result survives a cancelled
    ''' import, then closes.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        m.Cancel = True
        'reset Picture!!!
        m.parent_Renamed.PictureDWG = Nothing
        m.parent_Renamed.PicturePNGhRes = Nothing
        m.parent_Renamed.PicturePNGlRes = Nothing
        m.parent_Renamed.PicturePNGthumb = Nothing
        objDWG = Nothing
        Picture1.Image = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Me.Close()
    End Sub

    ''' <summary>
    ''' Letterboxes the loaded image into a canvas of the original pixel size, which gives the
    ''' high-resolution PNG. That canvas is then scaled by SizeLres and by SizeThumb to give the
    ''' other two PNGs. Finally FileName and Picture on the parent are updated.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim newPic As System.Drawing.Bitmap
        Dim graphic As System.Drawing.Graphics
        Dim graphic2 As System.Drawing.Graphics
        Dim graphic3 As System.Drawing.Graphics
        Dim myBitmap As System.Drawing.Bitmap
        Dim resizedBinPic As System.Drawing.Bitmap
        Dim resizedBinPic3 As System.Drawing.Bitmap
        Dim MemStream As System.IO.MemoryStream
        Dim MemStream2 As System.IO.MemoryStream
        Dim MemStream3 As System.IO.MemoryStream
        Dim newWidth As Integer
        Dim newHeight As Integer
        Dim offsetX As Integer
        Dim offsetY As Integer

        With m.parent_Renamed
            'hRes PNG
            ' Scale picture to original size, then save to new bitmap; a drawing is read from the
            ' picture LoadFile rasterised it to.
            myBitmap = System.Drawing.Bitmap.FromFile(IIf(.PictureTypeSource = ctlPicture.enmPicTypeSource.DWGtype, .FilenamePNGlRes, .FileName))
            offsetX = 0
            offsetY = 0
            ' Keeps the aspect ratio and centres the image on the free axis. Example: a 400x400
            ' source into 800x600 gives 1 > 0.75, so newHeight is 600, newWidth is 400*(600/400) =
            ' 600 and offsetX is (800-600)/2 = 100.
            If myBitmap.Height / myBitmap.Width > (.PictureHeightPixelsOrig / .PictureWidthPixelsOrig) Then
                newHeight = .PictureHeightPixelsOrig
                newWidth = myBitmap.Width * (.PictureHeightPixelsOrig / myBitmap.Height)
                offsetX = (.PictureWidthPixelsOrig - newWidth) / 2
            Else
                newWidth = .PictureWidthPixelsOrig
                newHeight = myBitmap.Height * (.PictureWidthPixelsOrig / myBitmap.Width)
                offsetY = (.PictureHeightPixelsOrig - newHeight) / 2
            End If
            ' Canvas pixels outside the drawn rectangle are left untouched on the new bitmap.
            newPic = New System.Drawing.Bitmap(.PictureWidthPixelsOrig, .PictureHeightPixelsOrig)
            graphic = Graphics.FromImage(newPic)
            graphic.InterpolationMode = InterpolationMode.HighQualityBicubic
            graphic.DrawImage(myBitmap, New Rectangle(offsetX, offsetY, newWidth, newHeight), New Rectangle(0, 0, myBitmap.Width, myBitmap.Height), GraphicsUnit.Pixel)
            graphic.Dispose()
            MemStream = New MemoryStream
            Try
                newPic.Save(MemStream, System.Drawing.Imaging.ImageFormat.Png)
                .PicturePNGhRes = MemStream.GetBuffer
            Finally
                If Not MemStream Is Nothing Then
                    MemStream.Dispose()
                End If
            End Try

            'lRes PNG
            resizedBinPic = New System.Drawing.Bitmap(CInt(.PictureWidthPixelsOrig * .SizeLres), CInt(.PictureHeightPixelsOrig * .SizeLres))
            graphic2 = Graphics.FromImage(resizedBinPic)
            graphic2.InterpolationMode = InterpolationMode.HighQualityBicubic
            graphic2.DrawImage(newPic, New Rectangle(0, 0, .PictureWidthPixelsOrig * .SizeLres, .PictureHeightPixelsOrig * .SizeLres), New Rectangle(0, 0, newPic.Width, newPic.Height), GraphicsUnit.Pixel)
            graphic2.Dispose()
            MemStream2 = New MemoryStream
            Try
                resizedBinPic.Save(MemStream2, System.Drawing.Imaging.ImageFormat.Png)
                .PicturePNGlRes = MemStream2.GetBuffer
            Finally
                If Not MemStream2 Is Nothing Then
                    MemStream2.Dispose()
                End If
            End Try

            'thumb PNG
            resizedBinPic3 = New System.Drawing.Bitmap(CInt(.PictureWidthPixelsOrig * .SizeThumb), CInt(.PictureHeightPixelsOrig * .SizeThumb))
            graphic3 = Graphics.FromImage(resizedBinPic3)
            graphic3.InterpolationMode = InterpolationMode.HighQualityBicubic
            graphic3.DrawImage(newPic, New Rectangle(0, 0, .PictureWidthPixelsOrig * .SizeThumb, .PictureHeightPixelsOrig * .SizeThumb), New Rectangle(0, 0, newPic.Width, newPic.Height), GraphicsUnit.Pixel)
            graphic3.Dispose()
            MemStream3 = New MemoryStream
            Try
                resizedBinPic3.Save(MemStream3, System.Drawing.Imaging.ImageFormat.Png)
                .PicturePNGthumb = MemStream3.GetBuffer
            Finally
                If Not MemStream3 Is Nothing Then
                    MemStream3.Dispose()
                End If
            End Try
            ' Points FileName at the PNG path matching the parent's chosen picture type. Any other
            ' type leaves FileName unchanged.
            If .PictureType = ctlPicture.enmPicType.PNGhRes Then
                .FileName = .FilenamePNGhRes
            ElseIf .PictureType = ctlPicture.enmPicType.PNGlRes Then
                .FileName = .FilenamePNGlRes
            ElseIf .PictureType = ctlPicture.enmPicType.PNGthumb Then
                .FileName = .FilenamePNGthumb
            End If
            .Picture = Me.Picture1.Image
        End With
        ' The form closes before the Cancel flag is reset, so the flag is False by the time the
        ' caller continues.
        Me.Close()
        m.Cancel = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub frmPreview_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier flags of KeyData down into the low bits.
        ' Only Escape is acted on, and it closes the form without touching the Cancel flag or the
        ' buffers.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub SetLanguage()
        ' Looks up string resources by keys made from "str" plus a number. The header text also
        ' becomes the window title.
        lblHeader.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 202))
        Me.Text = lblHeader.Text
        cmdOk.Text = My.Resources.RES_OK
        cmdCancel.Text = My.Resources.RES_CANCEL
        btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
    End Sub

    Private Sub frmPreview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        m.Cancel = False

    End Sub

    Private Sub frmPreview_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

    End Sub

    ''' <summary>
    ''' Sizes Picture1 to half the original picture height while keeping its aspect ratio. The
    ''' calculation converts to twips and back.
    ''' </summary>
    Private Sub Resize_Renamed()

        Dim lngNewHeight As Integer
        Dim lngNewWidth As Integer

        ' Example: a 600-pixel height at 15 twips per pixel gives 9000 twips, so 4500 after the
        ' *5/10. The width is then 4500/(600/800) = 6000 twips, which becomes a 400x300 pixel box.
        lngNewHeight = CInt(CInt(m.parent_Renamed.PictureHeightPixelsOrig * TwipsPerPixelY()) * 5 / 10)
        lngNewWidth = CInt(lngNewHeight / (m.parent_Renamed.PictureHeightPixelsOrig / m.parent_Renamed.PictureWidthPixelsOrig))

        With Me.Picture1
            .SizeMode = PictureBoxSizeMode.AutoSize
            SetStretchBltMode(.Handle.ToInt32, MAXSTRETCHBLTMODE)
            .SetBounds(.Left, .Top, CInt(TwipsToPixelsX(lngNewWidth)), CInt(TwipsToPixelsY(lngNewHeight)))
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Only drawings react. The user is told that an edited drawing must be saved and imported
    ''' again, and then the parent launches the external editor.
    ''' </summary>
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        If m.parent_Renamed.PictureTypeSource = ctlPicture.enmPicTypeSource.DWGtype Then
            Dim msg As String
            msg = "Efter endt editering af tegning i AutoCad, skal tegningen gemmes og importeres forfra." & vbCrLf & vbCrLf
            MsgBox(msg, MsgBoxStyle.Information, My.Application.Info.ProductName)
            m.parent_Renamed.RunAcad()
        End If
    End Sub

#End Region

#Region "Structures and private members"

	Private Structure Coord
		Dim X As Short
		Dim Y As Short
	End Structure
	Private LastPoint As Coord
	''' <summary>
	''' Holds the state behind the public properties: the parent reference and the Cancel flag.
	''' </summary>
	Private m As udtPicture
	Private Structure udtPicture
		Dim parent_Renamed As ctlPicture
		Dim Cancel As Boolean
	End Structure

    Dim nHeight As Object

#End Region
End Class
