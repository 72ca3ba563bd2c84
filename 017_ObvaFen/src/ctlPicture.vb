' Holds a drawing's picture in four byte forms (DWG plus three PNG resolutions), shows the one
' chosen by PictureType in PictureBox1, and sizes itself to match that choice. All state lives in
' the structure m. Property setters store copies of incoming arrays, and getters hand out copies.
' Browse snapshots m into mOld, gives control to frmPreview with this control as its parent, and
' puts the snapshot back if the preview ends cancelled. The constructor runs
' UserControl_Initialize before UserControl_ReadProperties, so saved settings override the
' built-in defaults.
Imports System.text
Imports System.IO
Partial  Friend Class ctlPicture
    Inherits System.Windows.Forms.UserControl
    Const MAXSTRETCHBLTMODE As Short = 4
    Private Declare Function StretchBlt Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer
    Private Declare Function SetStretchBltMode Lib "gdi32" (ByVal hdc As Integer, ByVal nStretchMode As Integer) As Integer
    ''' <summary>
    ''' RunAcad treats a ShellExecute return below 32 as failure, which matches the Win32 convention
    ''' for this call.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Private Declare Function EnumChildWindows Lib "user32" (ByVal hWndParent As Integer, ByVal lpEnumFunc As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As Integer, ByVal lParam As Integer) As Integer


    Event PictureTypeChange()

    ''' <summary>
    ''' Selects which stored array Show displays and which scale Resize applies. DWG and Userdefined
    ''' have no byte array in Show and no size rule in Resize.
    ''' </summary>
    Enum enmPicType
        DWG = 0
        PNGhRes = 1
        PNGlRes = 2
        PNGthumb = 3
        Userdefined = 4
    End Enum
    ''' <summary>
    ''' Browse sets only DWGtype, PNGtype (for a .jpg extension) and BMPtype. Any other extension
    ''' leaves the previous value in place.
    ''' </summary>
    Enum enmPicTypeSource
        Unknown = 0
        DWGtype = 1
        PNGtype = 2
        BMPtype = 3
        GIFtype = 4
    End Enum
    ''' <summary>
    ''' Assigning one copy of this structure to another copies the array references, not their
    ''' contents. Restoring mOld still works because the setters replace arrays instead of writing
    ''' into them.
    ''' </summary>
    Private Structure udtPicture
    Dim PictureDWG() As Byte
        Dim PicturePNGhRes() As Byte
        Dim PicturePNGlRes() As Byte
        Dim PicturePNGthumb() As Byte

        Dim FileName As String
        Dim FilenamePNGhRes As String
        Dim FilenamePNGlRes As String
        Dim FilenamePNGthumb As String
        Dim FileExtension As String
        Dim StrippedFileName As String

        Dim PictureType As enmPicType
        Dim PictureTypeSource As enmPicTypeSource
        ''' <summary>
        ''' Full-resolution size in pixels. Resize multiplies it by 1, SizeLres or SizeThumb
        ''' depending on the picture type.
        ''' </summary>
        Dim WidthPicturePixelsOrig As Short
        Dim HeightPicturePixelsOrig As Short
        Dim SizeLres As Single
        Dim SizeThumb As Single

        Dim TempDir As String
        Dim hdc As Integer

    End Structure
    Dim m As udtPicture
    ''' <summary>
    ''' Snapshot taken by Browse so a cancelled preview can be undone.
    ''' </summary>
    Dim mOld As udtPicture

    Dim vData As Object
    Public Event DblClick(ByVal Sender As System.Object, ByVal e As System.EventArgs)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Initialize sets the defaults and TempDir. ReadProperties then replaces the picture type
        ' and original size with the saved settings.
        UserControl_Initialize()
        UserControl_ReadProperties()
    End Sub

    ''' <summary>
    ''' Returns 1, SizeLres or SizeThumb for the three PNG types; with the defaults a thumbnail
    ''' gives 1/3. For DWG or Userdefined no branch runs, so the Single default of 0 comes back.
    ''' </summary>
    Public ReadOnly Property ScaleSize() As Single
        Get
            If m.PictureType = enmPicType.PNGhRes Then
                ScaleSize = 1
            ElseIf m.PictureType = enmPicType.PNGlRes Then
                ScaleSize = m.SizeLres
            ElseIf m.PictureType = enmPicType.PNGthumb Then
                ScaleSize = m.SizeThumb
            End If
        End Get
    End Property

    Public Property PictureType() As enmPicType
        Get
            PictureType = m.PictureType
        End Get
        Set(ByVal Value As enmPicType)
            m.PictureType = Value
            ' The setter raises the event and resizes the control to the new type, but it does not
            ' call Show, so the displayed image stays as it is until Show runs.
            RaiseEvent PictureTypeChange()
            ctlPicture_Resize(Me, New System.EventArgs())
        End Set
    End Property

    Public Property PictureTypeSource() As enmPicTypeSource
        Get
            PictureTypeSource = m.PictureTypeSource
        End Get
        Set(ByVal Value As enmPicTypeSource)
            m.PictureTypeSource = Value
        End Set
    End Property

    Friend ReadOnly Property PictureHeightPixelsOrig() As Short
        Get
            PictureHeightPixelsOrig = m.HeightPicturePixelsOrig
        End Get
    End Property

    Friend Property PictureWidthPixelsOrig() As Short
        Get
            PictureWidthPixelsOrig = m.WidthPicturePixelsOrig
        End Get
        Set(ByVal Value As Short)
            m.WidthPicturePixelsOrig = Value
        End Set
    End Property

    ''' <summary>
    ''' A copy of a picture's bytes to store, so later changes to the caller's array do not reach
    ''' the control; Nothing for none.
    ''' </summary>
    Private Shared Function p_StoredBytes(ByVal Value As Object) As Byte()
        ' Nothing and DBNull (as read from a database field) both store Nothing. A value that is
        ' not a Byte array makes CType throw InvalidCastException.
        If Value Is Nothing Or IsDBNull(Value) Then Return Nothing
        Return CType(Value, Byte()).Clone
    End Function

    Public Property PictureDWG() As Object
        Get
            ' Returns a copy, so callers cannot change the stored bytes through the result.
            PictureDWG = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PictureDWG)
        End Get
        Set(ByVal Value As Object)
            m.PictureDWG = p_StoredBytes(Value)
        End Set
    End Property

    Public Property PicturePNGhRes() As Object
        Get
            PicturePNGhRes = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PicturePNGhRes)
        End Get
        Set(ByVal Value As Object)
            m.PicturePNGhRes = p_StoredBytes(Value)
        End Set
    End Property

    Public Property PicturePNGlRes() As Object
        Get
            PicturePNGlRes = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PicturePNGlRes)
        End Get
        Set(ByVal Value As Object)
            m.PicturePNGlRes = p_StoredBytes(Value)
        End Set
    End Property

    Public Property PicturePNGthumb() As Object
        Get
            PicturePNGthumb = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PicturePNGthumb)
        End Get
        Set(ByVal Value As Object)
            m.PicturePNGthumb = p_StoredBytes(Value)
            ' Only the thumbnail setter redisplays the picture; after the other setters the caller
            ' must call Show.
            Show()
        End Set
    End Property

    Public ReadOnly Property StrippedFileName() As String
        Get
            StrippedFileName = m.StrippedFileName
        End Get
    End Property

    Public Property FileName() As String
        Get
            FileName = m.FileName
        End Get
        Set(ByVal Value As String)
            m.FileName = Value
        End Set
    End Property

    Public Property FilenamePNGhRes() As String
        Get
            FilenamePNGhRes = m.FilenamePNGhRes
        End Get
        Set(ByVal Value As String)
            m.FilenamePNGhRes = Value
        End Set
    End Property

    Public Property FilenamePNGlRes() As String
        Get
            FilenamePNGlRes = m.FilenamePNGlRes
        End Get
        Set(ByVal Value As String)
            m.FilenamePNGlRes = Value
        End Set
    End Property

    Public Property FilenamePNGthumb() As String
        Get
            FilenamePNGthumb = m.FilenamePNGthumb
        End Get
        Set(ByVal Value As String)
            m.FilenamePNGthumb = Value
        End Set
    End Property

    Public ReadOnly Property FileExtension2() As String
        Get
            FileExtension2 = m.FileExtension
        End Get
    End Property

    Public ReadOnly Property SizeThumb() As String
        Get
            ' The Single is converted to text using the current culture, so 1/3 may come back with
            ' a comma as its decimal separator.
            SizeThumb = m.SizeThumb
        End Get
    End Property

    Public ReadOnly Property SizeLres() As String
        Get
            SizeLres = CStr(m.SizeLres)
        End Get
    End Property


    Public ReadOnly Property TempDir() As String
        Get
            TempDir = m.TempDir
        End Get
    End Property

    Public Shadows Property Picture() As Image
        Get
            Picture = MyBase.BackgroundImage
        End Get
        Set(ByVal Value As Image)
            ' With layout None the background image is drawn at its own size from the top-left
            ' corner, not stretched.
            MyBase.BackgroundImageLayout = ImageLayout.None
            MyBase.BackgroundImage = Value
        End Set
    End Property

    Public Property hdc() As Integer
        Get
            hdc = m.hdc
        End Get
        Set(ByVal Value As Integer)
            m.hdc = Value
        End Set
    End Property


    ''' <summary>
    ''' An empty name returns at once and leaves everything unchanged. Otherwise the caller's
    ''' variable is overwritten with FileForename's result, because the parameter is ByRef.
    ''' </summary>
    Public Sub Browse(ByRef sFilename As String)
        Dim i As Short


        If sFilename = "" Then
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        m.FileName = sFilename
        m.StrippedFileName = modPicOp.StrippedFileName(m.FileName)
        m.FileExtension = FileExtension(m.FileName)


        If LCase(m.FileExtension) = "dwg" Then
            m.PictureTypeSource = enmPicTypeSource.DWGtype
        ElseIf LCase(m.FileExtension) = "jpg" Then
            m.PictureTypeSource = enmPicTypeSource.PNGtype
        ElseIf LCase(m.FileExtension) = "bmp" Then
            m.PictureTypeSource = enmPicTypeSource.BMPtype
        End If


        sFilename = FileForename(sFilename)
        ' The three PNG paths are fixed names under TempDir, so every Browse points at the same
        ' files.
        m.FilenamePNGhRes = m.TempDir & IO.Path.DirectorySeparatorChar & "lConstr100.PNG"
        m.FilenamePNGlRes = m.TempDir & IO.Path.DirectorySeparatorChar & "lConstr50.PNG"
        m.FilenamePNGthumb = m.TempDir & IO.Path.DirectorySeparatorChar & "lConstr30.PNG"

        'Save old situation for backup if cancel


        mOld = m


        ' LoadFile may set Cancel itself, in which case the dialog is never shown and the snapshot
        ' is restored below.
        frmPreview.Cancel = False
        frmPreview.parent_Renamed = Me

        frmPreview.LoadFile()


        If frmPreview.Cancel = False Then frmPreview.ShowDialog()


        If frmPreview.Cancel = True Then
            ' Puts back every field, including the file names and source type that Browse has just
            ' changed.
            m = mOld
        End If
        ' Drops the snapshot's references to the picture bytes, so the snapshot holds no image
        ' data after the preview ends.
        mOld.PictureDWG = System.Text.Encoding.Unicode.GetBytes("")
        mOld.PicturePNGhRes = System.Text.Encoding.Unicode.GetBytes("")
        mOld.PicturePNGlRes = System.Text.Encoding.Unicode.GetBytes("")
        mOld.PicturePNGthumb = System.Text.Encoding.Unicode.GetBytes("")


        Me.Refresh()

        frmPreview.Close()
        ' Setting the default form instance to Nothing disposes it, so the next access to
        ' frmPreview creates a new form.
        frmPreview = Nothing
        Show()

    End Sub


    ''' <summary>
    ''' Writes the bytes to a temporary file named from the file number (FreeFile returning 1 gives
    ''' "tmp1.img"). It then reads the file back into a MemoryStream, so the file can be deleted
    ''' while the bitmap stays usable. On any error it returns Nothing and tries to remove the file.
    ''' </summary>
    Private Function BinToPic(ByRef picData() As Byte) As Image

        On Error GoTo ErrHandle

        Dim sFilename As String
        Dim hFilnr As Short

        hFilnr = FreeFile()
        sFilename = m.TempDir & "\tmp" & hFilnr & ".img"
        FileOpen(hFilnr, sFilename, OpenMode.Binary)
        FilePut(hFilnr, picData)
        FileClose(hFilnr)
        BinToPic = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(sFilename)))
        Kill(sFilename)
        Exit Function

