' Administers one database's users and projects. SetDatabase stores the database, shows its name
' and icon, loads its projects into lstProjects and fills lstUsers with one row per user.
' Selecting a user row stores that user in mUser and enables the edit, delete and active controls
' according to the user's CanDelete. Toggling the active check box saves the user's Deleted flag
' and updates only that row. Edit, new and import open modal dialogs and then rebuild the user
' list; edit and new rebuild it only when the dialog was not cancelled. The fFillingControls flag
' separates check box changes made by code from changes made by the user.
Imports Velvotro
Imports NodeLib
Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmDatabaseAdmin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by SetDatabase; FillUsers and the import handler read it, so SetDatabase must run
    ''' before either of them.
    ''' </summary>
    Private mDatabase As Database
    ''' <summary>
    ''' User of the last selected row. FillUsers clears it, so the active check box acts only after
    ''' a new selection.
    ''' </summary>
    Private mUser As User
    ''' <summary>
    ''' True only while lstUsers_ItemClick sets the check box from the selected user, so
    ''' chkActive_CheckStateChanged does not save that change back.
    ''' </summary>
    Private fFillingControls As Boolean

    Public Sub SetDatabase(ByVal refDatabase As Velvotro.Database)
        mDatabase = refDatabase
        Me.lblTarget.Text = refDatabase.Name
        Me.imgTarget.Image = modControls.LoadLargeIcon(modControls.NodeIcon(refDatabase))

        ' INIT PROJECT LIST
        Me.lstProjects.SetListData(refDatabase, "MAIN", Nothing, Nothing)
        ' The delete button is shown only when the database's location supports deletion. Whether
        ' it is enabled is decided per user in lstUsers_ItemClick.
        If CType(refDatabase, Velvotro.IEntity).Location.Supports(Velvotro.Location.enmSupportTypes.Delete) Then
            Me.btnDelete.Visible = True
        Else
            Me.btnDelete.Visible = False
        End If

        FillUsers()

    End Sub

    Private Sub FillUsers()

        Dim sKey As String
        Dim oUser As User
        Dim sKeyfocused As String
        Dim oLi As System.Windows.Forms.ListViewItem

        ' Clearing the list drops the selection, so all selection-dependent state is reset here
        ' and restored by the next ItemSelectionChanged.
        mUser = Nothing
        Me.chkActive.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnEdit.Enabled = False

        With Me.lstUsers
            ' The focused row's key is read before Items.Clear discards it.
            If ((.FocusedItem IsNot Nothing)) Then
                sKeyfocused = .FocusedItem.Name
            End If
            .Visible = False

            .Items.Clear()
            .AllowColumnReorder = False
            .MultiSelect = False
            For Each oUser In mDatabase.Users
                If (oUser.Key = sKeyfocused) Then sKey = sKeyfocused
                ' The user's Key becomes the item name, which lets chkActive_CheckStateChanged
                ' find the row again by key. The Tag holds the user object that the handlers cast
                ' back.
                oLi = .Items.Add(oUser.Key, oUser.UserLogon, "")
                oLi.Tag = oUser
                With oLi
                    .SubItems.Add(oUser.Fullname)
                    ' Each known level gets a display label. Any other level adds no cell for this
                    ' column.
                    Select Case oUser.SecurityLevel
                        Case User.enmSecurityLevel.Guest
                            .SubItems.Add("Gæst")
                        Case User.enmSecurityLevel.User
                            .SubItems.Add("Bruger")
                        Case User.enmSecurityLevel.Admin
                            .SubItems.Add("Database administrator")
                        Case Else
                    End Select
                    .SubItems.Add(oUser.UserStamp)
                    ' The fifth cell (SubItems index 4) shows the active state from Deleted.
                    ' chkActive_CheckStateChanged rewrites the same cell.
                    .SubItems.Add(IIf(oUser.Deleted, NOAMP(My.Resources.ResourceManager.GetString("str" & 126)), NOAMP(My.Resources.ResourceManager.GetString("str" & 125))))
                End With
            Next oUser
            .Visible = True
        End With

    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        SetVisibilty((Me), False)
        Close()
    End Sub

    Private Sub btnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelete.Click
        If (lstUsers.FocusedItem IsNot Nothing) Then
            ' The row's Tag holds the user object set in FillUsers.
            With CType((lstUsers.FocusedItem.Tag), Velvotro.User)
                Try
                    .Remove(False)
                Catch ex As Exception
                    ' The original error is kept as the inner exception. The list is not rebuilt
                    ' when removal fails, because the throw leaves before FillUsers.
                    Throw New Exception("Kan ikke slette bruger. Check at brugeren ikke har opprettet eller ændret informationer i et eller flere projekter.", ex)
                End Try
                FillUsers()
            End With
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnEdit.Click
        Dim oUser As User
        If lstUsers.FocusedItem IsNot Nothing Then
            oUser = CType(lstUsers.FocusedItem.Tag, Velvotro.User)
            frmUserEdit.SetUser(oUser)
            ' Modal, so Cancelled is read only after the editor has closed.
            ShowForm(frmUserEdit, FormShowConstants.Modal, Me)
            If frmUserEdit.Cancelled Then
            Else
                FillUsers()
            End If
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        Utility.Shell.Open("http://support.example/")
    End Sub

    Private Sub btnImportUsers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnImportUsers.Click
        frmUserImport.SetDestination(mDatabase)
        ShowForm(frmUserImport, FormShowConstants.Modal, Me)
        ' Runs after the import dialog closes, whatever its outcome.
        FillUsers()
    End Sub

    Private Sub btnNewUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNewUser.Click
        frmUserEdit.SetUser(mDatabase.GetUser(""))
        ShowForm(frmUserEdit, FormShowConstants.Modal, Me)
        ' The list is rebuilt only when the editor was not cancelled, which keeps the current
        ' selection otherwise.
        If frmUserEdit.Cancelled Then
        Else
            FillUsers()
        End If
    End Sub

    Private Sub btnProjectAccess_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnProjectAccess.Click
        ' The button is enabled only while lstProjects reports a selected node (see
        ' lstProjects_ItemSelected).
        frmProjectAdmin.DefaultInstance.SetProject(CType(lstProjects.SelectedItem, Project))
        frmProjectAdmin.DefaultInstance.ShowDialog()
    End Sub

    Private Sub chkActive_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkActive.CheckStateChanged
        Dim oLi As System.Windows.Forms.ListViewItem

        Try
            If (Not fFillingControls) AndAlso (mUser IsNot Nothing) Then
                If mUser.CanDelete Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' An unchecked box marks the user deleted. This is the inverse of the mapping
                    ' in lstUsers_ItemClick.
                    mUser.Deleted = (Me.chkActive.CheckState = System.Windows.Forms.CheckState.Unchecked)
                    mUser.Save("")
                    ' The row is looked up by the user's Key, and only its active cell is updated
                    ' instead of rebuilding the list.
                    oLi = lstUsers.Items.Item(mUser.Key)
                    oLi.SubItems(4).Text = IIf(mUser.Deleted, NOAMP(My.Resources.ResourceManager.GetString("str" & 126)), NOAMP(My.Resources.ResourceManager.GetString("str" & 125)))
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' The wait cursor is reset on failure too, before the error is shown.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            SHOWALERT(ex)
        End Try

    End Sub

    Private Sub SetLanguage()

        Dim oCol As System.Windows.Forms.ColumnHeader

        Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 116))
        Me.tabMain.TabPages.Item(0).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 117))
        Me.tabMain.TabPages.Item(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 118))

        btnNewUser.Text = My.Resources.ResourceManager.GetString("str" & 119)
        btnEdit.Text = My.Resources.ResourceManager.GetString("str" & 120)
        ' DELETE HIDDEN
        ' QUOTA HIDDEN
        chkActive.Text = My.Resources.ResourceManager.GetString("str" & 124)
        btnClose.Text = My.Resources.ResourceManager.GetString("str" & 104)
        btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
        btnProjectAccess.Text = My.Resources.ResourceManager.GetString("str" & 120)

        With lstUsers
            ' Identifikation
            oCol = .Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 121)), CInt(TwipsToPixelsX(1400)))
            ' Navn
            oCol = .Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 122)), CInt(TwipsToPixelsX(2500)))
            ' Adgangsniveau
            oCol = .Columns.Add("", NoAmp("Adgangsnivaeu"), CInt(TwipsToPixelsX(1600)))
            ' Oprettelsesdato
            oCol = .Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 123)), CInt(TwipsToPixelsX(2000)))
            ' Aktiv
            oCol = .Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & 124)), CInt(TwipsToPixelsX(1200)))
            .View = System.Windows.Forms.View.Details
        End With

    End Sub

    Private Sub frmDatabaseAdmin_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Columns are added here, once per load, and FillUsers fills one cell for each of them.
        SetLanguage()
        lstProjects.MultiSelect = False

    End Sub

    Private Sub lstProjects_ItemAction(ByVal Sender As System.Object, ByVal e As ctlList.ItemActionEventArgs) Handles lstProjects.ItemAction

        With e
            Dim oNode As NodeLib.INode = .refItem
            Select Case .dwAction
                ' Both the project-properties action and opening an item lead to the project
                ' access dialog.
                Case Velvotro.Enums.enmVelvotroFunctions.PROJECTPROPERTIES, Velvotro.Enums.enmVelvotroFunctions.OpenItem
                    btnProjectAccess_Click(btnProjectAccess, New System.EventArgs)
            End Select
        End With

    End Sub

    Private Sub lstProjects_ItemSelected(ByVal Sender As System.Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles lstProjects.ItemSelected

        Dim oNode As NodeLib.INode = e.refItem
        If Not (oNode Is Nothing) Then
            Me.btnProjectAccess.Enabled = True

        Else
            btnProjectAccess.Enabled = False
        End If

    End Sub

    Private Sub lstUsers_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstUsers.DoubleClick
        ' Double-click reuses the edit handler, then returns focus to the list.
        btnEdit_Click(btnEdit, New System.EventArgs())
        lstUsers.Focus()

    End Sub

    Private Sub lstUsers_ItemClick(ByVal sender As Object, ByVal arg As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstUsers.ItemSelectionChanged

        If arg.IsSelected Then
            mUser = CType(arg.Item.Tag, Velvotro.User)
            Me.btnEdit.Enabled = True
            ' Both the active box and delete depend on CanDelete. Edit is available for any
            ' selected user.
            Me.chkActive.Enabled = mUser.CanDelete
            Me.btnDelete.Enabled = mUser.CanDelete
            fFillingControls = True
            ' Not Deleted is True (-1) for an active user, and Math.Abs turns it into 1 (Checked).
            ' A deleted user gives False (0), which is Unchecked.
            Me.chkActive.CheckState = Math.Abs(CInt(Not mUser.Deleted))
            fFillingControls = False

        End If

    End Sub

    Private Sub lstUsers_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstUsers.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 shifts the modifier flags down. For example, Shift+Enter
        ' gives 1.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                KeyCode = 0
                ' Enter opens the same editor as double-click.
                btnEdit_Click(btnEdit, New System.EventArgs())
                lstUsers.Focus()
        End Select
    End Sub

    Private Sub tabMain_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Select Case tabMain.SelectedIndex
            Case 0
        End Select

    End Sub

    Private Sub lstUsers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstUsers.SelectedIndexChanged

    End Sub
End Class
