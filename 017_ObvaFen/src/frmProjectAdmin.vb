' Lets the user move users between a database's user list and one project's user list, set the
' security level of the selected project users, and save the result. SetProject stores the project
' and fills both ListViews. After each fill, the selection shown in the lists is copied back onto
' the users' Selected flags, and the Add, Remove and level controls are enabled from those flags.
' The Add, Remove and level handlers change mProject.Users and then rebuild the lists. Save writes
' the project users to the database, and closing the form always calls ResetUsers. SetProject must
' run before any handler, because every handler dereferences mProject.
#Region " IMPORTS "
Imports Velvotro
Imports Velvotro.Enums
Imports KernelData.Enums
Imports Microsoft.VisualBasic.Compatibility.VB6

#End Region


Friend Class frmProjectAdmin
	Inherits System.Windows.Forms.Form
#Region " MEMBER VARIABLES "
	''' <summary>
	''' Project being edited; set only by SetProject and read by every fill method and handler.
	''' </summary>
	Private mProject As Project

	''' <summary>
	''' True only while p_SelectSecurityLevel sets the combo from code, so
	''' cmbLevel_SelectedIndexChanged does not write that level back onto the selected users.
	''' </summary>
	Private mInit As Boolean

	''' <summary>
	''' Single shared form, created lazily by DefaultInstance.
	''' </summary>
	Private Shared mInstance As frmProjectAdmin
#End Region

#Region " CONSTRUCTORS "
	''' <summary>
	''' Private, so instances come only from DefaultInstance; SetLanguage runs here once per
	''' instance because it appends columns and combo entries instead of replacing them.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub New()
		MyBase.New()

		InitializeComponent()
		Me.SetLanguage()
	End Sub
#End Region

#Region " DISPOSE "
	Public Shared ReadOnly Property DefaultInstance() As frmProjectAdmin
		Get
			' The first access creates the form, and later accesses return that same object.
			If mInstance Is Nothing Then mInstance = New frmProjectAdmin
			Return mInstance
		End Get
	End Property
#End Region

#Region " INTERFACE "
	''' <summary>
	''' Binds the form to a project and rebuilds the database list first, then the project list.
	''' </summary>
	Public Sub SetProject(ByVal refProject As Project)
		' Set kontekst.
		Me.mProject = refProject

		' Set titel.
		Me.imgTarget.Image = modControls.LoadLargeIcon(NodeIcon(refProject))
		Me.lblTarget.Text = refProject.ProjectName

		' Fyld databaselisten.
		Me.FillDatabaseUsers()

		' Fyld projektlisten.
		Me.FillProjectUsers()

	End Sub
#End Region

