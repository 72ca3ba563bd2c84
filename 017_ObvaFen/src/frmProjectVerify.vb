Imports NodeLib

Friend Class frmProjectVerify
	Inherits System.Windows.Forms.Form
	
	Public Sub SetNodes(ByVal refItems As INodes, ByVal refSelectedItem As INode)
		Call Me.ctlList.SetListData(refItems, "VERIFYPROJECTS", Nothing, Nothing)
		' Set after the list data so the item can be found in the list.
		ctlList.SelectedItem = refSelectedItem
	End Sub
	
	''' <summary>
	''' Set to True each time the form is shown and cleared only by the OK button, so closing
	''' from the title bar counts as a cancel.
	''' </summary>
	Private mCancel As Boolean
	
	Private Sub frmProjectVerify_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
		If Me.Visible Then mCancel = True
	End Sub
	
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        mCancel = True
        ' Closing a modal form ends its display but keeps the form alive, so the caller can
        ' still read CancelError and SelectedItem afterwards; under Mono a form ended by Hide
        ' leaves its owner disabled.
        Me.Close()
        Me.Refresh()
        Application.DoEvents()
    End Sub
	
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		mCancel = False
        Me.Close()
        Me.Refresh()
        Application.DoEvents()
    End Sub
	
	
	Public ReadOnly Property CancelError() As Boolean
		Get
			CancelError = mCancel
		End Get
	End Property
	
	Public ReadOnly Property SelectedItem() As INode
		Get
			SelectedItem = ctlList.SelectedItem
		End Get
	End Property
	
	Private Sub SetLanguage()
        Text = modClientMacros.NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 223))
        Label1.Text = modClientMacros.NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 222))
        btnOK.Text = My.Resources.Resources.RES_OK
        btnCancel.Text = My.Resources.Resources.RES_CANCEL
        btnHelp.Text = My.Resources.Resources.ResourceManager.GetString("str" & 105)

    End Sub


    Private Sub frmProjectVerify_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Replaces the designer's placeholder captions with localized text.
        SetLanguage()
    End Sub
End Class
