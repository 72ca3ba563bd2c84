Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlPageSelect
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		UserControl_Initialize()
	End Sub
	'UserControl1 overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			UserControl_Terminate()
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents btnPrev As ctlButton
	Friend WithEvents Label3 As System.Windows.Forms.Label
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnPrev = New ctlButton
		Me.btnNext = New ctlButton
		Me.btnDetailSearch = New ctlButton
		Me.btnPreview = New ctlButton
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Label3 = New System.Windows.Forms.Label
		Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
		Me.FlowLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnPrev
		'
		Me.btnPrev.BackColor = System.Drawing.SystemColors.Control
		Me.btnPrev.ButtonStyle = ctlButton.ctlButtonStyles.Normal_Button
		Me.btnPrev.Caption = "Forrige <<"
		Me.btnPrev.Checked = False
		Me.btnPrev.Enabled = False
		Me.btnPrev.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnPrev.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnPrev.Location = New System.Drawing.Point(3, 3)
		Me.btnPrev.Name = "btnPrev"
		Me.btnPrev.Size = New System.Drawing.Size(73, 22)
		Me.btnPrev.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.btnPrev, "Tilbage til forrige side")
		'
		'btnNext
		'
		Me.btnNext.BackColor = System.Drawing.SystemColors.Control
		Me.btnNext.ButtonStyle = ctlButton.ctlButtonStyles.Normal_Button
		Me.btnNext.Caption = "Næste >>"
		Me.btnNext.Checked = False
		Me.btnNext.Enabled = False
		Me.btnNext.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnNext.Location = New System.Drawing.Point(173, 3)
		Me.btnNext.Name = "btnNext"
		Me.btnNext.Size = New System.Drawing.Size(73, 22)
		Me.btnNext.TabIndex = 5
		Me.ToolTip1.SetToolTip(Me.btnNext, "Vis næste side")
		'
		'btnDetailSearch
		'
		Me.btnDetailSearch.BackColor = System.Drawing.SystemColors.Control
		Me.btnDetailSearch.ButtonStyle = ctlButton.ctlButtonStyles.Normal_Button
		Me.btnDetailSearch.Caption = "Detaljesøg"
		Me.btnDetailSearch.Checked = False
		Me.btnDetailSearch.Enabled = False
		Me.btnDetailSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnDetailSearch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnDetailSearch.Location = New System.Drawing.Point(252, 3)
		Me.btnDetailSearch.Name = "btnDetailSearch"
		Me.btnDetailSearch.Size = New System.Drawing.Size(81, 22)
		Me.btnDetailSearch.TabIndex = 6
		Me.ToolTip1.SetToolTip(Me.btnDetailSearch, "Se om der findes detaljer til bygningsdelen")
		Me.btnDetailSearch.Visible = False
		'
		'btnPreview
		'
		Me.btnPreview.BackColor = System.Drawing.SystemColors.Control
		Me.btnPreview.ButtonStyle = ctlButton.ctlButtonStyles.Checked_Button
		Me.btnPreview.Caption = "Forhåndsvisning"
		Me.btnPreview.Checked = True
		Me.btnPreview.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnPreview.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnPreview.Location = New System.Drawing.Point(339, 3)
		Me.btnPreview.Name = "btnPreview"
		Me.btnPreview.Size = New System.Drawing.Size(105, 22)
		Me.btnPreview.TabIndex = 7
		Me.ToolTip1.SetToolTip(Me.btnPreview, "Sluk og tænd forhåndsvisning af valgt emne")
		'
		'Timer1
		'
		Me.Timer1.Interval = 300
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(82, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(85, 17)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Side x af y"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'FlowLayoutPanel1
		'
		Me.FlowLayoutPanel1.Controls.Add(Me.btnPrev)
		Me.FlowLayoutPanel1.Controls.Add(Me.Label3)
		Me.FlowLayoutPanel1.Controls.Add(Me.btnNext)
		Me.FlowLayoutPanel1.Controls.Add(Me.btnDetailSearch)
		Me.FlowLayoutPanel1.Controls.Add(Me.btnPreview)
		Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
		Me.FlowLayoutPanel1.Size = New System.Drawing.Size(536, 26)
		Me.FlowLayoutPanel1.TabIndex = 5
		'
		'ctlPageSelect
		'
		Me.Controls.Add(Me.FlowLayoutPanel1)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlPageSelect"
		Me.Size = New System.Drawing.Size(536, 26)
		Me.FlowLayoutPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
	Friend WithEvents btnNext As ctlButton
	Friend WithEvents btnDetailSearch As ctlButton
	Friend WithEvents btnPreview As ctlButton
#End Region
End Class
