Imports ObvaFen.modErrorHandler


Imports NodeLib
Imports Velvotro.Enums

Partial Public Class frmNewPopup

    'Menuerne skal være synligt sålange der er mindst 1 menu der er enabled og en separator imellem de spotter der er endbled
    Private Shared mInstance As frmNewPopup

    ''' <summary>
    ''' Captions by function number; only 0 to 60 become items.
    ''' </summary>
    Private m(100) As String    'Array der beskriver menu's opsætning og tekst
    ''' <summary>
    ''' Function numbers after which a separator may be shown.
    ''' </summary>
    Private s 'Array der beskriver hvornår separatorer skal bruges
    Private mSelectedNode As INode
    Private mDefault As Integer
    Private mInitialized As Boolean
    Private mForm As Form
    Private mMenuToIndex As New Dictionary(Of MenuItem, Integer)
    Private mSender As Object

    Public Delegate Sub Action(ByRef node As INode, ByVal index As enmVelvotroFunctions)
    Private mAction As Action


    ''' <summary>
    ''' One shared menu. Each ShowPopup overwrites node, action, form and sender, so a click uses
    ''' the latest call's state.
    ''' </summary>
    Public Shared ReadOnly Property DefaultInstance() As frmNewPopup
        Get
            If mInstance Is Nothing Then
                mInstance = New frmNewPopup()
            End If
            DefaultInstance = mInstance
        End Get
    End Property

    Public Sub ShowPopup(ByRef refNode As INode, ByVal action As Action, Optional ByVal refForm As System.Windows.Forms.Form = Nothing, Optional ByVal sender As Object = Nothing)

        mSender = sender
        mForm = refForm

        mSelectedNode = refNode

        Dim enmStatus As NodeLib.Enums.enmButtonStatus
        Dim blnToggle As Boolean
        Dim hasItem As Boolean

        mAction = action

        ' Items are built only once; later calls just reset separators.
        If Not mInitialized Then
            'Menuen er ikke initialiseret, derfor skal dette gøres.
            InitStructure()
        Else
            'Menuen er allerede initialiseret, derfor skal 
            'de individuelle spots resettes
            ResetMenus()
        End If

        ' With no node nothing is shown, but sender, form, node and action have already been
        ' replaced.
        If Not (mSelectedNode Is Nothing) Then
            mDefault = 0 'Default skal være det oprindelige layout som ikke er afhængig af evt. separatorer, joker

            'Gennemløb menufelterne
            For i As Integer = 0 To 60
                If Len(m(i)) > 0 Then
                    ' Only functions with a caption are queried; the rest stay hidden.
                    enmStatus = mSelectedNode.QueryFunctionality(i)

                    'Status er fundet og sat
                    blnToggle = PrepareMenuItem(i * 2, enmStatus)
                    ' Once any item is shown, enabled or not, hasItem stays True.
                    If Not hasItem Then
                        hasItem = blnToggle
                    End If
                End If
            Next

            If hasItem Then
                FixSeparators()
                ' The menu is shown on refForm when supplied, otherwise on the main form, and the
                ' cursor position is converted through that same form.
                Dim ownerForm As System.Windows.Forms.Control = If(refForm, frmMain.DefaultInstance)
                Me.Show(ownerForm, ownerForm.PointToClient(System.Windows.Forms.Cursor.Position))
                If mSelectedNode.DefaultAction <> 0 Then
                End If
            End If
        End If

    End Sub

    Private Function PrepareMenuItem(ByVal Index As Integer, ByVal enmStatus As NodeLib.Enums.enmButtonStatus) As Boolean
        'Sætter menuens enable = flaget i status, visible sættes TRUE såfremt der er mulighed for at flaget
        'kunne slås til, dvs. hvis andre faktorer spiller ind, men post er disable (enable=False,Visible=true). Visible sættes
        'FALSE hvis disable & ikke visible
        If (enmStatus And NodeLib.Enums.enmButtonStatus.Enabled) > 0 Then
            Me.MenuItems(Index).Enabled = True
            Me.MenuItems(Index).Visible = True
            PrepareMenuItem = True
        Else
            Me.MenuItems(Index).Enabled = False
            ' A disabled item stays visible only with the Visible flag; both cases count as shown.
            If (enmStatus And NodeLib.Enums.enmButtonStatus.Visible) > 0 Then
                Me.MenuItems(Index).Visible = True
                PrepareMenuItem = True
            Else
                Me.MenuItems(Index).Visible = False
            End If
        End If
        ' Checked follows its flag whether or not the item is enabled or visible.
        If (enmStatus And NodeLib.Enums.enmButtonStatus.Checked) > 0 Then
            Me.MenuItems(Index).Checked = True
        Else
            Me.MenuItems(Index).Checked = False
        End If
    End Function

    Private Sub FixSeparators()
        Dim hasItem As Boolean
        'Reset separatorerne og skift mellem visibl = false og true
        For intSeparator As Integer = 0 To 60
            ' Each separator is hidden first. It is shown again only when its function is listed
            ' in s and a visible item has appeared since the last boundary, so no separator leads
            ' the menu or follows another.
            Me.MenuItems(intSeparator * 2 + 1).Visible = False
            If MenuItems(intSeparator * 2).Visible = True Then
                hasItem = True
            End If
            If (HitTest(intSeparator)) Then
                Me.MenuItems(intSeparator * 2 + 1).Visible = hasItem
                hasItem = False 'Vend tilbage da ny separator er startet
            End If
        Next

        'Fjern sidste separator (medtag evt. 1 item)
        For intSeparator As Integer = 60 To 0 Step -1
            ' Walking back from the end hides separators after hidden items and the one after the
            ' last visible item, so the menu never ends with a separator.
            If Me.MenuItems(intSeparator * 2).Visible = False Then
                Me.MenuItems(intSeparator * 2 + 1).Visible = False
            Else
                Me.MenuItems(intSeparator * 2 + 1).Visible = False
                Exit For
            End If
        Next

    End Sub

    Private Function HitTest(ByVal n As Integer) As Boolean
        For intI As Integer = LBound(s) To UBound(s)
            ' Returns False when n is not in s. Duplicate entries in s do no harm.
            If n = s(intI) Then
                Return True
            End If
        Next
    End Function

    Private Sub InitStructure()

        'Separatorerne kan adskilles med "eller", men additition skal ske i or
        'Dette gøres for forbedre søgetiden
        'Dvs. vores array over separatorerne skal være range baseret:
        'Både start og slut medtages ved søgning

        s = New Object() {CType(1, enmVelvotroFunctions), CType(3, enmVelvotroFunctions), CType(10, enmVelvotroFunctions),
                CType(27, enmVelvotroFunctions), CType(14, enmVelvotroFunctions), CType(39, enmVelvotroFunctions), CType(41, enmVelvotroFunctions),
                CType(42, enmVelvotroFunctions), CType(43, enmVelvotroFunctions), CType(37, enmVelvotroFunctions), CType(49, enmVelvotroFunctions),
                CType(50, enmVelvotroFunctions), CType(51, enmVelvotroFunctions), CType(51, enmVelvotroFunctions), CType(53, enmVelvotroFunctions),
                CType(60, enmVelvotroFunctions)}

        m(1) = "Ny"
        m(2) = "&Vælg"
        m(3) = My.Resources.Resources.ResourceManager.GetString("str" & 151)
        m(4) = "Gendan"
        m(5) = "Markér som færdigbehandlet"
        m(7) = "Markér som autonummereret, samt underpunkter"
        m(49) = "Deleksport"
        m(50) = My.Resources.Resources.RES_OPTIONS
        m(1) = My.Resources.Resources.ResourceManager.GetString("str" & 119)
        m(22) = "Importer"
        m(8) = My.Resources.Resources.ResourceManager.GetString("str" & 188)
        m(9) = My.Resources.Resources.ResourceManager.GetString("str" & 189) & "..."
        m(10) = My.Resources.Resources.ResourceManager.GetString("str" & 190)
        m(11) = "Komprimer"
        m(12) = "Backup..."
        m(24) = My.Resources.Resources.ResourceManager.GetString("str" & 153)
        m(25) = My.Resources.Resources.ResourceManager.GetString("str" & 192)
        m(26) = My.Resources.Resources.ResourceManager.GetString("str" & 363)
        m(27) = My.Resources.Resources.ResourceManager.GetString("str" & 154)
        m(13) = My.Resources.Resources.ResourceManager.GetString("str" & 194)
        m(14) = My.Resources.Resources.ResourceManager.GetString("str" & 195)
        m(40) = My.Resources.Resources.ResourceManager.GetString("str" & 196)
        m(41) = My.Resources.Resources.ResourceManager.GetString("str" & 197)
        m(42) = My.Resources.Resources.ResourceManager.GetString("str" & 198)
        m(43) = My.Resources.Resources.ResourceManager.GetString("str" & 199)
        m(38) = My.Resources.Resources.ResourceManager.GetString("str" & 157)
        m(39) = My.Resources.Resources.ResourceManager.GetString("str" & 158)
        m(37) = My.Resources.Resources.ResourceManager.GetString("str" & 200)
        m(44) = My.Resources.Resources.ResourceManager.GetString("str" & 156)
        m(6) = My.Resources.Resources.RES_TOGGLE_MARK
        m(51) = My.Resources.Resources.RES_SHOW_HORIZONTAL_PANE
        m(54) = My.Resources.Resources.RES_DELETE_ENTERPRISE_TYPE
        m(53) = My.Resources.Resources.RES_SHOW_REVISION
        m(55) = My.Resources.Resources.ResourceManager.GetString("str" & 453)
        m(56) = My.Resources.Resources.ResourceManager.GetString("str" & 454)
        m(57) = My.Resources.Resources.ResourceManager.GetString("str" & 455)
        m(58) = My.Resources.Resources.RES_UNMARK_FOR_REVISION
        m(59) = My.Resources.Resources.IMPORT_DATABASE
        m(60) = My.Resources.Resources.EXPORT_TENDERLIST


        Dim num As Integer

        For num = 0 To 60
            Dim menu As New MenuItem
            Me.MenuItems.Add(menu)            'Add new item with default text
            ' Function i owns item i*2 and its separator i*2+1. This map lets a click recover i by
            ' halving the position.
            mMenuToIndex.Add(menu, num * 2)
            AddHandler menu.Click, AddressOf mnuItem_Click
            Me.MenuItems.Add("-")             'Add new item with default text
        Next num

        'Menuen er initialiseret
        For i As Integer = 0 To 60
            Me.MenuItems.Item(i * 2).Enabled = True
            Me.MenuItems.Item(i * 2).Text = m(i)
            ' Functions without a caption are hidden, and each separator starts with its item's
            ' visibility.
            Me.MenuItems.Item(i * 2).Visible = Len(m(i)) > 0
            Me.MenuItems.Item(i * 2 + 1).Enabled = True
            Me.MenuItems.Item(i * 2 + 1).Text = "-"     'Ingen tekst alligevel
            Me.MenuItems.Item(i * 2 + 1).Visible = Me.MenuItems.Item(i * 2).Visible
        Next i

        ResetMenus()

        mInitialized = True

    End Sub

    Private Sub ResetMenus()
        ResetSeparators()
        FixSeparators()
    End Sub

    Private Sub ResetSeparators()

        For i As Integer = LBound(s) To UBound(s)
            ' Shows the separator just before function s(i). For example, s(i) = 10 gives item 19.
            ' FixSeparators recomputes every separator right after this.
            Me.MenuItems.Item(s(i) * 2 - 1).Visible = True
        Next

    End Sub

    Public Sub mnuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try

            ' The horizontal pane entry is recognised by its caption. It opens the node in a new
            ' panel only when the sender was a ctlEdit; otherwise it goes to the action like any
            ' other entry.
            If m(51) = CType(eventSender, System.Windows.Forms.MenuItem).Text And TypeOf mSender Is ctlEdit Then

                CType(mSender, ctlEdit).OpenInNewPanel(mSelectedNode)

            Else
                'Hent korrekt indeks
                Dim baseIndex As Integer = mMenuToIndex.Item(eventSender)
                'Kald action med indeks
                mAction(mSelectedNode, baseIndex / 2)
            End If
        Catch ex As Exception
            ' Exceptions from the action go to ERRORHANDLER instead of leaving the click event.
            ERRORHANDLER(ex)
        End Try
    End Sub

End Class
