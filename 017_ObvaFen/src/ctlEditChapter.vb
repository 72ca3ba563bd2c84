' Edits one entity reached through a Velvotro.Link. The control has a name box, a status check
' box, an auto-number check box, and a tab control that holds one ctlHtmlEditor per text type.
' SetEntity is the entry point: it stores the link, enables and shows child controls, and calls
' SetTabProperties, which either updates the editors it already has or builds the tabs through
' InsertTabs. htmlEditors and mTextTypeDescriptions are shared by the tab-building code, the
' editor callbacks and the event handlers. The flags isInitializing and mInit make handlers return
' early while the code itself sets values, so only user changes are written to the entity and
' saved. ChapterTextChanged and ActiveLinkChanged pass name edits and editor link changes up to
' the host.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System

Friend Partial Class ctlEditChapter
    Inherits System.Windows.Forms.UserControl
	
	''' <summary>
	''' Starts True and is raised again while InsertTabs builds tabs or a tab is removed; every
	''' handler that checks it returns at once, so events fired during construction never write to
	''' the entity.
	''' </summary>
	Private isInitializing As Boolean = True
	
	''' <summary>
	''' Keyed by text type, and each key matches the name of its tab page and editor; handlers find
	''' the current editor through TabMain.SelectedTab.Name, so a key and its tab name must stay
	''' identical, and loops visit editors in sorted key order.
	''' </summary>
	Private htmlEditors As SortedList(Of String, ctlHtmlEditor) ' Changed SortedList to Generic SortedList for extended use.
	
	Private mLink As Velvotro.Link
	Private mEnabled As Boolean
	''' <summary>
	''' True during SetEntity and during the editor refresh in SetTabProperties; the check box, name
	''' and display handlers ignore changes while it is set.
	''' </summary>
	Private mInit As Boolean
	''' <summary>
	''' Held WithEvents so RedrawItem can resync the check boxes and icon; DetachFromDeskTop clears
	''' it, which stops those callbacks.
	''' </summary>
	Private WithEvents mDesktop As Velvotro.Desktop
	''' <summary>
	''' Maps each text type (the tab name) to the property key read from the child entity, for
	''' example "PROP_CHAPTERTEXT"; it is reloaded for the root entity type in InsertTabs and may
	''' lose "Basisbeskrivelse" in SetTabProperties.
	''' </summary>
	Public mTextTypeDescriptions As Dictionary(Of String, String)
	
	<System.Runtime.InteropServices.ProgId("ChapterTextChangedEventArgs_NET.ChapterTextChangedEventArgs")> Public NotInheritable Class ChapterTextChangedEventArgs
		Inherits System.EventArgs
		Public strNewChapterText As String
		Public Sub New(ByVal strNewChapterText As String)
			MyBase.New()
			Me.strNewChapterText = strNewChapterText
		End Sub
	End Class
	
	Public Event ChapterTextChanged(ByVal Sender As Object, ByVal e As ChapterTextChangedEventArgs)

	<System.Runtime.InteropServices.ProgId("ActiveLinkChangedEventArgs_NET.ActiveLinkChangedEventArgs")> Public NotInheritable Class ActiveLinkChangedEventArgs
		Inherits System.EventArgs
		Public link As Velvotro.Link
		Public Sub New(ByVal link As Velvotro.Link)
			MyBase.New()
			Me.link = link
		End Sub
	End Class

	Public Event ActiveLinkChanged(ByVal Sender As Object, ByVal e As ActiveLinkChangedEventArgs)

	Public Property ControlEnabled() As Boolean
		Get
			ControlEnabled = mEnabled
		End Get
		Set(ByVal Value As Boolean)
			mEnabled = Value
		End Set
	End Property
	
	''' <summary>
	''' A link whose child entity is gone is dropped before being passed on, and
	''' p_UpdateBottomDisplay returns at once for Nothing.
	''' </summary>
	Public Sub Redisplay()
		If Not mLink Is Nothing Then
			If mLink.ChildEntity Is Nothing Then mLink = Nothing
		End If
		p_UpdateBottomDisplay(mLink)
	End Sub
	
	''' <summary>
	''' Each check box handler is detached while its state is set from the entity, so this sync does
	''' not fire the handler that saves back to the entity. refLink and its ChildEntity must not be
	''' Nothing.
	''' </summary>
	Public Sub UpdateVisuals(ByVal refLink As Velvotro.Link)
		imgChapter.Image = LoadSmallIcon(NodeIcon(refLink))
		
		RemoveHandler chkStatus.CheckStateChanged, AddressOf chkStatus_CheckStateChanged
		If refLink.ChildEntity.StatusType.Key = "STATUS_OK" Then
			chkStatus.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkStatus.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		AddHandler chkStatus.CheckStateChanged, AddressOf chkStatus_CheckStateChanged
		
		RemoveHandler chkAutoNum.CheckStateChanged, AddressOf chkAutoNum_CheckStateChanged
		If refLink.ChildEntity.AutoNumbered Then
			chkAutoNum.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkAutoNum.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		AddHandler chkAutoNum.CheckStateChanged, AddressOf chkAutoNum_CheckStateChanged
	End Sub
	
	Public Sub SetEntity(ByVal refLink As Velvotro.Link, Optional ByVal addNewPanel As Boolean = False)
		Dim excludeList As New NodeLib.Nodes
		
		' Passing the link already shown returns without work, while a repeated Nothing still runs
		' through the disable path.
		If refLink Is mLink And Not refLink Is Nothing Then Exit Sub
		mInit = True
		
		' In add-panel mode the editor with the smallest key must accept the link; otherwise mInit
		' is reset and the current link, tabs and panels stay unchanged.
		If addNewPanel AndAlso htmlEditors IsNot Nothing AndAlso htmlEditors.Count > 0 AndAlso Not htmlEditors.Values(0).IsCompatibleLink(refLink) Then
			mInit = False
			Exit Sub
		End If
		
		mLink = refLink
		ctlObjectInfo.Enabled = Not mLink Is Nothing
		If Not mLink Is Nothing Then
			' The name box is disabled for WorkDescr children, which also keeps txtChapter_Change
			' from renaming them.
			txtChapter.Enabled = Not TypeOf mLink.ChildEntity Is Velvotro.WorkDescr
		Else
			txtChapter.Enabled = False
		End If
		chkStatus.Enabled = Not mLink Is Nothing
		chkAutoNum.Enabled = Not mLink Is Nothing
		If Not mLink Is Nothing Then
			
			p_UpdateBottomDisplay(mLink)
			
			TabMain.Enabled = True 'Set tab Enabled state here to avoid disabled text boxes
			TabMain.Visible = True
			
			WriteLog(" SetTabProperties(" & addNewPanel & ")", Enums.enmLogGroup.ENTRY_HANDLER)
			' Runs only after mLink is assigned, because SetTabProperties reads it for panel
			' updates and tab rebuilding.
			SetTabProperties(addNewPanel)
			WriteLog("SetTabProperties finished  ", Enums.enmLogGroup.ENTRY_HANDLER)
			
			If mLink Is Nothing Then
				Dim i As Integer
				For i = 0 To TabMain.Controls.Count - 1
					TabMain.Controls.Item(i).Enabled = False
				Next i
				chkStatus.Visible = False
				chkAutoNum.Visible = False
				ctlObjectInfo.Visible = False
				txtChapter.Visible = False
				imgChapter.Visible = False
				TerminateEditControl()
			Else
				Dim i As Integer
				For i = 0 To TabMain.Controls.Count - 1
					TabMain.Controls.Item(i).Enabled = True
				Next i
				ctlObjectInfo.Visible = True
				txtChapter.Visible = True
				imgChapter.Visible = True
				ActivateEditControl()
				If TypeOf refLink.ChildEntity Is Velvotro.Chapter Then
					' For Chapter children, admin mode follows the current user's security level,
					' so a level above 0 turns it on; for every other child type it is always on.
					For Each m As ctlHtmlEditor In htmlEditors.Values
						m.AdminMode = refLink.DataBase.CurrentUser.SecurityLevel > 0
					Next
				Else
					For Each m As ctlHtmlEditor In htmlEditors.Values
						m.AdminMode = True
					Next
				End If
				
				If TypeOf refLink.ChildEntity Is Velvotro.Chapter Or TypeOf refLink.ChildEntity Is Velvotro.StaticChapter Then
					imgChapter.Image = LoadSmallIcon(NodeIcon(refLink))
					chkStatus.Visible = True
					Dim boolChapType As Boolean = (TypeOf refLink.ChildEntity Is Velvotro.Chapter Or TypeOf refLink.ChildEntity Is Velvotro.StaticChapter)
					chkStatus.Visible = boolChapType
					' CInt(True) is -1 in Visual Basic, so Math.Abs turns it into 1 (Checked),
					' while False gives 0 (Unchecked). mInit is still True here, so the check box
					' handlers exit instead of saving.
					chkStatus.CheckState = Math.Abs(CInt(refLink.ChildEntity.StatusType.Key = "STATUS_OK"))
					chkStatus.Enabled = ControlEnabled
					
					chkAutoNum.Visible = boolChapType
					chkAutoNum.CheckState = Math.Abs(CInt(refLink.ChildEntity.AutoNumbered))
					chkAutoNum.Enabled = ControlEnabled
					
					txtChapter.ViewOnly = Not ControlEnabled
					
					txtChapter.Text = refLink.ChildEntity.EntityName
					
					Refresh()
					TabMain.Enabled = True
					EnableEditControl()
				Else
					' Child types other than Chapter and StaticChapter show only their name: the
					' tab control and all editors are disabled.
					chkAutoNum.Enabled = False
					txtChapter.Visible = True
					txtChapter.Text = refLink.ChildEntity.EntityName
					
					TabMain.Enabled = False
					TerminateEditControl()
				End If
				' mInit is cleared before the final visibility step; the tab control stays hidden
				' for children whose entity type key is "ET_WORKDESCR".
				mInit = False
				TabMain.Visible = (Not mLink.ChildEntity.EntityType.Key = "ET_WORKDESCR")
			End If
		End If
	End Sub
	
	Public Sub Terminate()
		UserControl_Terminate()
	End Sub
	
	Public Sub DetachFromDeskTop()
		mDesktop = Nothing
	End Sub
	
	Private Sub SetLanguage()
	End Sub
	
	Private Function GetTextTypes() As Dictionary(Of String, String)
		GetTextTypes = mTextTypeDescriptions
	End Function
	
	''' <summary>
	''' Given to each editor as a delegate. It leaves text unchanged when there is no link or the
	''' property is missing, and it returns True in every case. A textType absent from
	''' mTextTypeDescriptions makes the Dictionary indexer throw.
	''' </summary>
	Private Function GetTextFromTextType(ByVal textType As String, ByRef text As String) As Boolean
		If Not (mLink Is Nothing) Then
			WriteLog(" Reading text from link " & mLink.LinkGUID & " name " & mLink.ChildEntity.EntityName & " parent " & mLink.RootEntity.Key & "pname " & mLink.RootEntity.EntityName, Enums.enmLogGroup.ENTRY_HANDLER)
			If Not (mLink.ChildEntity.Properties.Item(mTextTypeDescriptions(textType)) Is Nothing) Then
				WriteLog(" Reading text from link " & mLink.LinkGUID & " name " & mLink.ChildEntity.EntityName, Enums.enmLogGroup.ENTRY_HANDLER)
				text = mLink.ChildEntity.Properties.Item(mTextTypeDescriptions(textType)).ValueText
			End If
		End If
		GetTextFromTextType = True
	End Function

	''' <summary>
	''' Rebuilds the tab pages for the current link. It remembers the selected tab by name, collects
	''' the existing pages, clears the tab control, and then adds a page for each text type. A type
	''' that is not excluded gets a new page and editor, which replaces any editor already held
	''' under that key. An excluded type re-adds its old page by name, so that page must already
	''' exist.
	''' </summary>
	Private Sub InsertTabs(Optional ByVal excludeList As ArrayList = Nothing)
		Dim intTab As Integer
		Dim FirstTabKey As String
		Dim existingTabs As Dictionary(Of String, TabPage)
		isInitializing = True
		' mLink must be set, because the text types are read for the root entity's type.
		mTextTypeDescriptions = Velvotro.TextTypes.ReadDescriptions(mLink.RootEntity.EntityType.Key)
		If htmlEditors Is Nothing Then htmlEditors = New SortedList(Of String, ctlHtmlEditor)
		
		FirstTabKey = ""
		If TabMain.TabPages.Count > 0 Then
			FirstTabKey = TabMain.TabPages(TabMain.SelectedIndex).Name
		End If
		
		existingTabs = New Dictionary(Of String, TabPage)
		' Old pages are indexed by name, so two pages with the same name would make Add throw.
		For Each tp As TabPage In TabMain.Controls
			existingTabs.Add(tp.Name, tp)
		Next
		TabMain.Controls.Clear()
		
		For Each s As String In mTextTypeDescriptions.Keys()
			Dim addTab As Boolean = False
			If excludeList Is Nothing Then
				addTab = True
			Else
				If Not excludeList.Contains(s) Then addTab = True
			End If
			If addTab Then
				Dim tp As New TabPage(s)
				Dim mEdit As ctlHtmlEditor
				mEdit = New ctlHtmlEditor
				mEdit.mGetTextFromTextType = AddressOf GetTextFromTextType
				mEdit.mGetTextTypes = AddressOf GetTextTypes
				mEdit.UserControl_Initialize(s, mLink)
				mEdit.AdminMode = False
				mEdit.Dock = System.Windows.Forms.DockStyle.Fill
				mEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				mEdit.Location = New System.Drawing.Point(0, 0)
				mEdit.Name = s
				mEdit.Size = New System.Drawing.Size(704, 540)
				mEdit.TabIndex = 0
				
				AddHandler mEdit.DisplayChanged, AddressOf CtlHtmlEditor_DisplayChanged
				AddHandler mEdit.ActiveLinkChanged, AddressOf CtlHtmlEditor_ActiveLinkChanged
				AddHandler mEdit.DeletePanelEvent, AddressOf CtlHtmlEditor_DeletePanelEvent
				AddHandler mEdit.RequestEntity, AddressOf mEdit_RequestEntity
				
				tp.Controls.Add(mEdit)
				If htmlEditors.ContainsKey(s) Then
					htmlEditors(s) = mEdit
				Else
					htmlEditors.Add(s, mEdit)
				End If
				
				tp.BackColor = System.Drawing.Color.Transparent
				tp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				tp.Location = New System.Drawing.Point(4, 23)
				tp.Margin = New System.Windows.Forms.Padding(0)
				tp.Name = s
				tp.Dock = DockStyle.Fill
				tp.TabIndex = 0
				tp.UseVisualStyleBackColor = True
				TabMain.Controls.Add(tp)
			Else
				TabMain.Controls.Add(existingTabs(s))
			End If
		Next
		' Every old page is offered for disposal; DisposeUnusedTab skips pages that were re-added
		' above.
		For Each oldTp As TabPage In existingTabs.Values
			DisposeUnusedTab(oldTp)
		Next
			
		' The earlier selection is restored only if a page with that name still exists.
		If TabMain.TabPages.ContainsKey(FirstTabKey) Then
			TabMain.SelectedIndex = TabMain.TabPages.IndexOfKey(FirstTabKey)
		End If
		' For Work or Document roots, a vertical "Projektspecifik beskrivelse" control is added
		' inside the "Basisbeskrivelse" editor when its active panel lacks one, and that tab is
		' selected; SetInitializing surrounds the change.
		If htmlEditors.ContainsKey("Basisbeskrivelse") AndAlso Not htmlEditors("Basisbeskrivelse").ActivePanelContainsTextType("Projektspecifik beskrivelse") And (TypeOf (mLink.RootEntity) Is Velvotro.Work Or TypeOf (mLink.RootEntity) Is Velvotro.Document) Then
			htmlEditors("Basisbeskrivelse").SetInitializing = True
			htmlEditors("Basisbeskrivelse").AddVerticalTextControl("Projektspecifik beskrivelse", New ctlHtmlEditor.TextControlId("Basisbeskrivelse", mLink))
			intTab = TabMain.TabPages.IndexOfKey("Basisbeskrivelse")
			TabMain.SelectedIndex = intTab
            htmlEditors("Basisbeskrivelse").SetInitializing = False
        End If


        '''''FOR SPECIALKATALOG
        If Not mLink Is Nothing And mLink.ChildEntity.EntityName = "Kolofon" And htmlEditors.ContainsKey("Indhold") Then
            ' The "Indhold" editor of a child named "Kolofon" is fixed to page view with a single
            ' 830 by 1170 page and margins of 70 left, 210 right, 70 top and 70 bottom.
            htmlEditors("Indhold").SetInitializing = True
            htmlEditors("Indhold").PageSizeLocked = True
            htmlEditors("Indhold").BaseTextControl.TextControl1.ViewMode = TXTextControl.ViewMode.PageView
            htmlEditors("Indhold").BaseTextControl.TextControl1.PageSize = New Size(830, 1170)


            htmlEditors("Indhold").MaxPages = 1
            htmlEditors("Indhold").PageMarginLeft = 70
            htmlEditors("Indhold").PageMarginRight = 210
            htmlEditors("Indhold").PageMarginTop = 70
            htmlEditors("Indhold").PageMarginBottom = 70
            htmlEditors("Indhold").SetInitializing = False
        End If

        isInitializing = False
		
	End Sub

	''' <summary>
	''' A page is disposed only if it is no longer in TabMain and none of its editors is still held
	''' in htmlEditors. The four handlers are removed from each editor first, so a disposed editor
	''' no longer calls back into this control.
	''' </summary>
	Private Sub DisposeUnusedTab(ByVal tp As TabPage)
		If TabMain.TabPages.Contains(tp) Then Exit Sub
		Dim editors As New List(Of ctlHtmlEditor)
		For Each c As System.Windows.Forms.Control In tp.Controls
			Dim ed As ctlHtmlEditor = TryCast(c, ctlHtmlEditor)
			If ed IsNot Nothing Then
				If htmlEditors.ContainsValue(ed) Then Exit Sub
				editors.Add(ed)
			End If
		Next
		For Each ed As ctlHtmlEditor In editors
			RemoveHandler ed.DisplayChanged, AddressOf CtlHtmlEditor_DisplayChanged
			RemoveHandler ed.ActiveLinkChanged, AddressOf CtlHtmlEditor_ActiveLinkChanged
			RemoveHandler ed.DeletePanelEvent, AddressOf CtlHtmlEditor_DeletePanelEvent
			RemoveHandler ed.RequestEntity, AddressOf mEdit_RequestEntity
		Next
		tp.Dispose()
	End Sub

	''' <summary>
	''' Clears the tabs and marks the control as enabled, so edits are accepted until ControlEnabled
	''' is set otherwise.
	''' </summary>
	Private Sub UserControl_Initialize()
		TabMain.Controls.Clear()
		SetLanguage()
		mEnabled = True
	End Sub
	
	Private Sub p_UpdateBottomDisplay(ByVal refLink As Velvotro.Link)
		If refLink Is Nothing Then Exit Sub
		Dim objChild As Velvotro.IEntity
		
		objChild = refLink.ChildEntity
		
		objChild = Nothing
	End Sub
	
	''' <summary>
	''' On the first call htmlEditors is Nothing and InsertTabs builds everything. Later calls read
	''' the active link of the selected tab's editor. If that editor lacks mLink, every editor
	''' either updates its panel or inserts a horizontal panel beside that previous link, and then
	''' every editor makes mLink active. A tab must be selected when editors exist, because the
	''' lookup uses SelectedTab.Name.
	''' </summary>
	Private Sub SetTabProperties(ByVal addNewPanel As Boolean)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If mLink Is Nothing Then Exit Sub
		If Not htmlEditors Is Nothing Then
			Dim l As Velvotro.Link
			l = htmlEditors(TabMain.SelectedTab.Name).ActiveLink
			If Not addNewPanel Then
				If Not htmlEditors(TabMain.SelectedTab.Name).ContainsLink(mLink) Then
					For Each kvp As KeyValuePair(Of String, ctlHtmlEditor) In htmlEditors
						kvp.Value.UpdatePanel(mLink, l)
					Next
				End If
			Else
				If Not htmlEditors(TabMain.SelectedTab.Name).ContainsLink(mLink) Then
					For Each kvp As KeyValuePair(Of String, ctlHtmlEditor) In htmlEditors
						kvp.Value.InsertHorisontalPanel(kvp.Key, mLink, l)
					Next
				End If
			End If
			For Each mEdit As ctlHtmlEditor In htmlEditors.Values
				mEdit.SetActive(mLink)
			Next
			
			' Tabs are rebuilt only when there is no "Basisbeskrivelse" type and the root is none
			' of the four listed types; the two excluded types then keep their existing pages and
			' editors instead of getting new ones.
			If Not (mTextTypeDescriptions.ContainsKey("Basisbeskrivelse") OrElse TypeOf mLink.RootEntity Is Velvotro.BuildingPart OrElse TypeOf mLink.RootEntity Is Velvotro.WorkDescr OrElse TypeOf mLink.RootEntity Is Velvotro.Room OrElse TypeOf mLink.RootEntity Is Velvotro.Detail) Then
				Dim excludeList As ArrayList
				excludeList = New ArrayList
				excludeList.Add("Projektspecifik beskrivelse")
				excludeList.Add("Vejledning")
				InsertTabs(excludeList)
			End If
		Else
			InsertTabs()
		End If
		
        ' For these root types the "Basisbeskrivelse" type is removed from the map, the tab
        ' control and the editor list together, with isInitializing set, and the "Projektspecifik
        ' beskrivelse" tab is then selected.
        If TypeOf mLink.RootEntity Is Velvotro.BuildingPart OrElse TypeOf mLink.RootEntity Is Velvotro.WorkDescr OrElse TypeOf mLink.RootEntity Is Velvotro.Room OrElse TypeOf mLink.RootEntity Is Velvotro.Detail Then
            If mTextTypeDescriptions.ContainsKey("Basisbeskrivelse") Then
                isInitializing = True
                mTextTypeDescriptions.Remove("Basisbeskrivelse")
                TabMain.TabPages.RemoveByKey("Basisbeskrivelse")
                htmlEditors.Remove("Basisbeskrivelse")
                isInitializing = False
            End If
            TabMain.SelectedIndex = TabMain.TabPages.IndexOfKey("Projektspecifik beskrivelse")
        End If


        ' mInit is raised while each editor is locked to match mEnabled and forced to redraw, so
        ' any change events fired during the redraw are ignored.
        mInit = True
		If Not htmlEditors Is Nothing Then
			EnableEditControl() 'MAI 131 (html texter med billeder forsvinder nogle gange)
		End If
        

		For Each mEdit As ctlHtmlEditor In htmlEditors.Values
			mEdit.SetInitializing = True
			mEdit.Locked = Not mEnabled
			mEdit.ForceUpdate()
			mEdit.SetInitializing = False
		Next
		mInit = False
	End Sub
	
	Private Sub TerminateEditControl()
		' Unlike EnableEditControl and ActivateEditControl, this one tolerates a missing editor
		' list; those two need htmlEditors to exist.
		If htmlEditors Is Nothing Then Exit Sub
		For Each mEdit As ctlHtmlEditor In htmlEditors.Values
            mEdit.Enabled = False
        Next
	End Sub
	
	Private Sub EnableEditControl()
		For Each mEdit As ctlHtmlEditor In htmlEditors.Values
            mEdit.Enabled = True
        Next
	End Sub
	
	Private Sub ActivateEditControl()
		For Each mEdit As ctlHtmlEditor In htmlEditors.Values
            mEdit.Visible = True
        Next
	End Sub
	
	''' <summary>
	''' Clearing mLink makes the next SetEntity call run fully, even for the same link.
	''' </summary>
	Private Sub UserControl_Terminate()
        TerminateEditControl()
		mLink = Nothing
	End Sub
	
	Private Sub chkLodretTabelExport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		If isInitializing Then Exit Sub
		
		If mInit Then Exit Sub
		
	End Sub
	
	Private Sub chkStatus_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStatus.CheckStateChanged
		If isInitializing Then Exit Sub
		
		If mInit Then Exit Sub
		
        Dim refEntity As Velvotro.IEntity

        refEntity = mLink
        ' Any state other than Unchecked, including Indeterminate, maps to STATUS_OK. The child is
        ' saved and the icon reloaded so it reflects the new status.
        If chkStatus.CheckState <> System.Windows.Forms.CheckState.Unchecked Then
            refEntity.StatusType = mLink.DataBase.RegistryNodes.Item("STATUS_OK")
        Else
            refEntity.StatusType = mLink.DataBase.RegistryNodes.Item("STATUS_DRAFT")
        End If

        mLink.ChildEntity.Save()

        imgChapter.Image = LoadSmallIcon(NodeIcon(mLink))
		
	End Sub
	
	''' <summary>
	''' Only the selected tab's editor is told to delete the panel, unlike an editor-raised delete,
	''' which reaches all editors.
	''' </summary>
	Public Sub DeletePanel(ByVal dyingLink As Velvotro.Link)
		If TabMain.SelectedIndex >= 0 Then
			htmlEditors.Item(TabMain.SelectedTab.Name).DeletePanel(dyingLink)
		End If
	End Sub
	
	Private Sub ctlObjectInfo_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles ctlObjectInfo.Click
		If isInitializing Then Exit Sub
		
        frmObjektInfo.SetEntity(mLink.ChildEntity)
        frmObjektInfo.ShowDialog()

	End Sub
	
	''' <summary>
	''' When one editor reports a change while the control is enabled and not initializing, every
	''' other editor is locked and redrawn. The sender is skipped so it is not reloaded during its
	''' own edit. The icon is refreshed for the chapter text type, and the entity is saved unless
	''' the link is marked AddedToParent.
	''' </summary>
	Private Sub CtlHtmlEditor_DisplayChanged(ByVal Sender As Object, ByVal e As ctlHtmlEditor.DisplayChangedEventArgs)
		If isInitializing Then Exit Sub
		
		If Not mLink Is Nothing Then
			If Not mInit And ControlEnabled Then
				If mTextTypeDescriptions.ContainsKey(e.TextType) Then
					
                    For Each mEdit As ctlHtmlEditor In htmlEditors.Values()
                        If Not mEdit Is Sender Then
                            mEdit.SetInitializing = True
                            mEdit.Locked = Not mEnabled
                            mEdit.ForceUpdate()
                            mEdit.SetInitializing = False
                        End If
                    Next

					
					If mTextTypeDescriptions(e.TextType) = "PROP_CHAPTERTEXT" Then
						imgChapter.Image = LoadSmallIcon(NodeIcon(mLink))
					End If
					If Not (mLink.AddedToParent) Then MACRO_ENTITY(mLink).Save()
				End If
			End If
		End If
	End Sub
	
	Private Sub CtlHtmlEditor_ActiveLinkChanged(ByVal Sender As Object, ByVal e As ctlHtmlEditor.ActiveLinkChangedEventArgs)
		If isInitializing Then Exit Sub
		RaiseEvent ActiveLinkChanged(Me, New ActiveLinkChangedEventArgs(e.link))
	End Sub
	
	Private Sub CtlHtmlEditor_DeletePanelEvent(ByVal Sender As Object, ByVal e As ctlHtmlEditor.DeletePanelEventArgs)
		' The editors are copied into a separate list first, and then each one deletes the panel
		' for the link.
		Dim col As ArrayList
		col = New ArrayList
		For Each mEdit As ctlHtmlEditor In htmlEditors.Values
            col.Add(mEdit)
        Next

        For Each mEdit As ctlHtmlEditor In col
			mEdit.DeletePanel(e.link)
		Next
		
    End Sub
	
	Private Sub mEdit_RequestEntity(ByVal Sender As Object, ByVal e As ctlHtmlEditor.RequestEntityEventArgs)
		' Answers an editor's request with the current link, which is Nothing when no entity is
		' set.
		e.refEntity = mLink
	End Sub
	
	Private Sub txtChapter_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtChapter.Change
		If isInitializing Then Exit Sub
		
        ' The name is written to PROP_NAME and announced to the host only when the box is enabled
        ' and SetEntity is not setting the text.
        If txtChapter.Enabled And Not mInit Then
            MACRO_ENTITY(mLink).Properties.Item("PROP_NAME").Value = txtChapter.Text
            RaiseEvent ChapterTextChanged(Me, New ChapterTextChangedEventArgs(txtChapter.Text))
        End If
	End Sub
	
	Private Sub TabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabMain.SelectedIndexChanged
		If isInitializing Then Exit Sub
		
		' Moves focus to the text control of the newly selected tab's editor; an index of -1 means
		' no tab is selected and is skipped.
		If TabMain.SelectedIndex >= 0 Then
			htmlEditors(TabMain.SelectedTab.Name).BaseTextControl.TextControl1.Focus()
		End If
	End Sub
	
	Private Sub mDesktop_RedrawItem(ByRef refItem As NodeLib.INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String) Handles mDesktop.RedrawItem
		' Resyncs the icon and both check boxes from the entity with their handlers detached, so a
		' redraw never saves. Auto-number is updated only for chapter and static chapter entity
		' types.
		If (mLink Is Nothing) OrElse (mLink.ChildEntity Is Nothing) Then Exit Sub
		RemoveHandler chkStatus.CheckStateChanged, AddressOf chkStatus_CheckStateChanged
		imgChapter.Image = LoadSmallIcon(NodeIcon(mLink))
		If mLink.ChildEntity.StatusType.Key = "STATUS_OK" Then
			chkStatus.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkStatus.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		AddHandler chkStatus.CheckStateChanged, AddressOf chkStatus_CheckStateChanged
		RemoveHandler chkAutoNum.CheckStateChanged, AddressOf chkAutoNum_CheckStateChanged
		If mLink.ChildEntity.EntityType.Key = "ET_CHAPTER" Or mLink.ChildEntity.EntityType.Key = "ET_STATIC_CHAPTER" Then
			If mLink.ChildEntity.AutoNumbered Then
				chkAutoNum.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				chkAutoNum.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
		End If
		AddHandler chkAutoNum.CheckStateChanged, AddressOf chkAutoNum_CheckStateChanged
	End Sub
	
	Private Sub chkAutoNum_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoNum.CheckStateChanged
		
		If isInitializing Then Exit Sub
		
		If mInit Then Exit Sub
		
        ' Checked sets AutoNumbered and any other state clears it; the entity is saved at once.
        If chkAutoNum.CheckState = System.Windows.Forms.CheckState.Checked Then
            MACRO_ENTITY(mLink).AutoNumbered = True
        Else
            MACRO_ENTITY(mLink).AutoNumbered = False
        End If
        MACRO_ENTITY(mLink).Save()

	End Sub
End Class