#Region " P_CODE "

	''' <summary>
	''' Copies each row's highlight onto the User stored in its Tag, so SelectedUsers on the
	''' collection matches what is highlighted; each Tag must be a User, as FillDatabaseUsers sets
	''' it.
	''' </summary>
	Private Sub p_UpdateDatabaseSelection()
		Dim src As System.Windows.Forms.ListViewItem
		Dim usr As User

		For Each src In Me.lstDatabaseUsers.Items
			usr = src.Tag
			usr.Selected = src.Selected
		Next
	End Sub

	''' <summary>
	''' Same synchronisation for the project list, whose Tags are the IUser items set in
	''' FillProjectUsers.
	''' </summary>
	Private Sub p_UpdateProjectSelection()
		Dim src As System.Windows.Forms.ListViewItem
		Dim usr As IUser

		For Each src In Me.lstProjectUsers.Items
			usr = src.Tag
			usr.Selected = src.Selected
		Next
	End Sub

#End Region

#Region " EVENTS "

	''' <summary>
	''' Passes the database users flagged Selected to the project; both lists are refilled because
	''' the database list hides users already in the project.
	''' </summary>
	Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdd.Click
		' Tilføj markerede brugere til projektet.
		Me.mProject.Users.AddProjectUsers(CType(Me.mProject, Velvotro.IEntityBase).DataBase.Users.SelectedUsers)

		' Fyld databaselisten.
		Me.FillDatabaseUsers()

		' Fyld projektlisten.
		Me.FillProjectUsers()
	End Sub

	Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
		' Start browser.
		Utility.Shell.Open("http://support.product.example/")
	End Sub

	''' <summary>
	''' Removal relies on the Selected flags that p_UpdateProjectSelection copied from the project
	''' list.
	''' </summary>
	Private Sub btnRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRemove.Click
		' Fjern markerede brugere fra projektet.
		Mproject.Users.RemoveSelectedProjectUsers()

		' Fyld databaselisten.
		Me.FillDatabaseUsers()

		' Fyld projektlisten.
		Me.FillProjectUsers()
	End Sub

	''' <summary>
	''' If the write throws, the cursor is restored, the error is shown and the form stays open with
	''' the edits intact; on success, Close leads to ResetUsers in FormClosed.
	''' </summary>
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click

		Try
			' Start operationen.
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			' Skriv konfigurationen til basen.
			Me.mProject.Users.WriteProjectUsersToDatabase()

			' Færdig.
			Cursor.Current = System.Windows.Forms.Cursors.Default

			' Gem kontekst.
			modControls.SetVisibilty(Me, False)

			' Luk vinduet.
			Me.Close()

		Catch ex As Exception
			' Afbryd.
			Cursor.Current = System.Windows.Forms.Cursors.Default

			' Vis fejlen.
			modErrorHandler.SHOWALERT(ex)
		End Try

	End Sub

	''' <summary>
	''' Maps the combo index to a level, the reverse of p_SelectSecurityLevel; an index outside 0 to
	''' 3 matches no case and leaves nValue at its zero default.
	''' </summary>
	Private Sub cmbLevel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLevel.SelectedIndexChanged

		Dim nValue As KernelData.Enums.enmAccessCredentials

		If Not mInit Then

			' Konverter værdi.
			Select Case Me.cmbLevel.SelectedIndex
				Case 0 : nValue = KernelData.Enums.enmAccessCredentials.Gæst
				Case 1 : nValue = KernelData.Enums.enmAccessCredentials.Begrænset
				Case 2 : nValue = KernelData.Enums.enmAccessCredentials.Standard
				Case 3 : nValue = KernelData.Enums.enmAccessCredentials.ProjektAdminstrator
			End Select

			' Opdater objektet.
			Me.mProject.Users.SelectedUsers.SecurityLevel = nValue

			' Opdater projektlisten.
			Me.FillProjectUsers()

		End If

	End Sub

	''' <summary>
	''' Closes without writing; FormClosed still calls ResetUsers.
	''' </summary>
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		' Gem kontekst.
		modControls.SetVisibilty(Me, False)

		' Luk vinduet.
		Me.Close()
	End Sub

#End Region

