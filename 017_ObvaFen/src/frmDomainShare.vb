' Lets the user share a database either over the internet or with one chosen domain. SetDatabase
' must be called before the form is shown: it stores the database, fills the domain list and
' starts in all-mode with the single-domain option disabled. Selecting a domain enables and picks
' the single option, and OK applies whichever mode is checked.
Imports Velvotro
Friend Class frmDomainShare
    Inherits System.Windows.Forms.Form
	
	Private mDatabase As Database
	
	Public Sub SetDatabase(ByVal refDatabase As Database)
		mDatabase = refDatabase
		lstDomains.SetListData(Desktop.DefaultInstance.Settings.Domains, "AUTOTEXTS", Nothing, Nothing)
		optAll.Checked = True
		optSingle.Enabled = False
	End Sub
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		Try
			If optAll.Checked Then
				mDatabase.InternetShared = False
				mDatabase.InternetShared = True
			Else
				mDatabase.DomainShare(lstDomains.SelectedItem.Key)
			End If
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Me.Close()
			
		Catch ex As Exception
			Me.Cursor = System.Windows.Forms.Cursors.Default
			' On an error the form stays open with the normal cursor, so the user can retry or
			' cancel.
			SHOWALERT(ex)
		End Try
		
	End Sub
	
	Private Sub frmDomainShare_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub lstDomains_ItemSelected(ByVal Sender As Object, ByVal e As ObvaFen.ctlList.ItemSelectedEventArgs) Handles lstDomains.ItemSelected
		If Not e.refItem Is Nothing Then
			optSingle.Enabled = True
			optSingle.Checked = True
		End If
	End Sub
	
End Class
