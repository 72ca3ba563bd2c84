' A folder picker form. The caller sets SelectedFolder to seed the drive and directory lists,
' shows the form, then reads CancelError and SelectedFolder after OK or Cancel hides it. Clicking
' a directory makes it the choice, and changing the drive reseeds the lists through the setter.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Friend Class frmFolderSelect
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True while the SelectedFolder setter moves the lists, so the drive-change handler does not
    ''' call the setter again.
    ''' </summary>
    Private mInit As Boolean
	Private mInitFolder As String
	Private mCancel As Boolean
	Private mFolder As String
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles btnCancel.Click
		mCancel = True
		Me.Hide()
		Me.Refresh()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub btnCreate_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles btnCreate.Click
		Dim path, curr As String
		
		Try
			path = modClientMacros.MACRO_FIXPATH(mFolder) & txtNewFolder.Text
			
			curr = VB.CurDir
			
			Try
				' MkDir gets a relative name, so the drive and directory switch to mFolder first;
				' Finally restores the earlier directory even when MkDir fails.
				ChDrive(VB.Left(path, 1))
				ChDir(mFolder)
				MkDir(txtNewFolder.Text)
			Finally
				ChDir(curr)
			End Try
			
			' Only reached on success: the list moves into the new folder and it becomes the
			' choice.
			folders.Path = path
			
			mFolder = path
		Catch ex As Exception
			Call SHOWALERT(ex)
		End Try
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles btnOK.Click
		mCancel = False
		Me.Hide()
		Me.Refresh()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Public ReadOnly Property CancelError() As Boolean
		Get
			
			CancelError = mCancel
		End Get
	End Property
	
	Public Property SelectedFolder() As String
		Get
			
			SelectedFolder = mFolder
		End Get
		Set(ByVal Value As String)
			
			On Error GoTo ErrHandler
			mInit = True
			folders.Path = Value
            ' The drive is the path's first character, e.g. "C:\Temp" gives "C".
            drv.Drive = CStr(VB.Left(folders.Path, 1))
			mInit = False
			mInitFolder = folders.Path
			mFolder = mInitFolder
			
			Exit Property
' An unusable path falls back to the current directory, and mFolder and mInitFolder keep their
' earlier values.
ErrHandler: 
			folders.Path = CurDir
			drv.Drive = VB.Left(CurDir, 1)
			mInit = False
			
		End Set
	End Property
	
	Private Sub drv_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles drv.SelectedIndexChanged
		Try
			If Not mInit Then SelectedFolder = drv.Drive
		Catch ex As Exception
			Call SHOWALERT(ex)
			' A drive that cannot be opened reverts to the folder from the last successful set.
			Me.SelectedFolder = mInitFolder
		End Try
	End Sub
	
	Private Sub folders_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles folders.SelectedIndexChanged
		mFolder = folders.DirList(folders.DirListIndex)
	End Sub
	
	Private Sub frmFolderSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		SetLanguage()
	End Sub
	
	Private Sub SetLanguage()
		
		btnOK.Text = My.Resources.RES_OK
		btnCancel.Text = My.Resources.RES_CANCEL
		btnHelp.Text = My.Resources.ResourceManager.GetString("str" & CStr(105))
	End Sub
	
	Private Sub txtNewFolder_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles txtNewFolder.TextChanged
		btnCreate.Enabled = VB.Len(Trim(txtNewFolder.Text)) > 0
	End Sub
End Class
