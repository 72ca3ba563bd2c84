' A toolbar user control that builds a fixed set of named ToolStrip buttons and separators and
' shows or hides them for two layouts (main view or item view) plus a web mode. It enables each
' button from capability flags on a Velvotro.GUI object that holds the current item. Clicks do no
' work here; they become ItemAction, ChangeView or GotoURL events that carry the current item and
' an action code for the host to handle. Every button is created hidden in the constructor, so
' assigning MainView or WebMode is what makes buttons appear. RefreshButtons then sets enabled
' states and must run after the current item changes; clipboard and redraw events from the shared
' Desktop instance also call it.
Option Strict Off
Option Explicit On 

Imports NodeLib

<System.Drawing.ToolboxBitmap(GetType(ctlToolbar), "ctlToolbar.ToolboxBitmap")> _
Friend Class ctlToolbar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised at the end of every MainView assignment, including design mode and assignments that
    ''' do not change the value.
    ''' </summary>
    Public Event MainViewChange()

    Private mGUI As New Velvotro.GUI
    ''' <summary>
    ''' mInitMode is True only while the CurrentItem setter runs, and both click handlers ignore
    ''' clicks while it is set. mMainView selects which layout MainView last applied and also gates
    ''' SAVE visibility in RefreshButtons.
    ''' </summary>
    Private mInitMode, mMainView, mCanChangeView As Boolean
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses for ClipboardChanged and RedrawItem attach as
    ''' soon as the constructor assigns the shared instance.
    ''' </summary>
    Private WithEvents mDesktop As Velvotro.Desktop
    ''' <summary>
    ''' Store the last values passed to CanGoBack and CanGoForward; the WebMode setter can later
    ''' re-enable the buttons without changing these fields.
    ''' </summary>
    Private mCanGoBack, mCanGoForward As Boolean

    ''' <summary>
    ''' dwAction carries an enmDoActions value as an Integer; the receiver decides what to do with
    ''' refItem, which may be Nothing for the navigation, help and WORD buttons.
    ''' </summary>
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Event NewItemSelected(ByVal Sender As Object, ByVal e As NewItemSelectedEventArgs)
    Public Event ChangeView(ByVal Sender As Object, ByVal e As ChangeViewEventArgs)
    Public Event GotoURL(ByVal Sender As Object, ByVal e As GotoURLEventArgs)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Order matters: InitializeComponent must create tlbMain before UserControl_ReadProperties
        ' adds items to it, and mDesktop is assigned last so its events can only arrive once the
        ' buttons exist.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Defaultwaerdier i den Hosting-Container

        UserControl_ReadProperties()
        mDesktop = Velvotro.Desktop.DefaultInstance
    End Sub


    Private Declare Function SetBkColor Lib "gdi32" (ByVal hdc As Integer, ByVal crColor As Integer) As Integer
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer

    Public Property CanChangeView() As Boolean
        Get
            CanChangeView = mCanChangeView
        End Get
        Set(ByVal Value As Boolean)
            ' Refreshes only on a real change, so assigning the same value costs nothing.
            If Value <> mCanChangeView Then
                mCanChangeView = Value
                RefreshButtons()
            End If
        End Set
    End Property

    Public Property WebMode() As Boolean
        Get

            ' If no item named NEXT exists, the lookup yields Nothing and reading Available fails;
            ' the error is skipped and the getter returns the default False.
            On Error Resume Next
            ' Available gives the item's own visibility setting even while the control is not on
            ' screen, whereas the Visible getter also depends on the parents being shown.
            Return Me.tlbMain.Items.Item("NEXT").Available

        End Get
        Set(ByVal value As Boolean)

            ' Compares against the current getter, so the setter does nothing when the value is
            ' unchanged. When it does act, it re-enables PREVIOUS and NEXT regardless of
            ' mCanGoBack and mCanGoForward.
            If Not (value = WebMode) Then

                With Me.tlbMain.Items

                    .Item("PREVIOUS").Visible = value
                    .Item("PREVIOUS").Enabled = True
                    .Item("NEXT").Visible = value
                    .Item("NEXT").Enabled = True
                    .Item("S7").Visible = value

                End With

            End If

        End Set
    End Property

    Public Property CanGoBack() As Boolean
        Get
            CanGoBack = mCanGoBack
        End Get
        Set(ByVal Value As Boolean)
            mCanGoBack = Value
            ' Changes only Enabled; whether PREVIOUS is visible at all is decided by WebMode.
            Me.tlbMain.Items.Item("PREVIOUS").Enabled = Value
        End Set
    End Property

    Public Property CanGoForward() As Boolean
        Get
            CanGoForward = mCanGoForward
        End Get
        Set(ByVal Value As Boolean)
            mCanGoForward = Value
            Me.tlbMain.Items.Item("NEXT").Enabled = Value
        End Set
    End Property

    Public Property MainView() As Boolean
        Get
            MainView = mMainView
        End Get
        Set(ByVal Value As Boolean)
            ' In design mode the items are left alone; only the field is stored and the event
            ' raised.
            If Not Me.DesignMode Then
                With Me.tlbMain.Items
                    ' Each branch sets only the items it names, and the others keep their current
                    ' visibility. For example, switching from True to False leaves NEW, OPEN and
                    ' CONNECT visible while it hides DELETE, CLONE, S1 and S5.
                    If Value = False Then
                        .Item("SAVE").Visible = True
                        .Item("CLOSE").Visible = True
                        .Item("S1").Visible = False
                        .Item("PRINT").Visible = True
                        .Item("S2").Visible = True
                        .Item("UNDO").Visible = True
                        .Item("S4").Visible = True
                        .Item("DELETE").Visible = False
                        .Item("CLONE").Visible = False
                        .Item("S5").Visible = False
                        .Item("WORD").Visible = True
                        .Item("S8").Visible = True
                        .Item("HELP").Visible = True
                    ElseIf Value = True Then
                        .Item("NEW").Visible = True
                        .Item("OPEN").Visible = True
                        .Item("S1").Visible = True
                        .Item("PRINT").Visible = True
                        ' IMPORT is hidden in the main layout, although RefreshButtons still sets
                        ' its Enabled state.
                        .Item("IMPORT").Visible = False
                        .Item("SHOW").Visible = True
                        .Item("S2").Visible = True
                        .Item("CONNECT").Visible = True
                        .Item("S3").Visible = True
                        .Item("CLIPCOPY").Visible = True
                        .Item("CLIPPASTE").Visible = True
                        .Item("S4").Visible = True
                        .Item("COPY").Visible = True
                        .Item("CLONE").Visible = True
                        .Item("DELETE").Visible = True
                        .Item("S5").Visible = True
                        .Item("S7").Visible = True
                        .Item("PORTAL").Visible = True
                        .Item("S8").Visible = True
                        .Item("HELP").Visible = True
                    End If
                End With
            End If
            ' RefreshButtons is not called here, so SAVE visibility, which depends on mMainView,
            ' is only recomputed on the next refresh.
            mMainView = Value
            RaiseEvent MainViewChange()
        End Set
    End Property

    Public ReadOnly Property GUIObject() As Velvotro.GUI
        Get
            GUIObject = mGUI
        End Get
    End Property

    Public Property CurrentItem() As INode
        Get
            CurrentItem = mGUI.CurrentItem
        End Get
        Set(ByVal Value As INode)
            ' mInitMode stays set while the buttons are refreshed, so no click can raise an action
            ' against a half-updated state.
            mInitMode = True
            mGUI.CurrentItem = Value
            ' Clearing the item also clears the view-change flag directly, without the
            ' CanChangeView setter's own refresh.
            If Value Is Nothing Then mCanChangeView = False
            RefreshButtons()
            mInitMode = False
        End Set
    End Property

    Public Sub RefreshButtons()

        ' An empty toolbar is rebuilt first because every lookup below goes by item name. Rebuilt
        ' items start hidden again.
        If Me.tlbMain.Items.Count = 0 Then
            UserControl_ReadProperties()
        End If

        With Me.tlbMain.Items
            .Item("NEW").Enabled = mGUI.EnableNewButton
            ' Shown only when the GUI asks for it and the item layout is active. For example,
            ' ShowSaveButton True with mMainView True leaves SAVE hidden.
            .Item("SAVE").Visible = (mGUI.ShowSaveButton And (Not mMainView))
            .Item("SAVE").Enabled = mGUI.CanChange
            .Item("CLOSE").Enabled = True
            .Item("PRINT").Enabled = mGUI.CanPrint
            ' PRINT is forced visible in both layouts; only its Enabled state follows the GUI.
            .Item("PRINT").Visible = True
            .Item("IMPORT").Enabled = mGUI.CanImport
            .Item("SHOW").Enabled = mGUI.CanView
            .Item("CONNECT").Enabled = mGUI.CanConnect
            .Item("CLIPCOPY").Enabled = mGUI.CanCopy
            .Item("CLIPPASTE").Enabled = mGUI.CanPaste
            ' The checked state mirrors the GUI's connection; the click handler reads this state
            ' to choose between connect and disconnect.
            If mGUI.Connected Then
                CType(.Item("CONNECT"), ToolStripButton).Checked = True
            Else
                CType(.Item("CONNECT"), ToolStripButton).Checked = False
            End If

            ' UNDO ends up hidden after every refresh, even though the item layout of MainView
            ' makes it visible.
            .Item("UNDO").Visible = False
            .Item("COPY").Enabled = mGUI.CanCopy
            .Item("CLONE").Enabled = mGUI.CanDuplicate
            ' The separator follows CLONE's own visibility setting, so it disappears whenever
            ' CLONE is hidden.
            .Item("S5").Visible = .Item("CLONE").Available
            .Item("DELETE").Enabled = mGUI.CanDelete

            ' In the item layout, S8 is shown for a Velvotro.Document item; for other items it
            ' keeps whatever visibility it had.
            If Not mMainView Then
                'Action for main-item active
                If mGUI.CurrentItem IsNot Nothing Then

                    If (TypeOf (mGUI.CurrentItem) Is Velvotro.Document) Then
                        .Item("S8").Visible = True
                    End If

                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' A clipboard change can alter what paste allows, so buttons are refreshed, but only when
    ''' there is a current item to read flags from.
    ''' </summary>
    Private Sub mDesktop_ClipboardChanged() Handles mDesktop.ClipboardChanged
        If mGUI.CurrentItem IsNot Nothing Then RefreshButtons()
    End Sub

    ''' <summary>
    ''' Acts only when the toolbar redraw flag is set and the key matches the current item. It swaps
    ''' in the passed node before refreshing so the flags are read from that instance.
    ''' </summary>
    Private Sub mDesktop_RedrawItem(ByRef refItem As NodeLib.INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String) Handles mDesktop.RedrawItem
        If fRedrawToolbar Then
            If mGUI.CurrentItem IsNot Nothing Then
                If mGUI.CurrentItem.Key = refItem.Key Then
                    mGUI.CurrentItem = refItem
                    RefreshButtons()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both this handler and tlbMain_ButtonMenuClick are bound to ItemClicked, so both run on every
    ''' click; they match disjoint sets of item names.
    ''' </summary>
    Private Sub tlbMain_ButtonClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbMain.ItemClicked
        Dim Item As ToolStripItem = eventArgs.ClickedItem

        Try

            ' Repaints the toolbar synchronously before any event handler runs.
            tlbMain.Refresh()
            If Not mInitMode Then
                Select Case Item.Name
                    Case "SAVE"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoSave))
                    Case "CLOSE"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoCloseItem))
                    Case "UNDO"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoUndo))
                    Case "NEW"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoCreate))
                    Case "DELETE"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoDelete))
                    Case "OPEN"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoPrepare))
                    Case "CONNECT"
                        If Not CType(Item, ToolStripButton).Checked Then
                            ' Connect and disconnect pass the result of MACRO_ITEMDATABASE for the
                            ' current item instead of the item itself. The choice uses the checked
                            ' state from the last refresh: unchecked means connect.
                            RaiseEvent ItemAction(Me, New ItemActionEventArgs(MACRO_ITEMDATABASE(mGUI.CurrentItem), enmDoActions.DoConnect))
                        Else
                            RaiseEvent ItemAction(Me, New ItemActionEventArgs(MACRO_ITEMDATABASE(mGUI.CurrentItem), enmDoActions.DoDisconnect))
                        End If
                    Case "PRINT"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoPrint))
                    Case "IMPORT"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoImport))
                    Case "CLIPCOPY"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoClipboardCopy))
                    Case "CLIPPASTE"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoClipboardPaste))
                    Case "COPY"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoCopyTo))
                    Case "CLONE"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoClone))
                    Case "SHOW"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoCurrentProperties))
                    Case "VIEW"
                        ' -1 is not a member of View; it reaches ChangeViewEventArgs.NewVal
                        ' unchanged.
                        RaiseEvent ChangeView(Me, New ChangeViewEventArgs(-1))
                    Case "SEARCH"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mGUI.CurrentItem, enmDoActions.DoFind))
                    Case "PORTAL" 'ud af biblioteket)
                        ' The target URL comes from the shared Desktop settings, not from the
                        ' current item.
                        RaiseEvent GotoURL(Me, New GotoURLEventArgs(Velvotro.Desktop.DefaultInstance.Settings.DefaultWeb))
                    Case "LINK1" 'ud af biblioteket)
                        If mMainView Then
                            RaiseEvent GotoURL(Me, New GotoURLEventArgs(Velvotro.Desktop.DefaultInstance.Settings.DefaultWeb))
                        Else
                            ' Outside the main layout, LINK1 opens a fixed address through
                            ' Utility.Shell.Open instead of raising GotoURL.
                            Utility.Shell.Open("http://www.vendor.example")
                        End If
                    Case "PREVIOUS"
                        ' The navigation, help and WORD actions send Nothing as the item, so their
                        ' handlers cannot rely on refItem.
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(Nothing, enmDoActions.DoPrevious))
                    Case "NEXT"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(Nothing, enmDoActions.DoNext))
                    Case "HELP"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(Nothing, enmDoActions.DoHelp))
                    Case "WORD"
                        RaiseEvent ItemAction(Me, New ItemActionEventArgs(Nothing, enmDoActions.DoWord))
                End Select
            End If
            Exit Sub

        Catch ex As System.Data.SqlClient.SqlException
            modVelvotro.WriteLog(ex.ToString, Enums.enmLogGroup.grpError)

            MessageBox.Show(My.Resources.RES_ERROR_DURING_SAVE.Replace("%1", "entiteten"))
            Exit Sub

        Catch ex As Exception
            modVelvotro.WriteLog(ex.ToString, Enums.enmLogGroup.grpError)

            ERRORHANDLER(ex)

            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Maps view-style item names to View values for ChangeView and ignores any other name. Like
    ''' the main click handler, it does nothing while mInitMode is set.
    ''' </summary>
    Private Sub tlbMain_ButtonMenuClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbMain.ItemClicked
        Dim Item As ToolStripItem = eventArgs.ClickedItem
        If Not mInitMode Then
            Select Case Item.Name
                Case "ICON"
                    RaiseEvent ChangeView(Me, New ChangeViewEventArgs(View.LargeIcon))
                Case "SMALLICON"
                    RaiseEvent ChangeView(Me, New ChangeViewEventArgs(View.SmallIcon))
                Case "LIST"
                    RaiseEvent ChangeView(Me, New ChangeViewEventArgs(View.List))
                Case "REPORT"
                    RaiseEvent ChangeView(Me, New ChangeViewEventArgs(View.Details))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' dwType only separates separators from everything else, so a ToggleButton request still
    ''' creates a plain ToolStripButton. A dwImage of zero or more gives an image above the text; a
    ''' negative value gives a text-only button. Every item is added hidden, and the new item is
    ''' returned.
    ''' </summary>
    Private Function p_AddButton( _
              ByVal strCaption As String, _
              ByVal strKey As String, _
              ByVal dwType As ToolBarButtonStyle, _
              Optional ByVal strToolTop As String = "", _
              Optional ByVal dwImage As enmToolbarIcons = enmToolbarIcons.tbNew) _
           As ToolStripItem

        If Not dwType = ToolBarButtonStyle.Separator Then
            Dim btn As ToolStripButton

            If dwImage >= 0 Then
                'DisplayStyle = Image og tekst
                btn = New ToolStripButton
                With btn
                    btn.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText

                    ' The enum value is used directly as an index into the ImageList that
                    ' UserControl_ReadProperties attached just before adding the buttons.
                    .Image = tlbMain.ImageList.Images.Item(dwImage)
                    .Text = strCaption
                    .Name = strKey

                    .ImageAlign = ContentAlignment.MiddleCenter
                    .TextAlign = ContentAlignment.MiddleCenter

                    .ImageScaling = ToolStripItemImageScaling.None

                    .TextImageRelation = Windows.Forms.TextImageRelation.ImageAboveText
                    .ToolTipText = strToolTop
                End With
            Else
                btn = New ToolStripButton
                btn.Text = strCaption
                btn.Name = strKey
                btn.DisplayStyle = ToolStripItemDisplayStyle.Text
            End If
            ' Starts hidden; MainView or WebMode decides later which buttons appear. AutoSize is
            ' off so the fixed 45 by 40 size sticks.
            btn.Visible = False
            btn.AutoSize = False
            btn.Height = 40
            btn.Width = 45
            tlbMain.Items.Add(btn)

            Return btn
        Else
            Dim sp As New ToolStripSeparator
            sp.Name = strKey
            ' The separator is added first and hidden after, and it keeps its key so
            ' RefreshButtons and MainView can find it by name.
            tlbMain.Items.Add(sp)
            sp.Visible = False

            Return sp
        End If


    End Function

    ''' <summary>
    ''' Runs from the constructor and again from RefreshButtons when the toolbar is empty, each time
    ''' attaching a new image list. The keys given here are the names every other member looks up.
    ''' </summary>
    Private Sub UserControl_ReadProperties()
        With Me.tlbMain
            .ImageList = InitToolbarImages()
            With .Items
                ' Captions and tooltips come from resource strings keyed "str" plus a number, with
                ' NOAMP applied to each.
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(119))), "NEW", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(119))), enmToolbarIcons.tbNew)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(218))), "SAVE", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(218))), enmToolbarIcons.tbSave)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(104))), "CLOSE", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(104))), enmToolbarIcons.tbCloseWindow)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(151))), "OPEN", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(151))), enmToolbarIcons.tbOpen)
                Call p_AddButton("", "S1", ToolBarButtonStyle.Separator)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(188))), "CONNECT", ToolBarButtonStyle.ToggleButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(188))), enmToolbarIcons.tbConnect)
                Call p_AddButton("", "S2", ToolBarButtonStyle.Separator)
                Call p_AddButton(NOAMP("Eksport"), "PRINT", ToolBarButtonStyle.PushButton, "Eksport", enmToolbarIcons.tbPrint)
                Call p_AddButton(NOAMP("Import"), "IMPORT", ToolBarButtonStyle.PushButton, "Import", enmToolbarIcons.tbImport)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(135))), "SHOW", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(135))), enmToolbarIcons.tbEdit)
                Call p_AddButton("", "S3", ToolBarButtonStyle.Separator)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(153))), "CLIPCOPY", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(153))), enmToolbarIcons.tbClipCopy)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(363))), "CLIPPASTE", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(363))), enmToolbarIcons.tbClipPaste)
                Call p_AddButton("", "S4", ToolBarButtonStyle.Separator)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(307))), "UNDO", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(307))), enmToolbarIcons.tbUndo)
                ' COPY reuses the caption key of CLIPCOPY but takes a different tooltip key.
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(153))), "COPY", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(345))), enmToolbarIcons.tbCopy)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(192))), "CLONE", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(346))), enmToolbarIcons.tbDuplicate)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(154))), "DELETE", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(347))), enmToolbarIcons.tbDelete)
                Call p_AddButton("", "S5", ToolBarButtonStyle.Separator)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(348))), "PREVIOUS", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(349))), enmToolbarIcons.tbBack)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(350))), "NEXT", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(351))), enmToolbarIcons.tbForward)
                Call p_AddButton("", "S7", ToolBarButtonStyle.Separator)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(358))), "PORTAL", ToolBarButtonStyle.PushButton, "Min portal", enmToolbarIcons.tbBuildingPortal)
                Call p_AddButton("Split", "WORD", ToolBarButtonStyle.PushButton, "Aktivering af MS-Word", enmToolbarIcons.tbWord)
                Call p_AddButton("", "S8", ToolBarButtonStyle.Separator)
                Call p_AddButton(NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(105))), "HELP", ToolBarButtonStyle.PushButton, NOAMP(My.Resources.ResourceManager.GetString("str" + CStr(105))), enmToolbarIcons.tbHelp)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Late-bound under Option Strict Off: PropBag only needs a WriteProperty method taking a name,
    ''' a value and a default, here True.
    ''' </summary>
    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        PropBag.WriteProperty("MainView", MainView, True)
    End Sub

#Region "Eventargs"


    ''' <summary>
    ''' Event argument types expose public fields that are set once in their constructors.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("GotoURLEventArgs_NET.GotoURLEventArgs")> Public NotInheritable Class GotoURLEventArgs
        Inherits EventArgs
        Public sURL As String

        Public Sub New(ByVal sURL As String)
            Me.sURL = sURL
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("ChangeViewEventArgs_NET.ChangeViewEventArgs")> Public NotInheritable Class ChangeViewEventArgs
        Inherits EventArgs
        Public NewVal As System.Windows.Forms.View

        Public Sub New(ByVal NewVal As System.Windows.Forms.View)
            Me.NewVal = NewVal
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("NewItemSelectedEventArgs_NET.NewItemSelectedEventArgs")> Public NotInheritable Class NewItemSelectedEventArgs
        Inherits EventArgs
        Public refItem As INode

        Public Sub New(ByVal refItem As INode)
            Me.refItem = refItem
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs
        Public refItem As INode
        ''' <summary>
        ''' Holds an enmDoActions value passed as an Integer.
        ''' </summary>
        Public dwAction As Integer

        Public Sub New(ByVal refItem As INode, ByVal dwAction As Integer)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class
#End Region

End Class