ErrHandle:
        On Error Resume Next
        FileClose(hFilnr)
        Kill(sFilename)

    End Function

    ''' <summary>
    ''' Writes the bytes to the same kind of temporary file and deletes it again; the bytes go
    ''' nowhere else.
    ''' </summary>
    Private Sub BinToPic2(ByRef picData() As Byte)

        On Error GoTo ErrHandle

        Dim sFilename As String
        Dim hFilnr As Short

        hFilnr = FreeFile()
        sFilename = m.TempDir & "\tmp" & hFilnr & ".img"
        FileOpen(hFilnr, sFilename, OpenMode.Binary)
        FilePut(hFilnr, picData)
        FileClose(hFilnr)
        Kill(sFilename)
        Exit Sub

ErrHandle:
        On Error Resume Next
        FileClose(hFilnr)
        Kill(sFilename)

    End Sub

    ''' <summary>
    ''' Copies the array matching PictureType and decodes it as an image. DWG, Userdefined, Nothing
    ''' and zero-length arrays all leave pic empty, which clears both the background picture and
    ''' PictureBox1. Bytes that are not a valid image make Image.FromStream throw, and Show does not
    ''' catch that.
    ''' </summary>
    Public Sub Show()

        Dim pic() As Byte


        If m.PictureType = enmPicType.PNGhRes Then
            If Not IsDBNull(m.PicturePNGhRes) Then
                pic = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PicturePNGhRes)

            End If

        ElseIf m.PictureType = enmPicType.PNGlRes Then
            If Not IsDBNull(m.PicturePNGlRes) Then
                pic = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PicturePNGlRes)


            End If

        ElseIf m.PictureType = enmPicType.PNGthumb Then
            If Not IsDBNull(m.PicturePNGthumb) Then
                pic = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PicturePNGthumb)

            End If

        End If

        If pic Is Nothing OrElse pic.Length = 0 Then
            Picture = Nothing
            PictureBox1.Image = Nothing
        Else
            PictureBox1.Image = Image.FromStream(New System.IO.MemoryStream(pic))
        End If



    End Sub


    Private Sub trmResample_Timer()


    End Sub


    Private Sub ctlPicture_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        ' Raises DblClick with Nothing as its event arguments.
        RaiseEvent DblClick(Me, Nothing)

    End Sub

    Private Sub UserControl_Initialize()

        ' Defaults of 750 by 1050 pixels, half size for low resolution and a third for thumbnails.
        m.HeightPicturePixelsOrig = 1050
        m.WidthPicturePixelsOrig = 750
        m.SizeLres = 0.5
        m.SizeThumb = 1 / 3


        ' Stores the control's window handle, converted to Integer.
        m.hdc = CInt(Handle)

        Dim i As Short

        Dim s As String

        i = 1
        ' Environ returns an empty string past the last variable, which ends the loop. For
        ' "TEMP=D:\T", Len is 9, so Right takes the last 4 characters and gives "D:\T".
        Do
            s = Environ(i)
            If Microsoft.VisualBasic.Left(s, 5) = "TEMP=" Then
                s = Environ(i)
                Exit Do
            End If
            i = i + 1
        Loop While s <> ""
        m.TempDir = Microsoft.VisualBasic.Right(s, Len(s) - 5)

    End Sub

    ''' <summary>
    ''' Refresh repaints the label at once, so it becomes visible before long work on the UI thread
    ''' continues.
    ''' </summary>
    Public Sub Loading(ByVal NewVal As Boolean)
        lblLoading.Visible = NewVal
        lblLoading.Refresh()
    End Sub

    Private Sub UserControl_InitProperties()


        ' Resets to full resolution and notifies listeners; this does not resize the control.
        m.PictureType = enmPicType.PNGhRes
        RaiseEvent PictureTypeChange()


    End Sub

    Private Sub UserControl_ReadProperties()


        ' The sizes are converted with CShort, so a saved value outside the Short range throws.
        m.PictureType = My.Settings.ctlPicture_PictureType
        m.HeightPicturePixelsOrig = CShort(My.Settings.ctlPicture_HeightPicturePixelsOrig)
        m.WidthPicturePixelsOrig = CShort(My.Settings.ctlPicture_WidthPicturePixelsOrig)


    End Sub

    ''' <summary>
    ''' PropBag is late bound, so WriteProperty is resolved at run time on whatever object is
    ''' passed.
    ''' </summary>
    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)


        PropBag.WriteProperty("PictureType", m.PictureType)
        PropBag.WriteProperty("HeightPicturePixelsOrig", m.HeightPicturePixelsOrig)
        PropBag.WriteProperty("WidthPicturePixelsOrig", m.WidthPicturePixelsOrig)

    End Sub

    Private Sub ctlPicture_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Static Resizing As Boolean
        Dim TwipX As Single

        ' The size set here raises Resize again (and a dock sets it back): that one changes nothing.
        If Resizing Then Exit Sub
        ' Re-entry is blocked while Width and Height are being set, because each assignment raises
        ' Resize again.
        Resizing = True
        TwipX = Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX()
        Select Case m.PictureType
            Case enmPicType.PNGhRes
                ' Converting pixels to twips and back cancels out, so the result is the original
                ' size times the scale. Height also uses the X twips-per-pixel factor. With the
                ' defaults, low resolution gives 375 by 525 and thumbnail gives 250 by 350. DWG
                ' matches no case and leaves the size unchanged.
                Width = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(m.WidthPicturePixelsOrig * TwipX))
                Height = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(m.HeightPicturePixelsOrig * TwipX))

            Case enmPicType.PNGlRes
                Width = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(m.WidthPicturePixelsOrig * m.SizeLres * TwipX))
                Height = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(m.HeightPicturePixelsOrig * m.SizeLres * TwipX))
            Case enmPicType.PNGthumb
                Width = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(m.WidthPicturePixelsOrig * m.SizeThumb * TwipX))
                Height = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(m.HeightPicturePixelsOrig * m.SizeThumb * TwipX))

            Case enmPicType.Userdefined
                'do nothing
        End Select
        Resizing = False

    End Sub

    'Run AutoCad with Construct
    Public Function RunAcad()

        Dim k As Short

        On Error GoTo ErrHandle

        ' An empty DWG array has UBound -1, and the user is told the picture did not come from an
        ' AutoCAD drawing. A Nothing array makes UBound raise an error instead, which jumps to
        ' ErrHandle.
        If UBound(m.PictureDWG) = -1 Then
            MsgBox("Den valgte tegning var oprindeligt ikke en AutoCad tegning." & vbCrLf & vbCrLf & "AutoCad kan derfor ikke startes med valgte billed", MsgBoxStyle.Information, My.Application.Info.ProductName)
            Exit Function
        End If

        Dim i As Short
        Dim TempFile As String
        Dim refnum() As String, ret As Integer, s As String
        Dim hFilnr As Short
        Dim p() As Byte

        ' Takes the first TEMP or TMP variable in environment order and stores it in m.TempDir for
        ' later calls as well.
        i = 1
        Do
            s = Environ(i)
            If Microsoft.VisualBasic.Left(s, 5) = "TEMP=" Then
                s = Environ(i)
                m.TempDir = Microsoft.VisualBasic.Right(s, Len(s) - 5)
                Exit Do
            ElseIf Microsoft.VisualBasic.Left(s, 4) = "TMP=" Then
                s = Environ(i)
                m.TempDir = Microsoft.VisualBasic.Right(s, Len(s) - 4)
                Exit Do
            End If
            i = i + 1
        Loop While s <> ""

        p = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(m.PictureDWG)

        TempFile = m.TempDir & "\TEMP.DWG"
        ' The old TEMP.DWG is removed if possible, and a failed delete is ignored.
        On Error Resume Next
        Microsoft.VisualBasic.Kill(TempFile)
        On Error GoTo 0
        ' The loop tries TEMP.DWG, then TEMP0.DWG through TEMP99.DWG. When k passes 100, TEMP100
        ' has been named but not tried, and the function stops with the resource message.
        While Not BinToFile(p, TempFile)
            TempFile = m.TempDir & "\TEMP" & k & ".DWG"
            k = k + 1
            If k > 100 Then GoTo ErrHandle1
        End While

        Const SW_SHOWNORMAL As Short = 1

        ' Opens the written file with whatever program Windows associates with its extension.
        ret = ShellExecute(0, "open", TempFile, vbNullString, vbNullString, SW_SHOWNORMAL)

        If ret < 32 Then MsgBox("Fejl ved start af AutoCAD. Kunne ikke starte AutoCad" & vbCrLf & vbCrLf & "AutoCAD skal være installeret før denne funktionalitet understøttes." & vbCrLf & vbCrLf & "Kontakt evt. din systemansvarlige.", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
        Exit Function


ErrHandle:
        ' Both error paths show the same message, loaded by resource name "str334". The function
        ' returns no value on any path.
        MsgBox(modClientMacros.NOAMP(My.Resources.ResourceManager.GetString("str" & 334)), MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
        Exit Function

ErrHandle1:
        MsgBox(modClientMacros.NOAMP(My.Resources.ResourceManager.GetString("str" & 334)), MsgBoxStyle.Exclamation, My.Application.Info.ProductName)



    End Function

    'Delete Construct
    Public Sub DeletePicture()


        ' Empties all four forms. Invalidate repaints only the control itself; PictureBox1 keeps
        ' its image until Show runs.
        m.PictureDWG = System.Text.Encoding.Unicode.GetBytes("")
        m.PicturePNGhRes = System.Text.Encoding.Unicode.GetBytes("")
        m.PicturePNGlRes = System.Text.Encoding.Unicode.GetBytes("")
        m.PicturePNGthumb = System.Text.Encoding.Unicode.GetBytes("")

        Me.Invalidate()

    End Sub


    'This picture is dwg?
    Public Function CheckAcadR14() As Boolean

        Dim HeaderData() As Byte

        ' Only a file whose extension is dwg is read, and any other file returns False. The bytes
        ' are decoded as UTF-16 and cut to 25 characters, which is 50 bytes once re-encoded. The
        ' first six bytes are then read as ASCII and compared with "AC1014".
        If LCase(m.FileExtension) = "dwg" Then
            HeaderData = System.Text.Encoding.Unicode.GetBytes(Microsoft.VisualBasic.Left(System.Text.Encoding.Unicode.GetString(FileToBin(m.FileName, False)), 25))
        End If
        If HeaderData IsNot Nothing AndAlso Microsoft.VisualBasic.Left(System.Text.Encoding.ASCII.GetString(HeaderData), 6) = "AC1014" Then
            CheckAcadR14 = True
        Else
            CheckAcadR14 = False
        End If

    End Function

End Class
