' Runs a project export into a destination picked from a tree list and shows its progress at two
' levels. SetProject must be called first: it stores the project in a WithEvents field so the
' project's events reach this form, and fills the destination list. Start calls ExportTo on the UI
' thread and waits for it. While it runs, the project's ProcessMessage events update the status
' lines and bars and call DoEvents, so a Close click can set mCancel, which the handler passes
' back through fCancel. mCopying decides whether Close cancels or closes.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Friend Class frmProjectBackup
    Inherits System.Windows.Forms.Form
	
	Private WithEvents mOrgProject As Velvotro.Project
	
	''' <summary>
	''' Set by Close during an export and read only in the ProcessMessage handler.
	''' </summary>
	Private mCancel As Boolean 
	Private mCopying As Boolean

    ''' <summary>
    ''' If Start is clicked before this runs, mOrgProject is Nothing, so ExportTo throws and the
    ''' Catch shows the alert.
    ''' </summary>
    Public Sub SetProject(ByVal refProject As Velvotro.Project, ByVal refTargets As Velvotro._Entities)
        mOrgProject = refProject
		
		Call cmbDestProjects.SetRootNode(refTargets, Nothing)
		
		lblOrgProject.Text = refProject.ProjectName
	End Sub
	
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' This click is handled through DoEvents while ExportTo is still running lower on the call
        ' stack, so it only asks for cancellation and leaves the form open.
        If mCopying Then
            mCancel = True
        Else
            ' Clearing the WithEvents field detaches the event handlers before the form closes.
            mOrgProject = Nothing

            Call Me.Hide()
            Call Me.Refresh()
            Call System.Windows.Forms.Application.DoEvents()

            Call Me.Close()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        Utility.Shell.Open("http://support.example/")
    End Sub

    Private Sub btnStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStart.Click
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            mCancel = False
            mCopying = True

            btnStart.Enabled = False
            btnClose.Text = My.Resources.RES_CANCEL

            ' Returns only when the export ends or is cancelled; the handlers below run during
            ' this call.
            mOrgProject.ExportTo(cmbDestProjects.SelectedNode)

            mCopying = False
            btnClose.Text = My.Resources.ResourceManager.GetString("str104")
            btnStart.Enabled = True

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' Restores the same idle state as the normal path, because an exception skips those
            ' lines.
            mCopying = False

            btnStart.Enabled = True
            btnClose.Text = My.Resources.ResourceManager.GetString("str104")

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Call SHOWALERT(ex)
        End Try
    End Sub
	
    Private Sub frmProjectBackup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Call SetLanguage()

        Call Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub
	
	Private Sub SetLanguage()
        Label3.Text = My.Resources.ResourceManager.GetString("str384")
        chkAutocad.Text = My.Resources.ResourceManager.GetString("str385")
        lblStatusText(0).Text = My.Resources.ResourceManager.GetString("str386")

        btnStart.Text = My.Resources.RES_OK
        btnClose.Text = My.Resources.RES_CANCEL
        btnHelp.Text = My.Resources.ResourceManager.GetString("str105")
	End Sub

    Private Sub mOrgProject_ProcessCanceled() Handles mOrgProject.ProcessCanceled
        MsgBox("Operationen blev annulleret", MsgBoxStyle.OKOnly Or MsgBoxStyle.Information, My.Application.Info.ProductName)
    End Sub

    Private Sub mOrgProject_ProcessMessage(ByVal dwLevel As Short, ByVal strMessage As String, ByVal iPercent As Short, ByRef fCancel As Boolean) Handles mOrgProject.ProcessMessage
        ' Level 0 starts a new main step, so the second line and bar reset to empty and zero; any
        ' other level changes only the second line.
        If (dwLevel = 0) Then
            lblStatusText(0).Text = strMessage
            ctlPercent(0).Value = iPercent

            lblStatusText(1).Text = ""
            ctlPercent(1).Value = 0

            Call ctlPercent(0).Refresh()
            Call ctlPercent(1).Refresh()
            Call lblStatusText(0).Refresh()
            Call lblStatusText(1).Refresh()

            ' This is the only point where a Close click can be handled during the export.
            Call System.Windows.Forms.Application.DoEvents()

        Else
            lblStatusText(1).Text = strMessage
            ctlPercent(1).Value = iPercent

            Call lblStatusText(1).Refresh()
            Call ctlPercent(1).Refresh()

            Call System.Windows.Forms.Application.DoEvents()
        End If

        ' Cancellation reaches the project only at its next progress message, and the flag is
        ' never set back to False here.
        If mCancel Then fCancel = True
    End Sub

    Private Sub mOrgProject_ProcessSearching(ByVal SearchActive As Boolean) Handles mOrgProject.ProcessSearching
        imgSearch.Visible = SearchActive

        Call imgSearch.Refresh()
        Call System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