#Region " PRIVATE "

	''' <summary>
	''' Labels come from resource names built as "str" plus a number, so the resource name for a
	''' given number is, for example, "str214".
	''' </summary>
	Private Sub SetLanguage()

		' String 214-229 (Language.txt).

		' Set title.
		Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 214))


		' Sprog.
		Me.lblDBUsers.Text = My.Resources.ResourceManager.GetString("str" & 215)
		Me.lblProjectUsers.Text = My.Resources.ResourceManager.GetString("str" & 216)
		Me.btnRemove.Text = "<< " & My.Resources.ResourceManager.GetString("str" & 217)
		Me.btnAdd.Text = My.Resources.ResourceManager.GetString("str" & 108) & " >>"
		Me.lblSecurityLevel.Text = "&Brugerprofil"
		Me.btnSave.Text = My.Resources.ResourceManager.GetString("str" & 218)
		Me.btnCancel.Text = My.Resources.RES_CANCEL
		Me.btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)

		With Me.lstDatabaseUsers.Columns
			' Column widths are given in twips and converted to pixels; at 96 DPI, 1440 twips make
			' one inch, so 1400 twips is about 93 pixels.
			.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 112)), CInt(TwipsToPixelsX(1400)))
			.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 122)), CInt(TwipsToPixelsX(2000)))
		End With

		With Me.lstProjectUsers.Columns
			.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 112)), CInt(TwipsToPixelsX(1400)))
			.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 122)), CInt(TwipsToPixelsX(2000)))
			.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 220)), CInt(TwipsToPixelsX(2000)))

		End With

		' The order of these items must match the index mapping used in
		' cmbLevel_SelectedIndexChanged and p_SelectSecurityLevel: 0 Gæst, 1 Begrænset, 2
		' Standard, 3 ProjektAdminstrator.
		With Me.cmbLevel
			.Items.Add("Gæst")
			.Items.Add("Begrænset bruger")
			.Items.Add("Bruger")
			.Items.Add("Projekt administrator")
		End With

	End Sub

	''' <summary>
	''' Lists the database users that are not in the project and are not flagged Deleted, then syncs
	''' the selection and the Add button.
	''' </summary>
	Private Sub FillDatabaseUsers()
		Dim i As ListViewItem
		Dim l As ListView
		Dim u As User
		Dim us As Users
		Dim usAway As Users

		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' Henvis til kontrollen.
		l = Me.lstDatabaseUsers

		' Clear listen.
		l.Items.Clear()

		' Hent fra brugerne i rod.
		us = CType(Me.mProject, Velvotro.IEntityBase).DataBase.Users
		usAway = Me.mProject.Users
		For Each u In us.FilterAway(usAway)
			If Not u.Deleted Then
				' Opret row.
				i = l.Items.Add(u.Key, u.UserLogon, "")
				i.Tag = u
				i.SubItems.Add(u.Fullname)

				' Restoring each row's highlight from the user's flag keeps the selection across
				' the refills done after Add and Remove.
				i.Selected = u.Selected
			End If

		Next

		p_UpdateDatabaseElement()

		' Make focused item visible.
		If l.FocusedItem IsNot Nothing Then
			l.FocusedItem.EnsureVisible()
		End If

		Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	''' <summary>
	''' Lists every project user with its security level name; the assignment to a ProjectUser
	''' variable requires each element to be a ProjectUser.
	''' </summary>
	Private Sub FillProjectUsers()
		Dim i As ListViewItem
		Dim l As ListView
		Dim usr As ProjectUser
		Dim u As Velvotro.IUser
		Dim us As Users

		' Henvis til kontrollen.
		l = Me.lstProjectUsers

		' Clear listen.
		l.Items.Clear()

		' Hent fra brugerne i rod.
		us = Me.mProject.Users

		For Each u In us
			usr = u

			' Opret row.
			i = l.Items.Add(u.Key, u.UserLogon, "")
			i.Tag = u
			i.SubItems.Add(u.Fullname)

			i.SubItems.Add(p_SecurityName(usr.SecurityLevel))
			i.Selected = u.Selected
		Next

		p_UpdateProjectElements()

		' Make focused item visible.
		If l.FocusedItem IsNot Nothing Then
			l.FocusedItem.EnsureVisible()
		End If

	End Sub

	''' <summary>
	''' Syncs the flags first, because SelectedUsers is derived from them; Remove and the combo are
	''' enabled only when at least one project user is selected.
	''' </summary>
	Private Sub p_UpdateProjectElements()

		p_UpdateProjectSelection()
		With Me.mProject.Users.SelectedUsers
			Me.btnRemove.Enabled = .Count > 0
			Me.cmbLevel.Enabled = Me.btnRemove.Enabled
			Me.p_SelectSecurityLevel(.SecurityLevel)

		End With
	End Sub

	Private Sub p_UpdateDatabaseElement()
		p_UpdateDatabaseSelection()
		' Enables Add only if a selected user lies outside the project; a Selected flag on a user
		' already in the project does not count.
		Me.btnAdd.Enabled = CType(Me.mProject, Velvotro.IEntityBase).DataBase.Users.FilterAway(Me.mProject.Users).SelectedUsers.Count > 0
	End Sub

	''' <summary>
	''' Sets the combo without triggering a level write; any other level clears the selection with
	''' index -1.
	''' </summary>
	Private Sub p_SelectSecurityLevel(ByVal s As KernelData.Enums.enmAccessCredentials)
		mInit = True
		With cmbLevel
			Select Case s
				Case enmAccessCredentials.Gæst : .SelectedIndex = 0
				Case enmAccessCredentials.ProjektAdminstrator : .SelectedIndex = 3
				Case enmAccessCredentials.Begrænset : .SelectedIndex = 1
				Case enmAccessCredentials.Standard : .SelectedIndex = 2
				Case Else : .SelectedIndex = -1
			End Select
		End With
		mInit = False
	End Sub

	''' <summary>
	''' Returns the same display text as the combo entries, and "Ukendt niveau" for any other value.
	''' </summary>
	Private Function p_SecurityName(ByVal dwSecValue As KernelData.Enums.enmAccessCredentials) As Object

		Select Case dwSecValue
			Case enmAccessCredentials.Gæst : Return "Gæst"
			Case enmAccessCredentials.ProjektAdminstrator : Return "Projekt administrator"
			Case enmAccessCredentials.Begrænset : Return "Begrænset bruger"
			Case enmAccessCredentials.Standard : Return "Bruger"
		End Select

		Return "Ukendt niveau"
	End Function

	''' <summary>
	''' Lays out the form in twips using the VB6 compatibility conversions; Abs keeps sizes positive
	''' when the form is smaller than the fixed margins. For example, a form 3000 twips high gives
	''' the database list 800 twips, and a form 2000 twips high gives Abs(-200), which is 200; the
	''' project list is 472 twips shorter than the database list.
	''' </summary>
	Private Sub frmProjectAdmin_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Fræk fanebladet mv.
		Me.Shape1.Width = Me.Width

		' Størrelsen på listeview 1.
		Me.lstDatabaseUsers.Width = System.Math.Abs(Me.vSplit.Left - Me.lstDatabaseUsers.Left - 1)
		Me.lstDatabaseUsers.Height = TwipsToPixelsY(System.Math.Abs(PixelsToTwipsY(Me.Height) - 2200))

		' Størrelsen på shape 1.
		Me.shpDatabase.Height = Me.lstDatabaseUsers.Height + 2
		Me.shpDatabase.Width = Me.lstDatabaseUsers.Width + 2

		' Size etc. splitter.
		Me.vSplit.Height = TwipsToPixelsY(PixelsToTwipsY(Me.lstDatabaseUsers.Height))

		' Position af tilføj knap.
		Me.btnAdd.Top = TwipsToPixelsY(PixelsToTwipsY(Me.lstDatabaseUsers.Height) + PixelsToTwipsY(Me.lstDatabaseUsers.Top) + 72)
		Me.btnAdd.Left = TwipsToPixelsX(PixelsToTwipsX(Me.vSplit.Left) - PixelsToTwipsX(Me.btnAdd.Width))

		' Position af projekt knap.
		Me.lstProjectUsers.Left = Me.vSplit.Left + Me.vSplit.Width + 1
		Me.lblProjectUsers.Left = Me.lstProjectUsers.Left

		' Size af listview 2.
		Me.lstProjectUsers.Height = TwipsToPixelsY(System.Math.Abs(PixelsToTwipsY(Me.lstDatabaseUsers.Height) - 472))
		Me.lstProjectUsers.Width = TwipsToPixelsX(System.Math.Abs(PixelsToTwipsX(Me.Width) - PixelsToTwipsX(Me.lstProjectUsers.Left) - 200))

		' Alt efter listview 2.
		Me.shpProject.Left = TwipsToPixelsX(PixelsToTwipsX(Me.vSplit.Left) + PixelsToTwipsX(Me.vSplit.Width))
		Me.shpProject.Width = Me.lstProjectUsers.Width + 2
		Me.shpProject.Height = Me.lstProjectUsers.Height + 2

		' Placer knapperne.
		Me.frameButtons.Top = TwipsToPixelsY(PixelsToTwipsY(Me.lstProjectUsers.Height) + PixelsToTwipsY(Me.lstProjectUsers.Top) + 64)
		Me.frameButtons.Left = TwipsToPixelsX(PixelsToTwipsX(Me.lstProjectUsers.Left) + 64)

	End Sub

	''' <summary>
	''' Runs after both Save and Cancel, so the project's user state is reset either way.
	''' </summary>
	Private Sub frmProjectAdmin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		' Reset brugerplaceringen.
		Me.mProject.ResetUsers()
	End Sub

	''' <summary>
	''' Each click re-reads the highlights so the Add button follows them.
	''' </summary>
	Private Sub lstDatabaseUsers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDatabaseUsers.Click
		p_UpdateDatabaseElement()
	End Sub

	Private Sub lstDatabaseUsers_ItemClick(ByVal Item As ListViewItem)
		p_UpdateDatabaseElement()
	End Sub

	''' <summary>
	''' Each click re-reads the highlights so Remove and the level combo follow them.
	''' </summary>
	Private Sub lstProjectUsers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstProjectUsers.Click
		p_UpdateProjectElements()
	End Sub

	Private Sub lstProjectUsers_ItemClick(ByVal Item As ListViewItem)
		p_UpdateProjectElements()
	End Sub

	''' <summary>
	''' Adds the drag offset to the splitter position in twips and ignores any move that would leave
	''' the splitter within 2000 twips of either side. For example, with a form 9000 twips wide and
	''' the splitter at 6900, an offset of 200 gives 7100, which exceeds 7000, so the splitter stays
	''' put.
	''' </summary>
	Private Sub vSplit_MoveRelative(ByVal Sender As System.Object, ByVal e As ctlSplitterVer.MoveRelativeEventArgs) Handles vSplit.MoveRelative

		Dim nTransl As Integer = e.X
		Dim nTwips As Integer

		' Offset i twips.
		nTwips = PixelsToTwipsX(Me.vSplit.Left) + nTransl

		If nTwips < 2000 Or nTwips > (PixelsToTwipsX(Me.Width) - 2000) Then
			nTwips = PixelsToTwipsX(Me.vSplit.Left)
		End If

		' ReDim.
		Me.vSplit.Left = TwipsToPixelsX(nTwips)
	End Sub

	''' <summary>
	''' Re-runs the resize layout so both lists and the buttons follow the new splitter position.
	''' </summary>
	Private Sub vSplit_RedrawParent(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles vSplit.RedrawParent
		Call Me.frmProjectAdmin_Resize(Me, New System.EventArgs())
	End Sub

#End Region

End Class
