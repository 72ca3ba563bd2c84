Imports System.Runtime.InteropServices
Imports Velvotro
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modControls
    Private mGraphicInitialized As Boolean
    Public Const WM_PAINT As Short = 15
    ''' <summary>
    ''' SendMessage is synchronous, so RefreshWindow's WM_PAINT is handled before the call returns
    ''' instead of waiting in the message queue.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' A key's state as user32's GetKeyState gives it, through Windows Forms: the high bits set
    ''' while Shift, Ctrl or Alt is down, bit 0 while Caps, Num or Scroll Lock is on. Windows Forms
    ''' tells the state of no other key, so any other key reads as up.
    ''' </summary>
    Public Function GetKeyState(ByVal nVirtkey As Integer) As Integer
        ' A modifier that is up or a lock that is off leaves the function at its default of 0.
        Select Case nVirtkey
            Case 16, 17, 18
                ' Choose is 1-based, so nVirtkey - 15 maps 16, 17 and 18 to Shift, Control and
                ' Alt. For example, with Ctrl down and nVirtkey 17 it picks Keys.Control, the And
                ' is nonzero, and &HFFFF8000 makes the result -32768, so a test for a negative
                ' value finds the key down.
                If (System.Windows.Forms.Control.ModifierKeys And CType(Choose(nVirtkey - 15, System.Windows.Forms.Keys.Shift, System.Windows.Forms.Keys.Control, System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys)) <> 0 Then GetKeyState = &HFFFF8000
            Case 20, 144, 145
                ' IsKeyLocked receives the code as a Keys value: 20, 144 and 145 are Caps Lock,
                ' Num Lock and Scroll Lock.
                If System.Windows.Forms.Control.IsKeyLocked(nVirtkey) Then GetKeyState = 1
        End Select
    End Function
    Public Const VK_TAB As Short = &H9S
    Public Const WM_SETREDRAW As Short = &HBS

    'Vindue flyt
    Public Const SWP_SHOWWINDOW As Short = &H40
    Public Const SWP_NOACTIVATE As Short = &H10


    ''' <summary>
    ''' ShowWordWindow and SetAlwaysOnTop both pass -1 (HWND_TOPMOST) as hWndInsertAfter, so the
    ''' target window stays above non-topmost windows.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Wid As Integer, ByVal Hgt As Integer, ByVal flags As Integer) As Integer

    'En repaint funktion
    Public Declare Function GetUpdateRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As modPicOp.RECT, ByVal bErase As Integer) As Integer
    ''' <summary>
    ''' Aliased so the API does not clash with this module's own UpdateWindow function.
    ''' </summary>
    Public Declare Function UpdateWindowX Lib "user32" Alias "UpdateWindow" (ByVal hwnd As Integer) As Integer


    Public Declare Function GetInputState Lib "user32" () As Integer
    Public Declare Function IsWindowVisible Lib "user32" (ByVal hwnd As Integer) As Integer


    Public Enum enmToolbarState
        tsHot
        tsDisabled
        tsEnabled
    End Enum

    ''' <summary>
    ''' Each value is an index into frmImages.imgToolbarIcons, read by LoadToolbarIcon. tbMax equals
    ''' the number of entries before it, so it marks the end rather than an icon.
    ''' </summary>
    Public Enum enmToolbarIcons
        tbNew = 0
        tbSave = 1
        tbOpen = 2
        tbRefresh = 3
        tbEdit = 4
        tbView = 5
        tbBack = 6
        tbForward = 7
        tbDelete = 8
        tbGo = 9
        tbPrint = 10
        tbCopy = 11
        tbConnect = 12
        tbOptions = 13
        tbHome = 14
        tbUndo = 15
        tbAdd = 16
        tbAddSub = 17
        tbDeleteChild = 18
        tbMoveUp = 19
        tbMoveDown = 20
        tbDuplicate = 21
        tbSaveDisp = 22
        tbOpenDisp = 23
        tbCloseWindow = 24
        tbHelp = 25
        tbLinkWeb1 = 26
        tbLinkWeb2 = 27
        tbClipCopy = 28
        tbClipPaste = 29
        tbBuildingPortal = 30
        tbImport = 31
        tbExpandCollapse = 32
        tbWord = 33
        tbMoveLeft = 34
        tbMax = 35
    End Enum


    ''' <summary>
    ''' Values are positions in the node image lists. 0 to viFolderLarge (25) come before
    ''' viLargeIconMax (26), and the small-icon group starts at viFolder (30). Declaration order is
    ''' not value order: viNodes is 36 but viNode is 31.
    ''' </summary>
    Public Enum enmNodeIcons
        viProjectPrivate = 0
        viProject = 1
        viProductBankPrivate = 2
        viProductBank = 3
        viComponent = 4
        viDetail = 5
        viDocument = 6
        viRoom = 7
        viContact = 8
        viVelvotroFile = 9
        viVelvotroFileShared = 10
        viSqlServer = 11
        viSqlServerShared = 12
        viDescription = 13
        viCompany = 14
        viReport = 15
        viFileData = 16
        viMySql = 17
        viWorkDocument = 18
        viDeletedEntity = 19
        viMail = 20
        viComponentWithWorkDescr = 21
        viDetailWithWorkDescr = 22
        viComponentWithWorkDescrAndExternalReference = 23
        viComponentWithExternalReference = 24
        viFolderLarge = 25
        viLargeIconMax = 26
        'SmallIcons
        viFolder = 30
        viNodes = 36
        viNode = 31
        viDesktop = 37
        viVerified = 32
        viChapter_OK = 33
        viEnterprise = 34
        ViError = 35
        viChapter_Warning = 38
        viChapter_Negative = 39
        viChapterBPS_OK = 40
        viWWW = 41
        viLoading = 42
        viSaving = 43
        ''' <summary>
        ''' Shares 6 with viDocument, so both select the same image.
        ''' </summary>
        viBPSLogo = 6
        viPrintOption = 44
        viWork = 45
        viChapterBPS_OK_WithText = 46
        viChapter_OK_WithText = 47
        viChapter_Warning_WithText = 48
        viChapter_Negative_WithText = 49
        viChapter_Numbered = 50
        viChapter_MarkedForRevision = 51
        viWorkDescr_MarkedForRevision = 52

        ''' <summary>
        ''' Equal to viWorkDescr_MarkedForRevision, so it is the highest small-icon index, not a
        ''' count as tbMax is.
        ''' </summary>
        viSmallIconMax = 52

    End Enum

    ''' <summary>
    ''' Finds Word's main window by its class name OpusApp. If there is none, it starts Word through
    ''' COM automation, shows it and looks again, then pins the window topmost over the right half
    ''' of the primary screen.
    ''' </summary>
    Public Function ShowWordWindow() As String
        Dim hWordApp As Integer

        Dim wordObj As Object

        hWordApp = FindWindowByClass("OpusApp")
        If hWordApp = 0 Then
            'Word er ikke startet
            wordObj = GetObject("", "Word.Application")
            wordObj.Visible = True

            ' The new instance's window can be found only once Word has created it and been made
            ' visible.
            hWordApp = FindWindowByClass("OpusApp")
        End If

        If hWordApp <> 0 Then
            ' PixelsToTwipsX divided by TwipsPerPixelX gives the width back in pixels, and / binds
            ' tighter than \, so the pixel width is halved. On a 1920x1080 screen this gives X =
            ' 960, Y = 0, width 960 and height 1080: the right half at full height.
            hWordApp = SetWindowPos(hWordApp, -1, VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX \ 2, 0, VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX \ 2, VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) \ VB6.TwipsPerPixelY, SWP_SHOWWINDOW)

        Else
            ' Reached only when Word's window still cannot be found after the start attempt.
            Err.Raise(-2147220504, "", "MS Word blev ikke aktiveret")
        End If

    End Function

    Public Function FindWindowByClass(ByVal strClass As String) As Integer
        Dim strWindowName As String
        Dim hwnd As Integer

        ' strWindowName is never assigned, so Nothing is passed and FindWindow matches any window
        ' title. The result is 0 when no top-level window has the class.
        hwnd = FindWindow(strClass, strWindowName)

        FindWindowByClass = hwnd
    End Function

    Public Function UpdateWindow(ByVal hwnd As Integer)

    End Function

    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    ''' <summary>
    ''' Select Case True takes the first matching case. Form and UserControl are Controls
    ''' themselves, so they must be tested before the general Control case or they would miss their
    ''' Refresh and the modal handling. A ToolStripMenuItem is not a Control and gets its own case;
    ''' any other object is left unchanged.
    ''' </summary>
    Public Function SetVisibilty(ByVal refObject As Object, ByVal fVisible As Boolean)
        Dim hWnd As Integer
        Dim ctrObject As Control
        Dim frmObject As Form
        Dim mnuItem As System.Windows.Forms.ToolStripMenuItem
        Dim udcObject As UserControl


        Select Case True
            Case TypeOf refObject Is Form
                frmObject = DirectCast(refObject, Form)
                hWnd = frmObject.Handle.ToInt32
                frmObject.Visible = fVisible
                ' A modal dialog ended by hiding gives back the forms it disabled (its owner and the
                ' main window), as Windows does; Mono keeps them in the dialog and only gives them
                ' back when it is closed.
                If Not fVisible And frmObject.Modal Then
                    ' When the private field does not exist, as outside Mono, the ?. yields
                    ' Nothing and the empty ArrayList makes the loop do nothing.
                    For Each frmDisabled As Form In If(GetType(Form).GetField("disabled_by_showdialog", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)?.GetValue(frmObject), New ArrayList)
                        frmDisabled.Enabled = True
                    Next
                End If
                ' Refresh repaints at once rather than waiting for the next paint message.
                frmObject.Refresh()
            Case TypeOf refObject Is UserControl
                udcObject = DirectCast(refObject, UserControl)
                hWnd = udcObject.Handle.ToInt32
                udcObject.Visible = fVisible
                udcObject.Refresh()
            Case TypeOf refObject Is System.Windows.Forms.Control
                ctrObject = DirectCast(refObject, System.Windows.Forms.Control)
                ctrObject.Visible = fVisible
            Case TypeOf refObject Is System.Windows.Forms.ToolStripMenuItem
                mnuItem = DirectCast(refObject, System.Windows.Forms.ToolStripMenuItem)
                mnuItem.Visible = fVisible
                hWnd = 0
        End Select

    End Function

    Public Sub SetAlwaysOnTop(ByVal hwnd As Integer)

        ' Flags 3 are SWP_NOSIZE and SWP_NOMOVE, so the zero position and size are ignored and
        ' only the z-order changes to topmost.
        SetWindowPos(hwnd, -1, 0, 0, 0, 0, 3)

    End Sub

    Public Function RefreshWindow(ByVal hwnd As Integer)
        Dim tRECT As modPicOp.RECT


        ' GetUpdateRect returns nonzero only when the window has an invalid region, so WM_PAINT is
        ' sent only when there is something to paint. bErase False leaves the background unerased.
        If GetUpdateRect(hwnd, tRECT, False) Then
            SendMessage(hwnd, WM_PAINT, 0, 0)
        End If


    End Function

    Public Function LoadSmallIcon(ByVal dwNodeIcon As enmNodeIcons) As Image
        Dim imgX As Image

        ' The enum value is the position in imgSmallIcons. A value at or beyond the list's count
        ' makes the indexer throw ArgumentOutOfRangeException, unlike LoadLargeIcon.
        imgX = frmImages.imgSmallIcons.Images.Item(dwNodeIcon)

        Return imgX
    End Function

    Public Function LoadSmallPicture(ByVal dwNodeIcon As enmNodeIcons) As Image
        Dim imgX As Image

        ' Same lookup as LoadSmallIcon.
        imgX = frmImages.imgSmallIcons.Images.Item(dwNodeIcon)

        Return imgX
    End Function
    Public Function LoadToolbarIcon(ByVal dwNodeIcon As enmToolbarIcons) As Image
        Dim imgX As Image

        imgX = frmImages.imgToolbarIcons.Images.Item(dwNodeIcon)

        Return imgX
    End Function


    Public Function LoadLargeIcon(ByVal dwNodeIcon As enmNodeIcons) As Image
        Dim imgX As Image


        ' Checks the index against the list size, so a small-only icon such as viFolder (30)
        ' returns Nothing when imgLargeIcons holds fewer images.
        If dwNodeIcon < frmImages.imgLargeIcons.Images.Count Then
            imgX = frmImages.imgLargeIcons.Images.Item(dwNodeIcon)
        End If

        Return imgX
    End Function

    ''' <summary>
    ''' Returns frmImages' list itself, the same one the Load functions index, so controls bound to
    ''' it use the enmNodeIcons positions.
    ''' </summary>
    Public Function InitSmallNodeImages() As System.Windows.Forms.ImageList

        Return frmImages.imgSmallIcons
    End Function

    Public Function InitLargeNodeImages() As System.Windows.Forms.ImageList

        Return frmImages.imgLargeIcons
    End Function


    Public Function InitToolbarImages() As System.Windows.Forms.ImageList

        Return frmImages.imgToolbarIcons
    End Function

    ''' <summary>
    ''' Falls back to RootNode when nothing is selected; the result is Nothing only when both are
    ''' Nothing.
    ''' </summary>
    Public Function modControls_GetSelectedNode(ByRef udtNodeCont As NodeLib.Enums.udtNodeContainer) As NodeLib.INode

        With udtNodeCont
            If Not .SelectedNode Is Nothing Then
                modControls_GetSelectedNode = .SelectedNode
            Else
                modControls_GetSelectedNode = .RootNode
            End If
        End With

    End Function

    Public Sub modControls_SetItemData(ByRef refItem As NodeLib.INode, ByRef Items As CSubItems)

        FillInData(refItem, Items, False)

    End Sub
    Public Sub modControls_SetItemHeader(ByRef refItem As NodeLib.INode, ByRef Items As CSubItems)
        FillInData(refItem, Items, True)
    End Sub

    ''' <summary>
    ''' Only the header case adds anything: one column holding the node's name, 1000 wide,
    ''' left-aligned, with OLE colour &amp;H80000008, the system window-text colour. Data rows add
    ''' no sub-items, and a Nothing node leaves Items unchanged.
    ''' </summary>
    Private Sub FillInData(ByRef refItem As NodeLib.INode, ByRef Items As CSubItems, ByVal IsHeader As Boolean)


        If refItem Is Nothing Then
            Exit Sub
        End If

        Select Case IsHeader

            Case True
                Items.Add(refItem.Name(False), 1000, System.Drawing.ContentAlignment.MiddleLeft, &H80000008, False)

            Case Else

        End Select

    End Sub

    Public Sub AutoSelect(ByRef c As System.Windows.Forms.Control)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' ReadOnly, unlike Enabled, keeps the text selectable and copyable while blocking edits. The
    ''' OLE values &amp;H8000000F and &amp;H80000005 are the system button-face and window colours,
    ''' which FromOle turns into the matching system colours.
    ''' </summary>
    Public Sub EnableTextBox(ByRef ctrl As System.Windows.Forms.TextBox, ByVal fEnabled As Boolean)
        If Not fEnabled Then
            ctrl.ReadOnly = True
            ctrl.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            ' Tab then skips the read-only box.
            ctrl.TabStop = False
        Else
            ctrl.ReadOnly = False
            ctrl.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
            ctrl.TabStop = True
        End If

    End Sub

    Public Sub EnableFormTextBoxes(ByVal f As System.Windows.Forms.Form, ByVal fEnabled As Boolean)

        Dim ctrl As System.Windows.Forms.Control

        ' Controls holds only direct children, so text boxes inside panels or group boxes are left
        ' as they are.
        For Each ctrl In f.Controls
            If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                EnableTextBox(ctrl, fEnabled)
            End If
        Next

    End Sub

    Public Sub modControls_InitToolbar(ByVal mnuFile As System.Windows.Forms.ToolStripMenuItem)

    End Sub

End Module
