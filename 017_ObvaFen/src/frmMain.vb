' Hosts the main window, which holds a tree (ctlTreeView), a content view (ctlMainView), a toolbar
' (tlbMain), menus and a status bar (barMain), and routes their events to the Velvotro desktop
' model. Tree selections go through SetViewRoot, which sets the status panels, the caption and the
' content view, and then calls SetViewItem, which enables menu entries from the current item's
' connection and security level. Most menu clicks and all toolbar, tree and view item actions
' funnel into LocalAction. LocalAction resolves the node and either handles navigation and
' selection itself or passes the action to GlobalAction. Construction runs MainStart,
' InitializeComponent and InitializeForm in that order, then Load creates the licence objects,
' which ApplicationClosed later tries to unlock.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports System.IO
Imports TenderList
Imports Velvotro
Imports Velvotro.Enums
Imports SolveRa
Imports Utility
Imports System.Diagnostics
Imports VelvotroIndexer
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Partial Class frmMain
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Marked Conditional DEBUG, so calls to it are left out of builds that do not define DEBUG;
    ''' when present it writes at INFO level through WriteLog.
    ''' </summary>
    <Conditional("DEBUG")>
    Private Sub LogMessage(msg As String)
        WriteLog(msg, Enums.enmLogGroup.INFO)
    End Sub

	Dim mAction As String
	Const SW_SHOWNORMAL As Short = 1
	Dim mCount As Integer
	Dim mInitMode As Boolean
    Dim fs As FileInfo
    Dim colMessageChecked As New Collection
