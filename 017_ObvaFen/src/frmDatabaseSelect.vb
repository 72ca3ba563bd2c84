' Lets the user pick or create a database of one of three kinds, each on its own tab: a file
' database in a folder, a SQL Server database or a MySQL database. Switching tabs calls SetDBType,
' which restores that kind's remembered server, login and password from the per-type arrays,
' reloads its database list through RefreshDatabases and fills the matching list control.
' Selecting a list item or typing a name runs an ItemSelected handler that sets mCurrAction and
' the create button's state. btnCreate_Click then either creates a new database after asking for
' admin credentials or registers the selected one, and the mInit flag keeps name boxes and lists
' from re-triggering each other's events.
Imports NodeLib
Imports Velvotro
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms

Friend Class frmDatabaseSelect
	Inherits System.Windows.Forms.Form
	
   ''' <summary>
   ''' What the create button will do, decided by the ItemSelected handlers and read by
   ''' btnCreate_Click: None disables the button, Create makes a new database, Register registers
   ''' the selected one.
   ''' </summary>
   Enum enmAction
      dbActionNone = 0
      dbActionCreate = 1
      dbActionRegister = 2
   End Enum
	''' <summary>
	''' Values match the tab indexes (0, 1, 2), so vsIndexTab1_ClickEvent passes SelectedIndex
	''' straight to SetDBType, and they index every per-type array below.
	''' </summary>
	Enum enmDBType
		dbVelvotroFile = 0
		dbSQLServer = 1
		dbMySQL = 2
	End Enum
	
	Private Shared mInstance As frmDatabaseSelect
	Public Shared ReadOnly Property DefaultInstance() As frmDatabaseSelect
		Get
			' Created lazily on first access and then reused, so every caller shares one form and
			' the per-type state it holds.
			If mInstance Is Nothing Then
				mInstance = New frmDatabaseSelect()
			End If
			DefaultInstance = mInstance
		End Get
	End Property
	
	Private mCurrDBType As enmDBType
	''' <summary>
	''' Per-type state indexed by enmDBType; each array has four slots (0 to 3) and only the first
	''' three are used. A tab keeps its own server, login, password and security choice when the
	''' user switches away and back.
	''' </summary>
	Private mDatabases(3) As Velvotro.Databases
	Private mLocations(3) As String
	Private mUIDs(3) As String
	Private mPWDs(3) As String
	''' <summary>
	''' 0 or 1 for the chosen login option, as set by optSecurity_CheckedChanged or
	''' RadioButton_CheckedChanged.
	''' </summary>
	Private mSecurity(3) As Integer
	Private mCurrAction As enmAction
	''' <summary>
	''' Re-entrancy guard: a handler that writes a name box or triggers a list selection sets it so
	''' the resulting TextChanged or ItemSelected handler does not call back into it.
	''' </summary>
	Dim mInit As Boolean
	
	
	Private Sub btnBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrowse.Click
        Dim tmpDatabases As Velvotro.Databases
        Dim mUserName As String
        Dim mPassword As String
		
		Try
			
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			
			' With the first security option chosen the locals stay Nothing, so no user name or
			' password is sent to the server query.
			If _optSecurity_1.Checked Then
				mUserName = txtUserName.Text
				mPassword = txtPassword.Text
			End If
			
            tmpDatabases = Velvotro.Desktop.DefaultInstance.MyComputer.GetServerDatabases(txtSQL.Text, mUserName, mPassword, Me.CurrDBKey)
			
			' Fills the SQL Server list; the server, login and password are stored only after the
			' query succeeds, so a failed browse keeps the previous values.
			Databases = tmpDatabases
			mLocations(mCurrDBType) = txtSQL.Text
			mPWDs(mCurrDBType) = txtPassword.Text
			mUIDs(mCurrDBType) = txtUserName.Text
			txtNew.Enabled = True
		Catch ex As Exception
			SHOWALERT(ex)
		Finally
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End Try
		
	End Sub
	
	''' <summary>
	''' The MySQL tab's 'Vis databaser', as btnBrowse_Click on the SQL Server tab.
	''' </summary>
	Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
		Dim mUserName As String
		Dim mPassword As String

		Try
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			' As on the SQL Server tab, Nothing is passed for login and password unless the second
			' option is checked.
			If RadioButton2.Checked Then
				mUserName = CtlTextBox2.Text
				mPassword = CtlTextBox3.Text
			End If

			Databases = Velvotro.Desktop.DefaultInstance.MyComputer.GetServerDatabases(CtlTextBox1.Text, mUserName, mPassword, Me.CurrDBKey)
			mLocations(mCurrDBType) = CtlTextBox1.Text
			mPWDs(mCurrDBType) = CtlTextBox3.Text
			mUIDs(mCurrDBType) = CtlTextBox2.Text
			TextBox2.Enabled = True
		Catch ex As Exception
			SHOWALERT(ex)
		Finally
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End Try

	End Sub

	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub
	
	Private Sub btnCreate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCreate.Click
		
		Try
            ' Settings are saved before anything else, so a folder picked in lstFolders_Change
            ' persists even if the create or register below fails.
            Velvotro.Desktop.DefaultInstance.Settings.Save()
			
			Dim dbCurrent As Velvotro.Database
			Dim dbNew As Velvotro.Database
			' dbCurrent is only used by the Register branch; in Create mode the new database comes
			' from the fields below.
			Select Case mCurrDBType
				Case enmDBType.dbVelvotroFile
					dbCurrent = Me.CtlList1.SelectedItem
				Case enmDBType.dbMySQL
					dbCurrent = Me.lstDatabases.SelectedItem
				Case enmDBType.dbSQLServer
					dbCurrent = Me.CtlList2.SelectedItem
			End Select
			
			If mCurrAction = enmAction.dbActionCreate Then
				With frmUserInfo.DefaultInstance
					
					' The new database's first login is proposed as "Admin"; the dialog returns
					' the name, password and repeated password used in both create calls.
					.UserLogon = "Admin"
					frmUserInfo.DefaultInstance.ShowDialog(Me) ' Vis dialogen.
					
					If Not .Cancelled Then
						Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
						Me.Visible = False
						dbNew = Nothing
						If mCurrDBType = enmDBType.dbVelvotroFile Then
							' Adds the extension only when ".MDB" appears nowhere in the name,
							' case-insensitively: "Kunder" becomes "Kunder.mdb", while
							' "kunder.MDB" is kept as typed.
							If InStr(UCase(txtNew.Text), ".MDB") = 0 Then
                                        txtNew.Text = txtNew.Text & ".mdb"
                        End If

                                ' Hiding, repainting and pumping messages first lets the form
                                ' leave the screen before the create call blocks the UI thread.
                                Me.Hide()
                                Me.Refresh()
                                Windows.Forms.Application.DoEvents()

                                ' The file path is the stored folder text followed directly by the
                                ' name, with no separator added here.
                                dbNew = Velvotro.Desktop.DefaultInstance.MyComputer.CreateFolderDatabase(mLocations(mCurrDBType) & txtNew.Text, .UserLogon, .Password, .PasswordRepeat, mUIDs(mCurrDBType), mPWDs(mCurrDBType), CurrDBKey)
                            Else
                                Me.Hide()
                                Me.Refresh()
                                Windows.Forms.Application.DoEvents()

                                ' The database name comes from the SQL Server tab's box or the
                                ' MySQL tab's box, depending on the current type.
                                dbNew = Velvotro.Desktop.DefaultInstance.MyComputer.CreateServerDatabase(mLocations(mCurrDBType), .UserLogon, .Password, .PasswordRepeat, IIf(mCurrDBType = enmDBType.dbSQLServer, TextBox1.Text, TextBox2.Text), mUIDs(mCurrDBType), mPWDs(mCurrDBType), CurrDBKey)
                        End If
                    Else
                        ' Cancelling the credentials dialog leaves this form open and does nothing
                        ' else.
                        frmUserInfo.Close()
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If
                End With
                frmUserInfo.Close()
					
			Else
                ' Registers the existing database with the login and password stored for this type
                ' by the last successful browse.
                dbCurrent.Register(mUIDs(mCurrDBType), mPWDs(mCurrDBType))
				
			End If
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Me.Close()
			
		Catch ex As Exception
			' On failure the user-info dialog is closed and this dialog is shown again, because it
			' may have been hidden before the error; it stays on the tab the user was on.
			Me.Cursor = System.Windows.Forms.Cursors.Default
			frmUserInfo.Close()
			' The VisibleChanged handler resets the tab to the first one when the form is shown
			' again, so the index is saved first and restored after.
			Dim tabIndex As Integer = Me.vsIndexTab1.SelectedIndex
			Me.Visible = True
			Me.vsIndexTab1.SelectedIndex = tabIndex
			SHOWALERT(ex)
		End Try
		
	End Sub
	
	Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
		
		Utility.Shell.Open("http://support.docsuite.example/")
		
	End Sub
	
	Private Sub SetLanguage()
		
		' Captions are looked up by resource keys built from "str" and a number; several keys are
		' shared by the matching labels and options on the SQL Server and MySQL tabs.
		Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 136))
		Me.btnCreate.Text = My.Resources.ResourceManager.GetString("str" & 138)
		Me.btnClose.Text = My.Resources.RES_CANCEL
		Me.btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
		Me.lblServerName.Text = My.Resources.ResourceManager.GetString("str" & 132)
		Me.Label7.Text = My.Resources.ResourceManager.GetString("str" & 132)
		Me.lblDatabases.Text = My.Resources.ResourceManager.GetString("str" & 136)
		Me.lblSQLSecurity.Text = My.Resources.ResourceManager.GetString("str" & 133)
		Me.Label4.Text = My.Resources.ResourceManager.GetString("str" & 133)
		Me._optSecurity_0.Text = My.Resources.ResourceManager.GetString("str" & 134)
		Me.RadioButton1.Text = My.Resources.ResourceManager.GetString("str" & 134)
		Me._optSecurity_1.Text = My.Resources.ResourceManager.GetString("str" & 131)
		Me.RadioButton2.Text = My.Resources.ResourceManager.GetString("str" & 131)
		Me.lblUserName.Text = My.Resources.ResourceManager.GetString("str" & 112)
		Me.Label6.Text = My.Resources.ResourceManager.GetString("str" & 112)
		Me.lblPassword.Text = My.Resources.ResourceManager.GetString("str" & 113)
		Me.Label5.Text = My.Resources.ResourceManager.GetString("str" & 113)
		Me.btnBrowse.Text = My.Resources.ResourceManager.GetString("str" & 135) & " >>"
		Me.Button1.Text = My.Resources.ResourceManager.GetString("str" & 135) & " >>"
		
		' The ampersand marks the access key for this label.
		Me.lblNew.Text = "Database &navn"
		
	End Sub
	
    ''' <summary>
    ''' Each MyComputer query and create call receives this key to choose the database kind; it
    ''' follows mCurrDBType, not any argument.
    ''' </summary>
    Public ReadOnly Property CurrDBKey() As String
        Get
            Select Case mCurrDBType
                Case enmDBType.dbVelvotroFile    ' Folder
                    Return "JET4"
                Case enmDBType.dbSQLServer    ' SQL Server
                    Return "SQL7"
                Case enmDBType.dbMySQL    ' MySQL
                    Return "MYSQL"
            End Select
        End Get
    End Property

	''' <summary>
	''' Get returns the cached list for the current type. Set only fills the current tab's list
	''' control and preselects the typed name; the cache array is written by RefreshDatabases.
	''' </summary>
	Private Property Databases() As Velvotro.Databases
		
		Get
			Databases = mDatabases(mCurrDBType)
		End Get
		Set(ByVal Value As Velvotro.Databases)
			
			Select Case mCurrDBType
				Case enmDBType.dbSQLServer
					Me.CtlList2.SetListData(Value, "DATABASES", Nothing, Nothing)
					Me.CtlList2.SelectByName(txtNew.Text)
				Case enmDBType.dbVelvotroFile
					Me.CtlList1.SetListData(Value, "DATABASES", Nothing, Nothing)
					Me.CtlList1.SelectByName(Me.TextBox1.Text)
				Case enmDBType.dbMySQL
					Me.lstDatabases.SetListData(Value, "DATABASES", Nothing, Nothing)
					Me.lstDatabases.SelectByName(Me.TextBox2.Text)
			End Select
			
		End Set
		
	End Property
	
	Public Sub RefreshDatabases(ByVal dwDBType As enmDBType)
		
        ' The folder list is always re-read; a server list is queried only when a server name is
        ' stored for that type, otherwise its cache is cleared to Nothing.
        If dwDBType = enmDBType.dbVelvotroFile Then
            mDatabases(0) = Velvotro.Desktop.DefaultInstance.MyComputer.GetFolderDatabases(mLocations(0))
        ElseIf Len(mLocations(dwDBType)) > 0 Then
            ' CurrDBKey reflects mCurrDBType, so callers pass mCurrDBType here to keep the key and
            ' the type in step.
            mDatabases(dwDBType) = Velvotro.Desktop.DefaultInstance.MyComputer.GetServerDatabases(mLocations(dwDBType), mUIDs(dwDBType), mPWDs(dwDBType), CurrDBKey())
        Else
            mDatabases(dwDBType) = Nothing
        End If

    End Sub
	
	Public Sub SetDBType(ByVal dwDBType As enmDBType)
		
		' The type must be set first: the field restore, CurrDBKey, the Databases setter and the
		' selection handlers below all read mCurrDBType.
		mCurrDBType = dwDBType
		If mCurrDBType = enmDBType.dbVelvotroFile Then
			frameSQL.Visible = False
			Err.Clear()
			
            ' lstFolders_Change reads this box, normalises it into mLocations(0), reloads the file
            ' list and writes the path back to the settings.
            Me.dbFolderTextBox.Text = Velvotro.Desktop.DefaultInstance.Settings.DatabasePath
			lstFolders_Change(Nothing, New System.EventArgs())
			
		ElseIf mCurrDBType = enmDBType.dbMySQL Then
			' The MySQL tab has server, login and password boxes of its own.
			CtlTextBox1.Text = IIf(Len(mLocations(mCurrDBType)) = 0, Velvotro.Desktop.DefaultInstance.Settings.SQLServer, mLocations(mCurrDBType))
			RadioButton1.Checked = mSecurity(mCurrDBType) = 0
			RadioButton2.Checked = mSecurity(mCurrDBType) = 1
			CtlTextBox3.Text = mPWDs(mCurrDBType)
			CtlTextBox2.Text = mUIDs(mCurrDBType)
		Else
				
			frameSQL.Visible = True
			If Len(mLocations(mCurrDBType)) = 0 Then
				txtSQL.Text = Velvotro.Desktop.DefaultInstance.Settings.SQLServer
			Else
				txtSQL.Text = mLocations(mCurrDBType)
			End If
			
			' The radio buttons' CheckedChanged handlers then set the login boxes read-only or
			' editable to match.
			Select Case mSecurity(mCurrDBType)
				Case 0
					_optSecurity_0.Checked = True
				Case 1
					_optSecurity_1.Checked = True
			End Select
			txtPassword.Text = mPWDs(mCurrDBType)
			txtUserName.Text = mUIDs(mCurrDBType)
			
		End If
		
		' The list is re-queried on every type switch, so it reflects the remembered server and
		' login for that tab.
		RefreshDatabases(mCurrDBType)
		Databases = mDatabases(mCurrDBType)
	
		Me.txtNew.Text = Me.txtNew.Text
        ' Re-running the name lookup makes the selection and create-button state match the freshly
        ' filled list.
        txtNew_Change(txtNew, Nothing)

    End Sub
	
    Private Sub frmDatabaseSelect_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' Showing the form always returns it to the first tab; the resulting
            ' SelectedIndexChanged runs SetDBType for the file type.
            Me.vsIndexTab1.SelectedIndex = 0
        End If
    End Sub

    Private Sub frmDatabaseSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SetLanguage()

        Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = System.Windows.Forms.Cursor.Current
        ' Cursor.Current is set and restored around the tab and list setup.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        With Me.vsIndexTab1


            .TabPages(0).Text = "Microsoft Access"

            .TabPages(1).Text = "Microsoft SQL Server"

            .TabPages(2).Text = "MySQL Server"
        End With

        mLocations(0) = Velvotro.Desktop.DefaultInstance.Settings.DatabasePath
        ' The folder path must be stored before SetDBType, which loads the file list from it.
        SetDBType(enmDBType.dbVelvotroFile)
        System.Windows.Forms.Cursor.Current = oldCursor

        Me.lstDatabases.ChangeViewStyle(System.Windows.Forms.View.LargeIcon)

    End Sub
	
    Private Sub optSecurity_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSecurity.CheckedChanged
        If eventSender.Checked Then
            ' The option's index in the control array equals the security value: 0 makes login and
            ' password read-only, 1 makes them editable.
            Dim Index As Short = optSecurity.GetIndex(eventSender)
            txtUserName.ViewOnly = Index = 0
            txtPassword.ViewOnly = txtUserName.ViewOnly
            mSecurity(mCurrDBType) = Index
        End If
    End Sub

    ''' <summary>
    ''' The MySQL tab's login choice, as optSecurity on the SQL Server tab.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        If eventSender.Checked Then
            CtlTextBox2.ViewOnly = RadioButton1.Checked
            CtlTextBox3.ViewOnly = CtlTextBox2.ViewOnly
            mSecurity(mCurrDBType) = IIf(RadioButton1.Checked, 0, 1)
        End If
    End Sub

    ''' <summary>
    ''' Sets mCurrAction from the selection. Example: with a server stored, no item selected and
    ''' "Kunder" typed, the action is Create and the button reads "&amp;Opret"; with a blank name it
    ''' is None and disabled; picking an existing item gives Register and copies its name into the
    ''' box.
    ''' </summary>
    Private Sub lstDatabases_ItemSelected(ByVal Sender As Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles lstDatabases.ItemSelected
        Dim CurrItem As INode
        CurrItem = e.refItem

        ' Runs only for the server types; the file type is greater than none of them.
        If mCurrDBType > enmDBType.dbVelvotroFile Then

            If CurrItem Is Nothing Then
                If Len(mLocations(mCurrDBType)) > 0 Then
                    If Len(Trim(TextBox2.Text)) > 0 Then
                        mCurrAction = enmAction.dbActionCreate
                    Else
                        mCurrAction = enmAction.dbActionNone
                    End If
                Else
                    mCurrAction = enmAction.dbActionNone
                End If
            Else
                ' Copying the item's name raises TextBox2's TextChanged; mInit stops that handler
                ' from reselecting and calling back in here.
                If Not mInit Then
                    mInit = True
                    Me.TextBox2.Text = CurrItem.Name
                    mInit = False
                End If

                mCurrAction = enmAction.dbActionRegister

            End If

            If mCurrAction = enmAction.dbActionNone Then
                Me.btnCreate.Enabled = False
            Else
                Me.btnCreate.Enabled = True
                If mCurrAction = enmAction.dbActionCreate Then
                    Me.btnCreate.Text = "&Opret"
                Else
                    Me.btnCreate.Text = "&Register"
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Same create, register or none logic as lstDatabases_ItemSelected, using txtNew as the name
    ''' box.
    ''' </summary>
    Private Sub CtlList1_itemSelected(ByVal Sender As Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles CtlList1.ItemSelected
        Dim CurrItem As INode
        CurrItem = e.refItem

        If mCurrDBType > enmDBType.dbVelvotroFile Then

            If CurrItem Is Nothing Then
                If Len(mLocations(mCurrDBType)) > 0 Then
                    If Len(Trim(txtNew.Text)) > 0 Then
                        mCurrAction = enmAction.dbActionCreate
                    Else
                        mCurrAction = enmAction.dbActionNone
                    End If
                Else
                    mCurrAction = enmAction.dbActionNone
                End If
            Else
                If Not mInit Then
                    mInit = True
                    Me.txtNew.Text = CurrItem.Name
                    mInit = False
                End If

                mCurrAction = enmAction.dbActionRegister

            End If

            If mCurrAction = enmAction.dbActionNone Then
                Me.btnCreate.Enabled = False
            Else
                Me.btnCreate.Enabled = True
                If mCurrAction = enmAction.dbActionCreate Then
                    Me.btnCreate.Text = "&Opret"
                Else
                    Me.btnCreate.Text = "&Register"
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Same logic for the SQL Server list, using TextBox1 as the name box.
    ''' </summary>
    Private Sub ctlList2_ItemSelected(ByVal Sender As Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles CtlList2.ItemSelected
        Dim CurrItem As INode
        CurrItem = e.refItem

        If mCurrDBType > enmDBType.dbVelvotroFile Then

            If CurrItem Is Nothing Then
                If Len(mLocations(mCurrDBType)) > 0 Then
                    If Len(Trim(TextBox1.Text)) > 0 Then
                        mCurrAction = enmAction.dbActionCreate
                    Else
                        mCurrAction = enmAction.dbActionNone
                    End If
                Else
                    mCurrAction = enmAction.dbActionNone
                End If
            Else
                If Not mInit Then
                    mInit = True
                    Me.TextBox1.Text = CurrItem.Name
                    mInit = False
                End If

                mCurrAction = enmAction.dbActionRegister

            End If

            If mCurrAction = enmAction.dbActionNone Then
                Me.btnCreate.Enabled = False
            Else
                Me.btnCreate.Enabled = True
                If mCurrAction = enmAction.dbActionCreate Then
                    Me.btnCreate.Text = "&Opret"
                Else
                    Me.btnCreate.Text = "&Register"
                End If
            End If


        End If

    End Sub

    Private Sub lstFolders_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Called from SetDBType and chooseFolderButton_Click, so the folder box is the single
        ' source for the file-database location.
        mLocations(0) = MACRO_FIXPATH(Me.dbFolderTextBox.Text)

        ' Called with the file type active in both callers, so the folder list is what gets
        ' reloaded here.
        RefreshDatabases(mCurrDBType)
        Databases = mDatabases(0)

        ' Gem mappen i programindstillingerne, så næste gang man starter
        ' programmet, så åbner folderdatabasen automatisk i sidste valgte mappe.
        Velvotro.Desktop.DefaultInstance.Settings.DatabasePath = mLocations(0)

    End Sub

    ''' <summary>
    ''' Typing a name selects the matching list item by trimmed name, then runs the selection logic
    ''' with mInit set so it does not write the box back.
    ''' </summary>
    Private Sub textBoxt1_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If Not mInit Then
            CtlList2.SelectByName(Trim(TextBox1.Text))
            mInit = True
            ctlList2_ItemSelected(CtlList2, New ctlList.ItemSelectedEventArgs(CtlList2.SelectedItem))
            mInit = False
        End If
    End Sub

    Private Sub textBoxt2_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If Not mInit Then
            lstDatabases.SelectByName(Trim(TextBox2.Text))
            mInit = True
            Me.lstDatabases_ItemSelected(lstDatabases, New ctlList.ItemSelectedEventArgs(lstDatabases.SelectedItem))
            mInit = False
        End If

    End Sub

    ''' <summary>
    ''' Typing in txtNew selects by name in lstDatabases and runs that list's selection logic with
    ''' mInit set.
    ''' </summary>
    Private Sub txtNew_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtNew.TextChanged
        If Not mInit Then
            lstDatabases.SelectByName(Trim(txtNew.Text))
            mInit = True
            Me.lstDatabases_ItemSelected(lstDatabases, New ctlList.ItemSelectedEventArgs(lstDatabases.SelectedItem))
            mInit = False
        End If
    End Sub

    ''' <summary>
    ''' Browsing needs a server name; a blank or whitespace-only name disables the button.
    ''' </summary>
    Private Sub txtSQL_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        If Len(Trim(txtSQL.Text)) > 0 Then
            btnBrowse.Enabled = True
        Else
            btnBrowse.Enabled = False
        End If
    End Sub

    Private Sub vsIndexTab1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vsIndexTab1.SelectedIndexChanged

        SetDBType(Me.vsIndexTab1.SelectedIndex)
        If mCurrDBType = enmDBType.dbSQLServer Then
            ' The name box is enabled only once this tab has a cached list; otherwise focus moves
            ' to the browse button so the user queries the server first.
            If (Not mDatabases(enmDBType.dbSQLServer) Is Nothing) Then
                txtNew.Enabled = True
            Else
                txtNew.Enabled = False
                btnBrowse.Focus()
            End If
        End If

        If mCurrDBType = enmDBType.dbMySQL Then
            If (Not mDatabases(enmDBType.dbMySQL) Is Nothing) Then
                TextBox2.Enabled = True
            Else
                TextBox2.Enabled = False
                Button1.Focus()
            End If
        End If

    End Sub

    Private Sub chooseFolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chooseFolderButton.Click
        Dim mDialog As New FolderBrowserDialog
        ' The dialog opens at the current folder; on OK the new path is written to the box and
        ' lstFolders_Change reloads the list and saves the setting.
        mDialog.SelectedPath = dbFolderTextBox.Text
        If mDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dbFolderTextBox.Text = mDialog.SelectedPath
            lstFolders_Change(Nothing, New System.EventArgs)
        End If
    End Sub
End Class
