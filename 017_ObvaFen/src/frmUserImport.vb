' Lets the user bring user accounts into a target database and then save the chosen accounts at a
' chosen security level. Accounts come either from another connected database or from a domain
' machine. SetDestination must be called first: it stores the target in mDatabase and decides
' which source option is available. btnImport fills lstBrugere with checked rows whose Tag holds
' each user, and btnCopy saves the checked users and removes their rows. The source radio buttons,
' the database combo and the machine-name box keep each other in step through mInit, and
' CheckStartCopy enables btnCopy only while some row is checked.
Option Strict Off
Option Explicit On

Imports NodeLib
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Friend Class frmUserImport
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Target database that users are copied into and compared against; set by SetDestination and
	''' cleared when the form closes.
	''' </summary>
	Private mDatabase As Velvotro.Database
	''' <summary>
	''' True while code itself changes the source option or refills the list, so
	''' optSource_CheckedChanged does not replay the input handlers.
	''' </summary>
	Private mInit As Boolean
	
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

		mDatabase = Nothing
		Me.Close()
	End Sub
	
	Public Sub SetDestination(ByVal refDatabase As Velvotro.Database)
		Dim d As Velvotro.Database
		
		mDatabase = refDatabase
		
		' Candidate sources are connected databases where the current user has security level 2,
		' excluding the target itself, which is matched by DatabaseGUID.
		Dim aryItems As New NodeLib.Nodes
		For Each d In mDatabase.Desktop.ConnectedDatabases
			If d.Connected Then
                If d.CurrentUser.SecurityLevel = 2 Then
                    If d.DatabaseGUID <> mDatabase.DatabaseGUID Then
                        aryItems.Add(d)
                    End If
                End If
			End If
		Next 
		
		If aryItems.Count > 0 Then
			optSource(0).Enabled = True
			cmbDatabases.Enabled = True
			' The first candidate is preselected; the Nodes collection is indexed from 1 here.
			cmbDatabases.SetRootItem(aryItems, aryItems.Item(1), False)
			If cmbDatabases.Visible Then cmbDatabases.Focus()
		Else
			' With no other eligible database, only the domain source is usable, so it is forced
			' on and the combo is disabled.
			optSource(0).Enabled = False
			optSource(1).Checked = True
            cmbDatabases.Enabled = False
			If txtMachineName.Visible Then txtMachineName.Focus()
		End If
		
	End Sub
	
	Private Sub btnCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCopy.Click
		
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		Try
			
			Dim i As Integer
			Dim aryListItemCollection As ListView.ListViewItemCollection
			aryListItemCollection = lstBrugere.Items
			
			Dim mCounter As Integer
			Dim ItemsToAdd As Integer
			Dim objUser As Velvotro.User
            Dim mCount As Integer
			
			' A first pass counts checked rows so the progress bar can show a percentage; with 3
			' checked rows it steps 33, 67, 100, because CInt rounds 33.3 and 66.7.
			For i = 0 To aryListItemCollection.Count - 1
				If aryListItemCollection.Item(i).Checked Then
					mCount = mCount + 1
				End If
			Next i
			
			For i = 0 To aryListItemCollection.Count - 1
				If aryListItemCollection.Item(i).Checked Then
					
					mCounter = mCounter + 1
					
					pb.Value = CInt(mCounter / mCount * 100)
					pb.Refresh()
					
					objUser = CType(aryListItemCollection.Item(i).Tag, Velvotro.User)
					' The level is the combo index, 0 to 2, in the order filled by
					' frmUserImport_Load.
					objUser.ChangeSecurityLevel(cmbLevels.SelectedIndex)
					objUser.Save("")
					
				End If
			Next i
			
			' Removal runs backwards so the lower indices stay valid after each RemoveAt.
			For i = aryListItemCollection.Count - 1 To 0 Step -1
				If aryListItemCollection.Item(i).Checked Then
					aryListItemCollection.RemoveAt(i)
				End If
			Next i
			
			pb.Value = 0
			
			CheckStartCopy()
			
			aryListItemCollection = Nothing
			Cursor = System.Windows.Forms.Cursors.Default
			
		Catch e As System.Exception
			Cursor = System.Windows.Forms.Cursors.Default
			SHOWALERT(e)
		End Try
		
	End Sub
	
	Private Sub btnImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnImport.Click
		
		Dim objListItem As ListViewItem
		Dim objUser As Velvotro.User
		Dim objUsers As Velvotro.Users
		
		Try
			Cursor = System.Windows.Forms.Cursors.WaitCursor
			
			' Select Case True picks whichever source radio button is checked: the combo source
			' gets users through CopyUsers against mDatabase, and the text source uses a domain
			' import with the trimmed machine name.
			Select Case True
				Case optSource(0).Checked
					Dim objDatabase As Velvotro.Database
					
					objDatabase = CType(cmbDatabases.SelectedItem, Velvotro.Database)
					objUsers = objDatabase.Users.CopyUsers(mDatabase)
					
				Case optSource(1).Checked
					objUsers = Velvotro.Desktop.DefaultInstance.ImportUsersFromDomain(mDatabase, Trim(txtMachineName.Text))
			End Select
			
			mInit = True
			
			With lstBrugere
				.Visible = False
				.Items.Clear()
				.Columns.Clear()
				
				With .Columns
					.Clear()
					.Add("", "Logon", CInt(VB6.TwipsToPixelsX(1600)))
					.Add("", "Navn", CInt(VB6.TwipsToPixelsX(2500)))
					.Add("", "Niveau", CInt(VB6.TwipsToPixelsX(1500)))
				End With
				
				.MultiSelect = False
				.FullRowSelect = True
				.CheckBoxes = True
				.View = System.Windows.Forms.View.Details
				
				With .Items
					For Each objUser In objUsers
						objListItem = .Add(objUser.UserGUID, objUser.UserLogon, "")
						With objListItem
							' Every row starts checked, so after a fetch that finds users, btnCopy
							' is enabled.
							.Checked = True
							.SubItems.Add(objUser.Fullname)
							.SubItems.Add(objUser.SecurityLevelName)
							' btnCopy_Click casts this Tag back to Velvotro.User.
							.Tag = objUser
						End With
					Next 
				End With
				If .Items.Count > 0 Then
					.Enabled = True
					.FocusedItem = .Items.Item(0)
					.FocusedItem.Selected = True
				Else
					' The placeholder row is unchecked and has no Tag, and the list is disabled,
					' so CheckStartCopy leaves btnCopy disabled.
					.Items.Add("Ingen nye brugere fundet")
					.Enabled = False
				End If
				
				.Visible = True
			End With
			
			mInit = False
			CheckStartCopy()
			Cursor = System.Windows.Forms.Cursors.Default
		Catch e As System.Exception
			Cursor = System.Windows.Forms.Cursors.Default
            SHOWALERT(e)
		End Try
		
	End Sub
	
	''' <summary>
	''' Enables btnCopy and makes it the default button as soon as one checked row is found;
	''' otherwise disables it.
	''' </summary>
	Private Sub CheckStartCopy()
		Dim i As Integer
		
		For i = 0 To lstBrugere.Items.Count - 1
			If lstBrugere.Items.Item(i).Checked Then
				btnCopy.Enabled = True
				VB6.SetDefault(btnCopy, btnCopy.Enabled)
				Exit Sub
			End If
		Next i
		
		btnCopy.Enabled = False
	End Sub
	
	Private Sub btnReverse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReverse.Click
		Dim itemX As ListViewItem
		
		lstBrugere.Visible = False
		
		' Each toggle raises ItemChecked, which also calls CheckStartCopy; the final call below
		' still runs when the list is empty.
		For	Each itemX In lstBrugere.Items
			itemX.Checked = Not itemX.Checked
		Next itemX
		
		lstBrugere.Visible = True
		CheckStartCopy()
	End Sub
	
	Private Sub btnSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectAll.Click
		Dim itemX As ListViewItem
		
		lstBrugere.Visible = False
		
		For	Each itemX In lstBrugere.Items
			itemX.Checked = True
		Next itemX
		
		lstBrugere.Visible = True
		CheckStartCopy()
	End Sub
	
	Private Sub btnSelectNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectNone.Click
		Dim itemX As ListViewItem
		
		lstBrugere.Visible = False
		For	Each itemX In lstBrugere.Items
			itemX.Checked = False
		Next itemX
		
		lstBrugere.Visible = True
		CheckStartCopy()
	End Sub
	
    Private Sub cmbDatabases_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles cmbDatabases.ItemSelected
        Dim objNode As INode

        objNode = e.refItem
        ' Choosing a database selects the database source; mInit stops the resulting
        ' CheckedChanged from calling back into this handler.
        If Not optSource(0).Checked Then
            mInit = True
            optSource(0).Checked = True
            mInit = False
        End If
        ' Import is possible only when a database is actually selected.
        If Not (objNode Is Nothing) Then
            btnImport.Enabled = True
        Else
            btnImport.Enabled = False
        End If
    End Sub

	Private Sub frmUserImport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		txtMachineName.Text = Velvotro.Desktop.DefaultInstance.Settings.DomainServer
		
		cmbLevels.Items.Add("Gæst")
		cmbLevels.Items.Add("Bruger")
		cmbLevels.Items.Add("Database administrator")
		' Index 1 is the level passed to ChangeSecurityLevel unless the user picks another.
		cmbLevels.SelectedIndex = 1
	End Sub
	
	Private Sub lstBrugere_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstBrugere.Enter
		' Entering the list moves the default button from import to copy, but only when copy is
		' enabled.
		VB6.SetDefault(btnImport, False)
		VB6.SetDefault(btnCopy, btnCopy.Enabled)
	End Sub
	
	Private Sub lstBrugere_ItemCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ItemCheckedEventArgs) Handles lstBrugere.ItemChecked
		Dim aryListItem As ListViewItem
		
		aryListItem = eventArgs.Item
		
		CheckStartCopy()
	End Sub
	
	Private Sub optSource_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSource.CheckedChanged
		' eventSender is late-bound under Option Strict Off. When a radio button becomes checked
		' outside mInit, the matching input handler is rerun so btnImport reflects that source.
		If eventSender.Checked Then
			Dim Index As Short = optSource.GetIndex(eventSender)
			If Not mInit Then
				Select Case Index
					Case 0
						cmbDatabases_ItemSelected(cmbDatabases, New ctlCombo.ItemSelectedEventArgs(cmbDatabases.SelectedItem))
					Case 1
						txtMachineName_TextChanged(txtMachineName, New System.EventArgs())
				End Select
			End If
		End If
	End Sub
	
	Private Sub txtMachineName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMachineName.TextChanged
		' Typing a machine name switches to the domain source, guarded by mInit in the same way as
		' cmbDatabases_ItemSelected.
		If Not optSource(1).Checked Then
			mInit = True
			optSource(1).Checked = True
			mInit = False
		End If
		
		VB6.SetDefault(btnCopy, False)
		' Import needs a non-blank name; for example, "  " trims to length 0 and disables the
		' button.
		btnImport.Enabled = (Len(Trim(txtMachineName.Text)) > 0)
		VB6.SetDefault(btnImport, btnImport.Enabled)
	End Sub
	
	Private Sub txtMachineName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMachineName.Enter
		' Focusing the box makes import the default button only if it is enabled.
		VB6.SetDefault(btnImport, btnImport.Enabled)
	End Sub
End Class