''' <summary>
''' Handed as XMLExternalLocation to the message form opened from barMain_NewMessageSelected.
''' </summary>
Dim colXMLExternalLocations As New Collection
''' <summary>
''' Assigned only at the end of a successful constructor, so DefaultInstance returns Nothing until
''' then, and stays Nothing if startup threw.
''' </summary>
Private Shared mInstance As frmMain
	
    ''' <summary>
    ''' Created in frmMain_Load rather than the constructor, which is why ApplicationClosed checks
    ''' it for Nothing before use.
    ''' </summary>
    Private mBPasLicens As SolveRa.BPasLicens
    ''' <summary>
    ''' Licence identification form; its LicenseFailed event shuts the whole application down
    ''' through licenseFailure.
    ''' </summary>
    Private mLicenseIdForm As frmLicenseIdBPas
	
	Public Event ItemAction(ByVal refItem As NodeLib.INode, ByVal dwAction As Integer)

    ''' <summary>
    ''' Backing field for SearchManager; DisplaySearchPanelResult dereferences it, so it must be
    ''' assigned before a search event is handled.
    ''' </summary>
    Private mSearchManager As VelvotroIndexer.SearchManager = Nothing
	
	Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
	
	''' <summary>
	''' Registers the unhandled-exception handler before anything else, so failures later at run
	''' time are logged and shown. The init steps depend on their order: InitializeComponent must
	''' create the controls before InitializeForm configures them.
	''' </summary>
	Sub New()
        ' The thread is terminated when at least one of the foreground
        ' threads terminates. Therefore we attach a handler to the
        ' thread.
        AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf MyHandler


		Try
			MainStart(Me)
            WriteLog("MainStart end", False)
            InitializeComponent()
            WriteLog("InitializeComponent end", False)
            InitializeForm()
            WriteLog("InitializeForm end", False)

            mInstance = Me
        Catch ex As Exception
			'=== Log error =================================
			WriteLog(ex.ToString(), Enums.enmLogGroup.ERROR)
            ' The error is shown twice: first the raw text, then a resource message with %1
            ' replaced by the log file path. It is then rethrown wrapped with an empty message, so
            ' the inner exception carries the detail.
            MessageBox.Show(ex.ToString())

            MessageBox.Show(My.Resources.RES_ERROR_OCURRED_DURING_START.Replace("%1", GetLogFile()))
            Throw New System.Exception("", ex)
        End Try
    End Sub

    ''' <summary>
    ''' AppDomain.UnhandledException handler: casts ExceptionObject to Exception, logs and shows it
    ''' the same way the constructor does, then calls ApplicationClosed to try to release the
    ''' licence.
    ''' </summary>
    Public Sub MyHandler(ByVal sender As Object, _
                         ByVal args As UnhandledExceptionEventArgs)
        Dim ex As Exception = CType(args.ExceptionObject, Exception)
        WriteLog(ex.ToString(), Enums.enmLogGroup.ERROR)
        MessageBox.Show(ex.ToString())

        MessageBox.Show(My.Resources.RES_ERROR_OCURRED_DURING_START.Replace("%1", GetLogFile()))
        ApplicationClosed()
    End Sub

	''' <summary>
	''' Returns the instance stored by the constructor; it is Nothing before construction completes.
	''' </summary>
	Shared ReadOnly Property DefaultInstance As frmMain
		Get
			Return mInstance
		End Get
	End Property
	
	
	''' <summary>
	''' Makes a node chosen in the tree the root of the window. The node type picks the status-panel
	''' text and the caption, then menus and the content view are updated. tlbMain.CanChangeView
	''' ends True only for a Project. For a Project the content view is left as it is, so filter
	''' only matters for other node types.
	''' </summary>
	Private Sub SetViewRoot(ByVal refItem As NodeLib.INode, Optional filter As ctlFolders.ShowNodeFilter = Nothing)
		Dim bCanChangeView As Boolean
		Dim bIsProject As Boolean
		Dim mDatabase As Database
		Dim mProject As Project
		Dim mURL As URL
		
		' This starting value is overwritten by every branch of the Select below.
		bCanChangeView = tlbMain.CanChangeView
		
		barMain.SetInitMode(True)
		Select Case True
			Case refItem Is Nothing
				bCanChangeView = False
				' Panel writes are skipped while the status bar has no panels yet.
				If barMain.PanelCount > 0 Then
					barMain.ChangePanelDisplay(1, "", System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
					barMain.ChangePanelDisplay(2, "", System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
				End If
			' The Desktop node is swapped for a URL node with address MAIN, so refItem now holds
			' that URL for SetViewItem and the content view below.
			Case TypeOf refItem Is Desktop
				bCanChangeView = False
				mURL = New URL
				mURL.Address = "MAIN"
				refItem = mURL
			Case TypeOf refItem Is Database
				bCanChangeView = False
				mDatabase = CType(refItem, Database)
				' A connected database shows the user's full name and profile, with its Name in
				' the caption; a disconnected one shows its Description instead.
				If mDatabase.Connected Then
					If barMain.PanelCount > 0 Then
						barMain.ChangePanelDisplay(1, "Navn på bruger: " & mDatabase.UserFullname, System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
						barMain.ChangePanelDisplay(2, "Brugerprofil: " & mDatabase.CurrentUser.SecurityLevelName, System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
					End If
					Me.Text = My.Application.Info.ProductName & " - " & "[" & mDatabase.Name & "]"
				Else
					If barMain.PanelCount > 0 Then
						barMain.ChangePanelDisplay(1, "Ikke tilsluttet", System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
						barMain.ChangePanelDisplay(2, "", System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
					End If
					Me.Text = My.Application.Info.ProductName & " - " & "[" & mDatabase.Description & "]"
				End If
			' For a project the user name comes from the owning database and the profile from
			' ProjectUser; bIsProject keeps the content view untouched below.
			Case TypeOf refItem Is Project
				bCanChangeView = True
				mProject = CType(refItem, Project)
				
				If barMain.PanelCount > 0 Then
					barMain.ChangePanelDisplay(1, "Navn på bruger: " & mProject.DataBase.UserFullname, System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
					barMain.ChangePanelDisplay(2, "Brugerprofil: " & mProject.ProjectUser.SecurityLevelName, System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
				End If
				Me.Text = My.Application.Info.ProductName & " - " & "[" & mProject.ProjectName & "]"
				
				bIsProject = True
			Case Else
				bCanChangeView = False
				If barMain.PanelCount > 0 Then
					barMain.ChangePanelDisplay(1, "", System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
					barMain.ChangePanelDisplay(2, "", System.Drawing.ContentAlignment.MiddleLeft, Nothing, 0)
				End If
				Me.Text = My.Application.Info.ProductName
		End Select
		barMain.SetInitMode(False)
		
		
		' Menus are refreshed for the possibly substituted node before the view flag is applied to
		' the toolbar.
		SetViewItem(refitem)
		tlbMain.CanChangeView = bCanChangeView
		
		If Not bIsProject Then
            ctlMainView(Nothing, filter) = refItem
		End If
    End Sub
	''' <summary>
	''' Makes refItem the toolbar's current item and enables menu entries from the GUI object the
	''' toolbar then exposes. For a connected database, a UserSecurityLevel above 0 enables the two
	''' new-project entries and the password entry, and exactly 2 also enables security and internet
	''' sharing. For example, level 1 enables mnuDatabaseNew 0 and 1 and mnuDatabase 2, but not
	''' mnuDatabase 1 or 4. Without a connected database all of these are disabled and sharing is
	''' unchecked.
	''' </summary>
	Private Sub SetViewItem(ByVal refItem As NodeLib.INode)
		Dim i As Integer
		Dim mGUI As velvotro.GUI
		Dim mDatabase As Database
		
		tlbMain.CurrentItem = refItem
		
		mGUI = tlbMain.GUIObject
		
		If mGUI.EnableNewButton Then
			mnuFile.Item(0).Enabled = True
		Else
			mnuFile.Item(0).Enabled = False
		End If
		mnuEdit.Item(1).Enabled = mGUI.CanCopy
		mnuEdit.Item(2).Enabled = mGUI.CanPaste
		mnuEdit.Item(4).Enabled = mGUI.CanDelete
		mnuEdit.Item(8).Enabled = mGUI.CanView
		
		
		If Not mGUI.CurrentDatabase Is Nothing And mGUI.Connected Then
			mDatabase = mGUI.CurrentDatabase
			mnuDatabaseNew.Item(0).Enabled = CBool(mDatabase.UserSecurityLevel > 0)
			mnuDatabaseNew.Item(1).Enabled = CBool(mDatabase.UserSecurityLevel > 0)
			mnuDatabase.Item(1).Enabled = CBool(mDatabase.UserSecurityLevel = 2)
			mnuDatabase.Item(2).Enabled = CBool(mDatabase.UserSecurityLevel > 0)
			
			mnuDatabase.Item(4).Enabled = CBool(mDatabase.UserSecurityLevel = 2)
            mnuDatabase.Item(4).Checked = mDatabase.InternetShared
			mnuDatabase.Item(6).Enabled = True
			
			mDatabase = Nothing
		Else
            mnuDatabaseNew.Item(0).Enabled = False
            mnuDatabaseNew.Item(1).Enabled = False
            mnuDatabase.Item(1).Enabled = False
            mnuDatabase.Item(2).Enabled = False
            mnuDatabase.Item(4).Enabled = False
            mnuDatabase.Item(4).Checked = False
			mnuDatabase.Item(6).Enabled = False
		End If
		If Not mGUI.CurrentProject Is Nothing Then
			Dim myProject As Project = mGUI.CurrentProject
			
			' Index 4 of mnuProjectNew is skipped in both loops; the other entries are enabled
			' unless the project user is READ_ONLY.
			For i = 0 To 6
				If i <> 4 Then
                    mnuProjectNew.Item(i).Enabled = CBool(myProject.ProjectUser.SecurityLevel <> KernelData.Enums.enmAccessCredentials.READ_ONLY)
				End If
			Next 
            ' Security and internet sharing need MANAGE; the check mark mirrors InternetShared
            ' whether or not the entry is enabled.
            mnuProject.Item(2).Enabled = CBool(myProject.ProjectUser.securitylevel = KernelData.Enums.enmAccessCredentials.MANAGE)
            mnuProject.Item(4).Enabled = CBool(myProject.ProjectUser.securitylevel = KernelData.Enums.enmAccessCredentials.MANAGE)
            mnuProject.Item(4).Checked = myProject.InternetShared
            mnuProject.Item(6).Enabled = True

			myProject = Nothing
		Else
			For i = 0 To 6
				If i <> 4 Then
                    mnuProjectNew.Item(i).Enabled = False
				End If
			Next 
			mnuProject.Item(2).Enabled = False
            mnuProject.Item(4).Enabled = False
            mnuProject.Item(4).Checked = False
			mnuProject.Item(6).Enabled = False
		End If
	End Sub
	
	Private Sub barMain_NewMessageSelected()
        Dim frmMessage As Object
		frmMessage.ExtID = barMain.ExtID
		frmMessage.XMLExternalLocation = colXMLExternalLocations
		frmMessage.Show(VB6.FormShowConstants.Modal)
	End Sub
	
	
	''' <summary>
	''' Resolves the URL's FullAddress to a location through the desktop and shows it as the new
	''' view root; tlbMain_GotoURL reaches the same path.
	''' </summary>
	Private Sub ctlBrowseAddress_AddressSelected(ByVal refURL As Velvotro.URL)
		Dim refLocation As Location
		
		refLocation = Desktop.DefaultInstance.BrowseLocation(refURL.FullAddress)
		SetViewRoot(refLocation)
	End Sub
	
	Private Sub ctlMainView_BrowseModeChanged(ByVal sender As Object, ByVal eventArgs As ctlView.BrowseModeChangedEventArgs) Handles ctlMainView.BrowseModeChanged
		' Keeps the toolbar's web mode in step with the content view's browse mode.
		tlbMain.WebMode = eventArgs.BrowseMode
	End Sub
	
	
	''' <summary>
	''' Dropped files are added only when a project is current; otherwise the drop is ignored. Node
	''' names are copied from the 1-based Nodes list into a Collection for Project.AddFiles, and any
	''' exception is shown through SHOWALERT.
	''' </summary>
	Private Sub ctlMainView_FilesDropped(ByVal sender As Object, ByVal args As ctlView.FilesDroppedEventArgs) Handles ctlMainView.FilesDropped
	Dim refDroppedFiles As NodeLib.Nodes = args.refDroppedFiles
	Dim i As Integer
    Dim refFiles As Collection
    Dim refProject As Project
Try
        refProject = tlbMain.GUIObject.CurrentProject
        If Not refProject Is Nothing Then
            refFiles = New Collection
            For i = 1 To refDroppedFiles.Count
                refFiles.Add(refDroppedFiles.Item(i).Name)
            Next i

            Cursor = Cursors.WaitCursor
            refProject.AddFiles(refFiles)
            Cursor = Cursors.Default
        End If
    Catch ex As Exception
        SHOWALERT(ex)
    End Try

End Sub
	
	Private Sub ctlMainView_ItemAction(ByVal sender As Object, ByVal args As ctlView.ItemActionEventArgs) Handles ctlMainView.ItemAction
        ' Copy and paste raised by the view are not forwarded here; the Edit menu sends those
        ' codes through LocalAction instead.
        If args.dwAction <> enmVelvotroFunctions.COPY_24 And args.dwAction <> enmVelvotroFunctions.PASTE_26 Then
            LocalAction(args.refItem, args.dwAction)
        End If

    End Sub
	
	''' <summary>
	''' Only updates the current item and the menus; unlike a tree selection it does not change the
	''' view root.
	''' </summary>
	Private Sub ctlMainView_ItemSelected(ByVal sender As Object, ByVal refItem As ctlView.ItemSelectedEventArgs) Handles ctlMainView.ItemSelected
		tlbMain.CurrentItem = refItem.refItem
		SetViewItem(refItem.RefItem)
	End Sub
	
	
	Private Sub ctlMainView_NavigationChanged(ByVal CanGoBack As Boolean, ByVal CanGoForward As Boolean) Handles ctlMainView.NavigationChanged
		tlbMain.CanGoBack = CanGoBack
		tlbMain.CanGoForward = CanGoForward
	End Sub
	
	Private Sub ctlMainView_PasteRequest()
		LocalAction(tlbMain.CurrentItem, CShort(False))
	End Sub


    ''' <summary>
    ''' The view's busy signals reuse the desktop process handlers, which set the wait cursor and
    ''' start or stop the spinner.
    ''' </summary>
    Private Sub ctlMainView_StartDistractor(ByVal sender As Object, ByVal e As EventArgs) Handles ctlMainView.StartDistractor
        mDesktop_ProcessStarted()
    End Sub

    Private Sub ctlMainView_StopDistractor(ByVal sender As Object, ByVal e As EventArgs) Handles ctlMainView.StopDistractor
        mDesktop_ProcessEnded()
    End Sub
	
	'UPGRADE_WARNING: Event ctlMainView.URLEvent may fire when initializing form. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F139037-234F-4DDA-BA1C-40A7CA53FD7A"'
	Private Sub ctlMainView_URLEvent(ByVal sender As Object, ByVal eventArgs As ctlView.URLEventEventArgs) Handles ctlMainView.URLEvent
		' Maps keyword URLs raised by the content view to actions; unknown keywords fall through
		' and do nothing. DATABASES selects My Computer in the tree.
		Dim strURL As String = eventArgs.strURL
		Select Case strURL
			Case "DATABASES"
				ctlTreeView.SelectedItem = Desktop.DefaultInstance.MyComputer
			Case "NEWDATABASE"
                frmDatabaseSelect.Show()
            ' The WWW keywords open external pages through Utility.Shell.Open.
            Case "WWWLUDOC"
                Utility.Shell.Open("http://www.vendor-dk.example")
            Case "WWWBPS"
                Utility.Shell.Open("http://www.standards-dk.example")
            Case "WWWBYGGEPORTALEN"
                Utility.Shell.Open("http://www.buildportal-dk.example")

			Case "BPSDATABASES"

				' BPSDATABASES navigates to the settings' DefaultWeb address along the same path
				' as an address typed in the toolbar.
				tlbMain_GotoURL(Nothing, New ctlToolbar.GotoURLEventArgs(Desktop.DefaultInstance.Settings.DefaultWeb))
			Case "SETTINGS"
				' SETTINGS edits the desktop's settings through the common action dispatcher.
				LocalAction(Desktop.DefaultInstance, enmVelvotroFunctions.EDIT_SETTINGS_44)
			Case "HELP"
                Utility.Shell.Open("http://support.vendor.example/")
        End Select
    End Sub
	
	'UPGRADE_WARNING: Event ctlSpinner.Click may fire when initializing form. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F139037-234F-4DDA-BA1C-40A7CA53FD7A"'
	Private Sub ctlSpinner_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		frmAbout.ShowDialog()
	End Sub
	
    Private Sub SplitViewChanged(show As Boolean)
        ' Hooked to Settings.SplitViewChanged in frmMain_Load; rebinds the tree to the desktop
        ' with the new split flag.
        ctlTreeView.SetDesktop(Desktop.DefaultInstance, show)
    End Sub

    Private Sub ctlTreeView_ShowSplit(ByRef show As Boolean) Handles ctlTreeView.ShowSplit
        ' The tree asks through this ByRef argument whether to show its split view, and gets
        ' Settings.SplitView back.
        show = Desktop.DefaultInstance.Settings.SplitView
    End Sub

	'===
	'=== Local: ctlTreeView_FilesDropped
	'===
	Private Sub ctlTreeView_FilesDropped(ByVal sender As Object, ByVal args As ctlTreeView.FilesDroppedEventArgs) Handles ctlTreeView.FilesDropped
		Dim refFiles As New Collection
		' FileDrop data is an array of path strings, copied into a Collection because AddFiles
		' takes one. The target project comes from the event args, not from the toolbar's current
		' project.
		Dim dropFiles As Array = args.refFiles.GetData("FileDrop", False)

		' Iterate over all objects in the list.
		For	Each fileName As Object in dropFiles
			refFiles.Add(fileName)
	    Next

		Cursor = Cursors.WaitCursor
        args.refProject.AddFiles(refFiles)
		Cursor = Cursors.Default
	End Sub

	
	Private Sub ctlTreeView_ItemAction(ByVal sender As Object, ByVal dwAction As ctlTreeView.ItemActionEventArgs) Handles ctlTreeView.ItemAction
		LocalAction(dwAction.refItem, dwAction.dwAction)
	End Sub
	
	'UPGRADE_WARNING: Event ctlTreeView.ItemSelected may fire when initializing form. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F139037-234F-4DDA-BA1C-40A7CA53FD7A"'

    Private Sub ctlTreeView_ItemSelected(ByVal sender As Object, ByVal e As ctlTreeView.ItemSelectedEventArgs, ByVal filter As ctlFolders.ShowNodeFilter) Handles ctlTreeView.ItemSelected
        ' Ignored while InitializeForm runs (mInitMode True), so selection events raised while the
        ' tree is set up do not rebuild the view.
        If mInitMode = False Then
            SetViewRoot(e.refItem, filter)
        End If
    End Sub
	
	
	''' <summary>
	''' Loads menu captions from resource strings keyed as str followed by a number.
	''' ResourceManager.GetString returns Nothing for a missing key. Indices not set here keep their
	''' designer text, and the licence-lock entry gets fixed text.
	''' </summary>
	Private Sub SetLanguage()
        ' The integer 149 is concatenated into the key str149, the same form as the quoted numbers
        ' below.
        mnuMain(0).Text = My.Resources.ResourceManager.GetString("str" & 149)
        mnuMain(1).Text = My.Resources.ResourceManager.GetString("str" & "120")
        mnuMain(2).Text = My.Resources.ResourceManager.GetString("str" & "115")
        mnuMain(3).Text = My.Resources.ResourceManager.GetString("str" & "109")
        mnuMain(4).Text = My.Resources.ResourceManager.GetString("str" & "150")
        mnuMain(5).Text = My.Resources.ResourceManager.GetString("str" & "105")
        mnuFile(0).Text = My.Resources.ResourceManager.GetString("str" & "119") & "..."
        mnuFile(1).Text = My.Resources.ResourceManager.GetString("str" & "151") & "..."
        mnuFile(6).Text = My.Resources.ResourceManager.GetString("str" & "152")
        mnuEdit(1).Text = My.Resources.ResourceManager.GetString("str" & "153")
        mnuEdit(2).Text = My.Resources.ResourceManager.GetString("str" & "363")
        mnuEdit(4).Text = My.Resources.ResourceManager.GetString("str" & "154")
        mnuEdit(6).Text = My.Resources.ResourceManager.GetString("str" & "155")
        mnuEdit(8).Text = My.Resources.ResourceManager.GetString("str" & "156")
        mnuDatabase(0).Text = My.Resources.ResourceManager.GetString("str" & "119")
        mnuDatabase(1).Text = My.Resources.ResourceManager.GetString("str" & "157") & "..."
        mnuDatabase(2).Text = My.Resources.ResourceManager.GetString("str" & "158") & "..."
        mnuDatabase(4).Text = My.Resources.ResourceManager.GetString("str" & "159")
        mnuProject(0).Text = My.Resources.ResourceManager.GetString("str" & "119")
        mnuProject(2).Text = My.Resources.ResourceManager.GetString("str" & "157")
        mnuProject(4).Text = My.Resources.ResourceManager.GetString("str" & "159")
        mnuTools(0).Text = My.Resources.ResourceManager.GetString("str" & "160")
        mnuTools(2).Text = My.Resources.ResourceManager.GetString("str" & "161")
        mnuTools(4).Text = "Lås licens"
        mnuHelp(0).Text = My.Resources.ResourceManager.GetString("str" & "162")
        mnuHelp(1).Text = My.Resources.ResourceManager.GetString("str" & "163")
        mnuHelp(2).Text = My.Resources.ResourceManager.GetString("str" & "164")
        mnuHelp(5).Text = My.Resources.ResourceManager.GetString("str" & "166")
        mnuHelp(7).Text = My.Resources.ResourceManager.GetString("str" & "107") & " " & My.Application.Info.ProductName
        mnuDatabaseNew(0).Text = My.Resources.ResourceManager.GetString("str" & "109")
        mnuDatabaseNew(1).Text = My.Resources.ResourceManager.GetString("str" & "167")
        mnuProjectNew(0).Text = My.Resources.ResourceManager.GetString("str" & "168")
        mnuProjectNew(1).Text = My.Resources.ResourceManager.GetString("str" & "169")
        mnuProjectNew(2).Text = My.Resources.ResourceManager.GetString("str" & "170")
        mnuProjectNew(3).Text = My.Resources.ResourceManager.GetString("str" & "171")
        mnuProjectNew(5).Text = My.Resources.ResourceManager.GetString("str" & "173")
        mnuProjectNew(6).Text = My.Resources.ResourceManager.GetString("str" & "172")
    End Sub
	
	''' <summary>
	''' Runs inside the constructor after InitializeComponent. Builds three status panels, applies
	''' the captions and sizes the window to the screen. Then binds the tree to the desktop, drives
	''' the splash to 100 and closes it, and finally shows either the message of the day or the
	''' desktop root. mInitMode stays True from the start until the tree is bound, which suppresses
	''' ctlTreeView_ItemSelected.
	''' </summary>
	Private Sub InitializeForm()
		Dim DateToday As String

        WriteLog("frmMain_Load (Splash Progressbar 80%) (mInitMode = True)")
		mInitMode = True
		
		'=====================================================================
        WriteLog("frmMain_Load (Splash Progressbar 80%) (Set gDesktop._TXTextControl = _TXTextControl)")
		'======================================================================

        WriteLog("frmMain_Load (Splash Progressbar 80%) (Setup barMain)")
		' Status bar holds a ready panel, an empty one and the date; SetViewRoot later rewrites
		' panels 1 and 2 with user and profile text.
		With barMain
			.XPLook = False
			.Margin(PrinoDex.LDBar.MarginPositions.LEFT_MARGIN) = 1
			.Margin(PrinoDex.LDBar.MarginPositions.TOP_MARGIN) = 1
			.Margin(PrinoDex.LDBar.MarginPositions.BOTTOM_MARGIN) = 1
			.Margin(PrinoDex.LDBar.MarginPositions.RIGHT_MARGIN) = 1
			' The system colour (Mono's FromOle does not map it), so the border follows the theme.
			.BorderColor = System.Drawing.SystemColors.ControlDark
			.NewPanel("Klar", System.Drawing.ContentAlignment.MiddleLeft, True, 200, 200)
			.NewPanel("", System.Drawing.ContentAlignment.MiddleLeft, True, 200, 200)
			.NewPanel(VB6.Format(Today, "General Date"),  System.Drawing.ContentAlignment.MiddleCenter, False, 120, 120)
			.ShowMessage = False
		End With

        WriteLog("frmMain_Load (Splash Progressbar 80%) (gfrmSplash.Show vbModeless, frmMain)")
        gfrmSplash.Show()
		
		Call gfrmSplash.SetProgress(90)
        WriteLog("frmMain_Load (Splash Progressbar 90%) (Call Form_Resize)")
		
        WriteLog("frmMain_Load (Splash Progressbar 90%) (Call SetLanguage)")
		Call SetLanguage()

        WriteLog("frmMain_Load (Splash Progressbar 90%) (Center Form)")
		' Converts screen width and height from pixels to twips and back, so the window covers the
		' primary screen from the origin; a 1920x1080 screen gives a 1920x1080 window at 0,0.
		SetBounds(0, 0, CInt(VB6.TwipsToPixelsX((System.Math.Abs(VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width))))), CInt(VB6.TwipsToPixelsY((System.Math.Abs(VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height))))))

        WriteLog("frmMain_Load (Splash Progressbar 90%) (Setup caption name)")
		' Lower-case product name until a selected node sets a fuller caption.
		Me.Text = LCase(My.Application.Info.ProductName)
		
		'=== Init splitview
        WriteLog("frmMain_Load (Splash Progressbar 90%) (Init tree control)")
        ' Split view starts off here; SplitViewChanged applies later changes to the setting.
        ctlTreeView.SetDesktop(Desktop.DefaultInstance, False)

        WriteLog("frmMain_Load (Splash Progressbar 100%) (Terminate Splashscreen)")
        gfrmSplash.SetProgress(100)
        gfrmSplash.Terminate()
        WriteLog("frmMain_Load (Splash Progressbar 100%) (InitMode = False)")
        mInitMode = False
		
        WriteLog("frmMain_Load (Splash Progressbar 100%) (ctlBrowseAddress.SetDesktop mDesktop)")
        WriteLog("frmMain_Load (Splash Progressbar 100%) (gDesktop.Settings.CheckMOTD)")
        ' Exactly one of the two branches sets the first view root.
        If Desktop.DefaultInstance.Settings.CheckMOTD = True Then
            WriteLog("frmMain_Load (Splash Progressbar 100%) (ShowMessageofTheDay)")
            ShowMessageofTheDay()
        Else
            WriteLog("frmMain_Load (Splash Progressbar 100%) (SetViewRoot gDesktop)")
            SetViewRoot(Desktop.DefaultInstance)
        End If
		
		
        WriteLog("frmMain_Load (Splash Progressbar 100%) (Check Dongle presence and activation)")
		' Failures in timer and event-handler setup are only logged, and startup continues.
		Try
			' Temp output to notify user of agent enabled connections to server
			Timer_Renamed.Enabled = True
            Timer_Renamed.Interval = Desktop.DefaultInstance.Settings.MessageAgentInterval

            WriteLog("frmMain_Load (Splash Progressbar 100%) (frmMain_Load DONE!)")

			With frmEventHandler.DefaultInstance
				.Text = "LC_EventHandler1"
			End With
		Catch ex As Exception
            WriteLog(ex.ToString())

		End Try

        ' Height / 2 is a Double that VB rounds to even when stored as an Integer, so a height of
        ' 301 gives 150 and 303 gives 152.
        Me.ctlTreeView.SplitContainer1.SplitterDistance = Me.ctlTreeView.Height / 2

    End Sub
	''' <summary>
	''' Once the main window has closed, shows the exit form and tells the desktop to quit.
	''' </summary>
	Public Sub frmMain_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        frmExit.Show()

        Desktop.DefaultInstance.Quit()

    End Sub
	
	Private Sub mDesktop_ProcessEnded()
		' Paired with mDesktop_ProcessStarted: the default cursor comes back and the spinner
		' stops.
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ctlSpinner.StopSpin()
	End Sub
	
	Private Sub mDesktop_ProcessStarted()
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		ctlSpinner.StartSpin()
	End Sub
	
	Private Sub mDesktop_TreeNodeSelected(ByVal refItem As NodeLib.INode)
		' Lets desktop code move the tree selection to a node.
		ctlTreeView.SelectedItem = refItem
	End Sub
	
    ''' <summary>
    ''' The clicked index comes from the menu control array. Index 4 toggles sharing: a shared
    ''' database gets DATABASE_INTERNET_40 and an unshared one PROJECT_INTERNET_41. The check mark
    ''' is then reread from InternetShared. Index 6 calls GlobalAction directly, bypassing
    ''' LocalAction.
    ''' </summary>
    Sub mnuDatabase_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuDatabase.Click
        Dim intIndex As Short = mnuDatabase.GetIndex(eventSender)

        With tlbMain.GUIObject
            Select Case intIndex
                Case 1 'DATABASE_SECURITY_38
                    LocalAction(.CurrentDatabase, CInt(enmVelvotroFunctions.DATABASE_SECURITY_38))

                Case 2 'DATABASE_PASSWORD_39
                    LocalAction(.CurrentDatabase, CInt(enmVelvotroFunctions.DATABASE_PASSWORD_39))

                Case 4 'DATABASE_INTERNET_40
                    If .CurrentDatabase.InternetShared Then
                        LocalAction(.CurrentDatabase, CInt(enmVelvotroFunctions.DATABASE_INTERNET_40))
                    Else
                        LocalAction(.CurrentDatabase, CInt(enmVelvotroFunctions.PROJECT_INTERNET_41))
                    End If
                    mnuDatabase.Item(4).Checked = .CurrentDatabase.InternetShared

                Case 6 'DATABASE_SETTING_44
                    GlobalAction(.CurrentDatabase, enmVelvotroFunctions.EDIT_SETTINGS_44)
            End Select
        End With
    End Sub
	
	''' <summary>
	''' Creates a project of kind 0 or 1 in the current database and opens its form. SetViewItem
	''' enables these entries only for a connected database at security level above 0.
	''' </summary>
	Sub mnuDatabaseNew_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuDatabaseNew.Click
        Dim intIndex As Short = mnuDatabaseNew.GetIndex(eventSender)


        Select Case intIndex
            Case 0
                ShowEntityForm(tlbMain.GUIObject.CurrentDatabase.CreateProject(0), False)
            Case 1
                ShowEntityForm(tlbMain.GUIObject.CurrentDatabase.CreateProject(1), False)
        End Select
    End Sub
	
    ''' <summary>
    ''' New, Open and Purge act on the toolbar's current item; index 6 closes the form, which leads
    ''' to frmMain_FormClosed.
    ''' </summary>
    Sub mnuFile_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuFile.Click


        Dim intIndex As Short = mnuFile.GetIndex(eventSender)

        Select Case intIndex
            Case 0
                LocalAction(tlbMain.CurrentItem, enmVelvotroFunctions.NEW_1)
            Case 1
                LocalAction(tlbMain.CurrentItem, enmVelvotroFunctions.OPEN_15)
            Case 4
                LocalAction(tlbMain.CurrentItem, enmVelvotroFunctions.PURGE_27)
            Case 6
                Me.Close()
        End Select
    End Sub
	
    ''' <summary>
    ''' Index 6 selects everything in the content view without going through LocalAction.
    ''' </summary>
    Sub mnuEdit_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEdit.Click


        Dim intIndex As Short = mnuEdit.GetIndex(eventSender)


        Select Case intIndex
            Case 1
                LocalAction(tlbMain.CurrentItem, enmVelvotroFunctions.COPY_24)
            Case 2
                LocalAction(tlbMain.CurrentItem, enmVelvotroFunctions.PASTE_26)
            Case 4
                LocalAction(tlbMain.CurrentItem, enmVelvotroFunctions.PURGE_27)
            Case 6
                Me.ctlMainView.SelectAll()
            Case 8
                LocalAction(tlbMain.CurrentItem, CInt(enmVelvotroFunctions.EDIT_SETTINGS_44))
        End Select
	End Sub
	
    ''' <summary>
    ''' Security (index 2) reuses DATABASE_SECURITY_38 on the project, and index 4 toggles sharing
    ''' with the same codes and check-mark reread as the database menu.
    ''' </summary>
    Sub mnuProject_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuProject.Click
        Dim intIndex As Short = mnuProject.GetIndex(eventSender)

        With tlbMain.GUIObject
            Dim refItem As Project = .CurrentProject
            Select Case intIndex
                Case 2
                    LocalAction(refItem, CInt(enmVelvotroFunctions.DATABASE_SECURITY_38))

                Case 4 'PROJECT_INTERNET_40
                    If refItem.InternetShared Then
                        LocalAction(refItem, CInt(enmVelvotroFunctions.DATABASE_INTERNET_40))
                    Else
                        LocalAction(refItem, CInt(enmVelvotroFunctions.PROJECT_INTERNET_41))
                    End If
                    mnuProject.Item(4).Checked = refItem.InternetShared

                Case 6
                    GlobalAction(refItem, enmVelvotroFunctions.EDIT_SETTINGS_44)
            End Select

        End With
    End Sub
	
	''' <summary>
	''' Creates a root entity of the type that matches the clicked index and opens its form.
	''' </summary>
	Sub mnuProjectNew_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuProjectNew.Click
        Dim intIndex As Short = mnuProjectNew.GetIndex(eventSender)
        Dim mEntity As IEntity = Nothing

        Select Case intIndex
            Case 0
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_BUILDINGPART")
            Case 1
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_DETAIL")
            Case 2
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_DOCUMENT")
            Case 3
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_CONTACT")
            Case 4
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_COMPANY")
            Case 5
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_ROOM")
            Case 6
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_FILE")
                Dim selectedFile As String
                ' For a file entity the user picks a file first; on cancel the method returns
                ' without opening the entity's form.
                If cmdlg_OpenFile(CInt(frmNew.Handle), CurDir(), "All files (*.*)|*.*", selectedFile) Then
                    Dim fileObject = CType(mEntity, FileObject)
                    fileObject.InitFromFileName(selectedFile)
                Else
                    Exit Sub
                End If
            Case 7
                mEntity = tlbMain.GUIObject.CurrentProject.CreateRootEntity("ET_WORK")

        End Select

        If Not mEntity Is Nothing Then
            ShowEntityForm(mEntity, False)
        End If
	End Sub

	''' <summary>
	''' Shows CommonDialog1Open with the trimmed filter and returns the chosen file name; on cancel
	''' the name variable is never assigned.
	''' </summary>
	Private Function MACRO_OPENFILE(Optional ByVal strFilter As String = "") As String
		Dim strlocBPasLicens As String
		Dim dlg As OpenFileDialog
		'===
	
		On Error GoTo EH
		
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		strFilter = Trim(strFilter)
		
		dlg = CommonDialog1Open
		dlg.Filter = strFilter
        
		Cursor.Current = Cursors.Default
		
        
		If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
			strlocBPasLicens = dlg.FileName
		End If
		
		dlg = Nothing
		Return strlocBPasLicens
' On any runtime error control jumps here, restores the cursor and returns an empty string. The
' normal path returns before reaching this label.
EH: 
		
		Cursor.Current = Cursors.Default
		Return ""
		
	End Function
	
	
    ''' <summary>
    ''' Index 2 hands the desktop settings to the options form before showing it modally. Index 4
    ''' opens the licence-lock dialog on the licence created in frmMain_Load.
    ''' </summary>
    Sub mnuTools_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuTools.Click
        Dim intIndex As Short = mnuTools.GetIndex(eventSender)

        Select Case intIndex
            Case 0 'GLOBAL_SHOW_MESSAGES_51
                ShowMessageofTheDay()
            Case 2 'GLOBAL_SETTING_50
                frmOptions.DefaultInstance.Settings = Desktop.DefaultInstance.Settings
                frmOptions.DefaultInstance.ShowDialog(Me)
            Case 3
                frmRegister.Show()
            Case 4 'GLOBAL_LICENSE_LOCK
                Dim lockForm As New frmLicenseLock(mBPasLicens)
                lockForm.ShowDialog(Me)
            End Select
	End Sub
	
	Private Sub ShowMessageofTheDay()
        ' The message of the day is a URL node created by the desktop and shown as the view root.
        SetViewRoot(Desktop.DefaultInstance.CreateURL("http://news.buildportal-dk.example/motd/"))
    End Sub
	
	
	'UPGRADE_WARNING: Event mnuHelp.Click may fire when initializing form. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F139037-234F-4DDA-BA1C-40A7CA53FD7A"'
	Sub mnuHelp_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		' Indices 1 and 2 are matched but do nothing.
		Dim intIndex As Short = mnuHelp.GetIndex(eventSender)
        Select Case intIndex
            Case 0 'GLOBAL_HELP_SUPPORT_60
                Utility.Shell.Open("http://support.vendor.example/")
            Case 1 'GLOBAL_HELP_INDEX_61 'Not supported!
            Case 2 'GLOBAL_HELP_SEARCH_62 'Not supported
            Case 4 'GLOBAL_INTERNET_SUPPORT_64
                Utility.Shell.Open("http://www.vendor.example/support/")
            Case 5
                Utility.Shell.Open("http://www.vendor.example/")
            Case 7 'GLOBAL_HELP_ABOUT_67
                frmAbout.Show()
        End Select
    End Sub
	
	Private Sub tlbMain_GotoURL(ByVal sender As Object, ByVal args As ctlToolbar.GotoURLEventArgs) Handles tlbMain.GotoURL
		' Wraps the requested address in a URL node and reuses the address-bar path.
		Dim mURL As New URL
		
		mURL.Address = args.sURL
		
		ctlBrowseAddress_AddressSelected(mURL)
	End Sub
	
	Private Sub tlbMain_ItemAction(ByVal sender As Object, ByVal args As ctlToolbar.ItemActionEventArgs) Handles tlbMain.ItemAction
		' Toolbar actions go through the same dispatcher as menus and the tree.
		LocalAction(args.refItem, CInt(args.dwAction))
    End Sub

    Public Property SearchManager As VelvotroIndexer.SearchManager
        Get
            Return mSearchManager
        End Get
        Set(value As VelvotroIndexer.SearchManager)
            mSearchManager = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the search term through SearchManager and shows the results in the content view through
    ''' a SearchEntityToListViewTransformer. It takes the DisplaySearchEvent type that Button1_Click
    ''' raises.
    ''' </summary>
    Public Sub DisplaySearchPanelResult(eventObject As ObvaFen.DisplaySearchEvent)
        Dim transformer As Object = New SearchEntityToListViewTransformer("SearchPanelResult")
        ctlMainView(transformer, Nothing) = SearchManager.Search(eventObject.searchTerm)
    End Sub

    Public Sub DisplayProjectDblClick(eventObject As ObvaFen.DisplayProjectDblClickEvent)
        ' Shows the event's query in the content view with the same search-result transformer.
        Dim transformer As Object = New SearchEntityToListViewTransformer("SearchPanelResult")
        ctlMainView(transformer, Nothing) = eventObject.query
    End Sub

    ''' <summary>
    ''' Walks the enterprise tree twice. A counting visitor first totals what it visits, then the
    ''' real visitor writes the export, wrapped in a progress visitor that is given that count.
    ''' </summary>
    Public Sub StartTenderListExport(eventObject As TenderList.ExportStartRequestedEvent)
        Dim entrepriseIterator = New DefaultEntrepriseIterator()
        Dim visitorCounter = New EntrepriseVisitorCountImpl
        entrepriseIterator.Iterate(visitorCounter, eventObject.PrintSettings.EntrepriseNode)

        Dim visitor As EntrepriseVisitorImpl
        Try
            visitor = New EntrepriseVisitorImpl(eventObject.PrintSettings)
            entrepriseIterator.Iterate(New EntrepriseVisitorProgressImpl(visitor,
                                                                         eventObject.PrintSettings,
                                                                         visitorCounter.Counter), eventObject.PrintSettings.EntrepriseNode)
        Finally
            If visitor IsNot Nothing Then
                visitor.CloseSpreadSheetGenerator()
            End If
        End Try
    End Sub

    Public Sub DisplayAlert(ByVal eventObj As AlertEvent)
        MessageBox.Show(eventObj.message, "Advarsel", MessageBoxButtons.OK)
    End Sub

	''' <summary>
	''' Dispatches item actions coming from menus, toolbar, tree, view and the new-item popup.
	''' Inside a NodeTimer scope it resolves refItem through MACRO_GETITEM, then handles navigation,
	''' selection and connection follow-up here or passes the action to GlobalAction. Select Case
	''' runs only the first matching label, so codes handled earlier never reach the long list near
	''' the end; that list otherwise behaves like Case Else. Those codes are print preview, tender
	''' list and add to desktop.
	''' </summary>
	Public Sub LocalAction(ByRef refItem As NodeLib.INode, ByVal dwAction As enmVelvotroFunctions)
        
        Using nodeTimer As New NodeTimer

            Dim refDatabase As Database

            If frmSplash.Visible Then
                frmSplash.Close()
            End If

            ' refItem is ByRef, so the node returned by MACRO_GETITEM is also written back into
            ' the caller's variable. When it is Nothing the action is dropped, but for back, forward
            ' and help, which carry no item; the Using block still disposes the NodeTimer.
            refItem = MACRO_GETITEM(refItem)

            If refItem Is Nothing AndAlso dwAction <> enmVelvotroFunctions.BROWSE_BACK_18 AndAlso dwAction <> enmVelvotroFunctions.BROWSE_FORW_19 AndAlso dwAction <> enmVelvotroFunctions.HELP_SUPPORT_33 Then Exit Sub

            Select Case dwAction
                Case enmVelvotroFunctions.GOTO_ITEM_47
                    ctlMainView(Nothing, Nothing) = refItem

                Case enmVelvotroFunctions.SELECT_ITEM_2
                    ctlTreeView.SelectedItem = refItem

                Case enmVelvotroFunctions.OPEN_ITEM_3
                    GlobalAction(refItem, dwAction)

                Case enmVelvotroFunctions.NEW_1
                    GlobalAction(refItem, dwAction)

                Case enmVelvotroFunctions.SELECT_22
                    GlobalAction(refItem, dwAction)

                Case enmVelvotroFunctions.ADD_DESKTOP_46
                    ' The popup receives LocalAction as its callback, so the user's choice comes
                    ' back through this method.
                    frmNewPopup.DefaultInstance.ShowPopup(refItem, AddressOf LocalAction, Me)
                ' Both the start and end codes send INTERNET_START_8 to the core. On success, tree
                ' and toolbar move to the database's first project (Projects is 1-based), or to
                ' the database itself when it has none.
                Case enmVelvotroFunctions.INTERNET_START_8, enmVelvotroFunctions.INTERNET_END_9
                    ctlTreeView.ShowProgress = True

                    If GlobalAction(refItem, enmVelvotroFunctions.INTERNET_START_8) Then

                        Desktop.DefaultInstance.x_ProcessStart("Opdaterer projekttræet...", True)
                        If MACRO_ITEMDATABASE(refItem).Projects.Count > 0 Then
                            ctlTreeView.SelectedItem = MACRO_ITEMDATABASE(refItem).Projects.Item(1)
                            tlbMain.CurrentItem = MACRO_ITEMDATABASE(refItem).Projects.Item(1)
                        Else
                            ctlTreeView.SelectedItem = refItem
                            tlbMain.CurrentItem = refItem
                        End If

                    End If

                    ' The cast requires refItem to be a Database. Progress is completed and ended
                    ' whether or not the connection succeeded.
                    If Not CType(refItem, Database).IsFirstRemote Then
                        Desktop.DefaultInstance.RedrawItem_Renamed(refItem, False)
                    End If
                    Desktop.DefaultInstance.x_ProcessPercent(100)


                    Desktop.DefaultInstance.x_ProcessEnd(True)

                Case enmVelvotroFunctions.OFFLINE_WORK_10
                    ' A successful offline switch moves selection to My Computer.
                    If GlobalAction(refItem, enmVelvotroFunctions.OFFLINE_WORK_10) Then
                        '=== Local: pass to Core
                        ctlTreeView.SelectedItem = Desktop.DefaultInstance.MyComputer
                        tlbMain.CurrentItem = Desktop.DefaultInstance.MyComputer
                    Else
                        ' Left disconnected: the database stays the current item, shown in its new
                        ' state.
                        ctlTreeView.SelectedItem = refItem
                    End If

                Case enmVelvotroFunctions.PURGE_27
                    ' For a project, the owning database is looked up before the purge so the tree
                    ' can select it afterwards. Other node types are purged with no reselection.
                    If TypeOf refItem Is Project Then
                        refDatabase = MACRO_ITEMDATABASE(refItem)

                        If GlobalAction(refItem, enmVelvotroFunctions.PURGE_27) Then
                            ctlTreeView.SelectedItem = refDatabase
                        End If
                    Else
                        GlobalAction(refItem, dwAction)
                    End If

                Case enmVelvotroFunctions.COPY_24

                    '=== Local: pass to Core
                    Cursor.Current = Cursors.WaitCursor
                    ' Menus are refreshed after a successful copy, which re-reads CanPaste along
                    ' with the rest.
                    If GlobalAction(refItem, enmVelvotroFunctions.COPY_24) Then
                        SetViewItem(refItem)
                    End If

                    Cursor.Current = Cursors.Default

                Case enmVelvotroFunctions.BROWSE_BACK_18
                    ' Back, forward and help are the codes allowed to run with no resolved item.
                    ctlMainView.GoBack()
                Case enmVelvotroFunctions.BROWSE_FORW_19
                    ctlMainView.GoForward()
                Case enmVelvotroFunctions.HELP_SUPPORT_33
                    Utility.Shell.Open("http://support.vendor.example/")
                Case enmVelvotroFunctions.PRINT_PREVIEW_GUI_49
                    Call frmPrint.ShowPreview(refItem)

                Case enmVelvotroFunctions.EDIT_TENDERLIST_REPORT_60
                    ' The item must be an EnprepriseNode; the export settings are built from it
                    ' and passed to PrintManager with the shared EventManager.
                    PrintManager.StartUp(EventManager.DefaultInstance, New TenderListExportSettings(CType(refItem, EnprepriseNode)))

                Case enmVelvotroFunctions.GLOBAL_SETTING_50
                    frmOptions.DefaultInstance.Settings = Desktop.DefaultInstance.Settings
                    frmOptions.DefaultInstance.ShowDialog(Me)

                Case enmVelvotroFunctions.DATABASE_MESSAGE_55
                    GlobalAction(refItem, enmVelvotroFunctions.DATABASE_MESSAGE_55)

                Case enmVelvotroFunctions.BUILDING_NEW_56
                    GlobalAction(refItem, enmVelvotroFunctions.BUILDING_NEW_56)

                Case enmVelvotroFunctions.PROJECT_OFFER_57
                    '=== Local: pass to Core
                    GlobalAction(refItem, enmVelvotroFunctions.PROJECT_OFFER_57)


                Case enmVelvotroFunctions.DATABASE_OPEN_5, enmVelvotroFunctions.DATABASE_CLOSE_6, _
              enmVelvotroFunctions.DATABASE_DELETE_7, enmVelvotroFunctions.PROJECT_SECURITY_12, _
              enmVelvotroFunctions.PROJECT_PASSWORD_13, enmVelvotroFunctions.PROJECT_INTERNET_14, _
              enmVelvotroFunctions.OPEN_15, enmVelvotroFunctions.CLOSE_16, enmVelvotroFunctions.DELETE_17, _
              enmVelvotroFunctions.BROWSE_27, enmVelvotroFunctions.BROWSE_28, _
              enmVelvotroFunctions.BROWSE_21, enmVelvotroFunctions.BROWSE_22, enmVelvotroFunctions.PROJECT_TOOLS_29, _
              enmVelvotroFunctions.PROJECT_TOOLS_30, enmVelvotroFunctions.PRINT_GUI_31, enmVelvotroFunctions.PRINT_PREVIEW_GUI_49, _
              enmVelvotroFunctions.DATABASE_UPDATE_34, enmVelvotroFunctions.DISPLAY_RIGHTS_14, enmVelvotroFunctions.EDIT_SETTINGS_44, _
              enmVelvotroFunctions.BROWSE_36, enmVelvotroFunctions.BROWSE_37, enmVelvotroFunctions.DATABASE_SECURITY_38, _
              enmVelvotroFunctions.DATABASE_PASSWORD_39, enmVelvotroFunctions.DATABASE_INTERNET_40, enmVelvotroFunctions.PROJECT_INTERNET_41, _
              enmVelvotroFunctions.ZIP_DOCUMENTATION_42, enmVelvotroFunctions.UNZIP_DOCUMENTATION_43, enmVelvotroFunctions.EDIT_SETTINGS_44, _
              enmVelvotroFunctions.UPDATE_CHECK_45, enmVelvotroFunctions.ADD_DESKTOP_46, enmVelvotroFunctions.TIP_BROWSE_48, _
              enmVelvotroFunctions.EDIT_TENDERLIST_REPORT_60

                    GlobalAction(refItem, dwAction)

                Case Else
                    GlobalAction(refItem, dwAction)

            End Select

        End Using
    End Sub

	'UPGRADE_WARNING: Event ctlToolbar.NewItemSelected may fire when initializing form. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F139037-234F-4DDA-BA1C-40A7CA53FD7A"'
	Private Sub tlbMain_NewItemSelected(ByVal sender As Object, ByVal args As ctlToolbar.NewItemSelectedEventArgs) Handles tlbMain.NewItemSelected
		' Sets only the window caption. A resolved project shows its name with its database in
		' brackets, otherwise a database shows its name, otherwise just the product name. An
		' unresolved item gives the lower-case product name.
		Dim refDatabase As Database
		Dim refProject As Project
		Dim refItem As NodeLib.INode
		
		refItem = MACRO_GETITEM(args.refItem)
		If refItem Is Nothing Then
			Me.Text = LCase(My.Application.Info.ProductName)
			Exit Sub
		End If
		
		refProject = MACRO_ITEMPROJECT(refItem)
		If Not refProject Is Nothing Then
			Me.Text = My.Application.Info.ProductName & " - " & refProject.ProjectName & " [" & refProject.DataBase.Name & "]"
			Exit Sub
		End If
		
		refDatabase = MACRO_ITEMDATABASE(refItem)
		If Not refDatabase Is Nothing Then
			Me.Text = My.Application.Info.ProductName & " - " & "[" & refDatabase.Name & "]"
			Exit Sub
		End If

		Me.Text = My.Application.Info.ProductName
	End Sub

    ''' <summary>
    ''' Single point of running initializations.
    ''' </summary>
	'UPGRADE_WARNING: Event frmMain.Load may fire when initializing form. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F139037-234F-4DDA-BA1C-40A7CA53FD7A"'
	Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
	    ' Process exit also runs ApplicationClosed, so the licence unlock is attempted on normal
	    ' shutdown as well as from MyHandler.
	    AddHandler System.AppDomain.CurrentDomain.ProcessExit, AddressOf Me.ApplicationClosed
        AddHandler Global.Velvotro.Desktop.DefaultInstance.Settings.SplitViewChanged, AddressOf SplitViewChanged

        mBPasLicens = New BpasLicens(New LicenseReservedPersister)
        AddHandler mBPasLicens.LogMessage, AddressOf WriteLogBPas
        mLicenseIdForm = New frmLicenseIdBPas(mBPasLicens)
        AddHandler mLicenseIdForm.LicenseFailed, AddressOf licenseFailure
        ' Initialize is called last, after the LicenseFailed handler is attached, so a failure
        ' raised during it still reaches licenseFailure.
        mLicenseIdForm.Initialize()
    End Sub

    ''' <summary>
    ''' Tries to unlock only when the licence exists and reports it is not locked; a failed unlock
    ''' is logged, not raised.
    ''' </summary>
    Private Sub ApplicationClosed()
        If mBPasLicens IsNot Nothing AndAlso mBPasLicens.IsLicenseLocked() = False Then
            ' Attempt to unlock project - in case user is unlocking
            If mBPasLicens.UnlockLicense = False Then
                WriteLog("Failed to unlock license on application stop", Enums.enmLogGroup.ERROR)
            End If
        End If
    End Sub

    Private Sub licenseFailure()
        ' BPas licens fejl. Luk alle vinduer samt applikation.
        For i As Integer = 20 To 1 Step -1
            If System.Windows.Forms.Application.OpenForms.Count <= 0 Then
                Exit For
            End If
            System.Windows.Forms.Application.OpenForms(0).Close()
        Next

        frmExit.Show()

        Desktop.DefaultInstance.Quit()
        Me.Close()
        ' Ends the process also where the modal licence dialog keeps the forms above from closing.
        End
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Stores the splitter position in user settings.
        My.Settings.frmMain_splitterDistance = e.SplitX
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Raises a DisplaySearchEvent carrying the search box text through the shared
        ' EventManager.
        EventManager.DefaultInstance.Raise(Of DisplaySearchEvent)(New DisplaySearchEvent(SearchField.Text))
    End Sub

End Class
