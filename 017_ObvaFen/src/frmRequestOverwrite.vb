' Asks the user whether to overwrite an entity, showing its name, change date and who changed it.
' The caller fills the labels with SetEntity and shows the form. Yes or No records the answer and
' hides the form, and the checkbox records whether to stop asking. After the form hides, the
' caller reads the answer through Overwrite and DontAsk. Captions come from string resources when
' the form loads.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmRequestOverwrite
	Inherits System.Windows.Forms.Form
	
	Private mOverwrite As Boolean
	Private mDontAsk As Boolean
	
	''' <summary>
	''' Hiding rather than closing keeps the form and its answer readable afterwards; Refresh and
	''' DoEvents let pending window messages run before returning.
	''' </summary>
	Private Sub FormHide()
		Me.Hide()
		Me.Refresh()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub btnHelp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnHelp.Click
		Call Utility.Shell.Open("http://support.vendor.example/")
  End Sub
  Private Sub btnNo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnNo.Click

    mOverwrite = False
    Call FormHide()
	End Sub
	
	Private Sub btnYes_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnYes.Click

    mOverwrite = True
    Call FormHide()
	End Sub
	
	Private Sub chkDontAsk_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkDontAsk.CheckStateChanged
    ' Any state other than Unchecked, including Indeterminate, counts as don't ask.
    mDontAsk = Not (chkDontAsk.CheckState = System.Windows.Forms.CheckState.Unchecked)
	End Sub
	
	Public Sub SetEntity(ByVal refEntity As Velvotro.Entity, ByVal dtChangedDate As Date)
    ' Unchecking a checked box raises CheckStateChanged, which sets mDontAsk back to False for the
    ' new entity.
    chkDontAsk.CheckState = System.Windows.Forms.CheckState.Unchecked
		lblName.Text = refEntity.EntityName
		lblChangedDate.Text = VB6.Format(dtChangedDate, "General Date") & vbNewLine & " af " & refEntity.ChangedBy
  End Sub
	
	Public ReadOnly Property DontAsk() As Boolean
		Get
			DontAsk = mDontAsk
		End Get
	End Property
	
	Public ReadOnly Property Overwrite() As Boolean
		Get
			Overwrite = mOverwrite
		End Get
	End Property
	
	Private Sub SetLanguage()
		' Keys are "str" plus a number, so 229 gives "str229"; only labels and the title pass
		' through NOAMP, while button and checkbox captions are used as stored.
		Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 229))
		Me.lblNameHeader.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 225))
		Me.lblChangedDateHeader.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 226))
    Me.btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
    Me.btnYes.Text = My.Resources.ResourceManager.GetString("str" & 125)
    Me.btnNo.Text = My.Resources.ResourceManager.GetString("str" & 126)
    Me.chkDontAsk.Text = My.Resources.ResourceManager.GetString("str" & 228)
    Me.lblQuestion.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 227))

  End Sub
	
	Private Sub frmRequestOverwrite_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
    SetLanguage()
  End Sub
End Class
