<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditHeader
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		UserControl_Initialize()
        UserControl_ReadProperties()
        mDesktop = Velvotro.Desktop.DefaultInstance
	End Sub
	'UserControl overrides dispose to clean up the component list.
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
	Friend WithEvents lblName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lblName = New System.Windows.Forms.Label
		Me.lblSfB = New System.Windows.Forms.Label
		Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.ctlEntityName = New System.Windows.Forms.TextBox
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.lblEntityType = New System.Windows.Forms.Label
		Me.imgEntity = New System.Windows.Forms.PictureBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
		Me.LblDBK = New System.Windows.Forms.Label
		Me.tbDKB = New System.Windows.Forms.TextBox
		Me.lblKvalitet = New System.Windows.Forms.Label
		Me.cmbKvalitet = New ObvaFen.ctlCombo
		Me.ctlObjectInfo = New ObvaFen.ctlButton
		Me.chkPrisbærende = New System.Windows.Forms.CheckBox
		Me.Panel2.SuspendLayout()
		CType(Me.imgEntity, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.FlowLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblName
		'
		Me.lblName.BackColor = System.Drawing.Color.Transparent
		Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblName.Location = New System.Drawing.Point(48, 23)
		Me.lblName.Name = "lblName"
		Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblName.Size = New System.Drawing.Size(48, 17)
		Me.lblName.TabIndex = 0
		Me.lblName.Text = "<&Navn>"
		'
		'lblSfB
		'
		Me.lblSfB.BackColor = System.Drawing.SystemColors.Control
		Me.lblSfB.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSfB.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSfB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSfB.Location = New System.Drawing.Point(94, 20)
		Me.lblSfB.Name = "lblSfB"
		Me.lblSfB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSfB.Size = New System.Drawing.Size(31, 17)
		Me.lblSfB.TabIndex = 6
		'
		'chkStatus
		'
		Me.chkStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.chkStatus.BackColor = System.Drawing.SystemColors.Control
		Me.chkStatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkStatus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkStatus.Location = New System.Drawing.Point(634, 3)
		Me.chkStatus.Name = "chkStatus"
		Me.chkStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkStatus.Size = New System.Drawing.Size(193, 20)
		Me.chkStatus.TabIndex = 3
		Me.chkStatus.TabStop = False
		Me.chkStatus.Text = "&Dokument færdigbehandlet"
		Me.chkStatus.UseVisualStyleBackColor = False
		'
		'ctlEntityName
		'
		Me.ctlEntityName.BackColor = System.Drawing.SystemColors.Window
		Me.ctlEntityName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlEntityName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlEntityName.Location = New System.Drawing.Point(131, 21)
		Me.ctlEntityName.MaxLength = 0
		Me.ctlEntityName.Name = "ctlEntityName"
		Me.ctlEntityName.Size = New System.Drawing.Size(212, 20)
		Me.ctlEntityName.TabIndex = 1
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Panel2.Controls.Add(Me.lblEntityType)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel2.Location = New System.Drawing.Point(0, 0)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(1199, 17)
		Me.Panel2.TabIndex = 7
		'
		'lblEntityType
		'
		Me.lblEntityType.BackColor = System.Drawing.Color.Transparent
		Me.lblEntityType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblEntityType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEntityType.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblEntityType.Location = New System.Drawing.Point(48, 3)
		Me.lblEntityType.Name = "lblEntityType"
		Me.lblEntityType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblEntityType.Size = New System.Drawing.Size(481, 17)
		Me.lblEntityType.TabIndex = 5
		Me.lblEntityType.Text = "Bygningsdel"
		Me.lblEntityType.Visible = False
		'
		'imgEntity
		'
		Me.imgEntity.BackColor = System.Drawing.Color.Transparent
		Me.imgEntity.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgEntity.InitialImage = Nothing
		Me.imgEntity.Location = New System.Drawing.Point(8, 3)
		Me.imgEntity.Margin = New System.Windows.Forms.Padding(0)
		Me.imgEntity.Name = "imgEntity"
		Me.imgEntity.Size = New System.Drawing.Size(32, 32)
		Me.imgEntity.TabIndex = 3
		Me.imgEntity.TabStop = False
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
		Me.Panel1.Controls.Add(Me.imgEntity)
		Me.Panel1.Controls.Add(Me.Panel2)
		Me.Panel1.Controls.Add(Me.lblSfB)
		Me.Panel1.Controls.Add(Me.ctlEntityName)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(1199, 53)
		Me.Panel1.TabIndex = 8
		'
		'FlowLayoutPanel1
		'
		Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FlowLayoutPanel1.Controls.Add(Me.LblDBK)
		Me.FlowLayoutPanel1.Controls.Add(Me.tbDKB)
		Me.FlowLayoutPanel1.Controls.Add(Me.lblKvalitet)
		Me.FlowLayoutPanel1.Controls.Add(Me.cmbKvalitet)
		Me.FlowLayoutPanel1.Controls.Add(Me.ctlObjectInfo)
		Me.FlowLayoutPanel1.Controls.Add(Me.chkPrisbærende)
		Me.FlowLayoutPanel1.Controls.Add(Me.chkStatus)
		Me.FlowLayoutPanel1.Location = New System.Drawing.Point(358, 18)
		Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
		Me.FlowLayoutPanel1.Size = New System.Drawing.Size(835, 32)
		Me.FlowLayoutPanel1.TabIndex = 9
		Me.FlowLayoutPanel1.WrapContents = False
		'
		'LblDBK
		'
		Me.LblDBK.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.LblDBK.Location = New System.Drawing.Point(3, 3)
		Me.LblDBK.Name = "LblDBK"
		Me.LblDBK.Size = New System.Drawing.Size(30, 20)
		Me.LblDBK.TabIndex = 9
		Me.LblDBK.Text = "DBK"
		Me.LblDBK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'tbDKB
		'
		Me.tbDKB.Location = New System.Drawing.Point(39, 3)
		Me.tbDKB.Name = "tbDKB"
		Me.tbDKB.Size = New System.Drawing.Size(216, 20)
		Me.tbDKB.TabIndex = 24
		'
		'lblKvalitet
		'
		Me.lblKvalitet.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lblKvalitet.BackColor = System.Drawing.SystemColors.Control
		Me.lblKvalitet.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKvalitet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKvalitet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKvalitet.Location = New System.Drawing.Point(258, 3)
		Me.lblKvalitet.Margin = New System.Windows.Forms.Padding(0)
		Me.lblKvalitet.Name = "lblKvalitet"
		Me.lblKvalitet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKvalitet.Size = New System.Drawing.Size(52, 20)
		Me.lblKvalitet.TabIndex = 22
		Me.lblKvalitet.Text = "Struktur"
		Me.lblKvalitet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmbKvalitet
		'
		Me.cmbKvalitet.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmbKvalitet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbKvalitet.Location = New System.Drawing.Point(313, 3)
		Me.cmbKvalitet.Name = "cmbKvalitet"
		Me.cmbKvalitet.SelectedItem = Nothing
		Me.cmbKvalitet.Size = New System.Drawing.Size(135, 20)
		Me.cmbKvalitet.TabIndex = 21
		'
		'ctlObjectInfo
		'
		Me.ctlObjectInfo.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.ctlObjectInfo.BackColor = System.Drawing.SystemColors.Control
		Me.ctlObjectInfo.ButtonStyle = ObvaFen.ctlButton.ctlButtonStyles.Normal_Button
		Me.ctlObjectInfo.Caption = "&Mere info..."
		Me.ctlObjectInfo.Checked = False
		Me.ctlObjectInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlObjectInfo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlObjectInfo.Location = New System.Drawing.Point(454, 3)
		Me.ctlObjectInfo.Name = "ctlObjectInfo"
		Me.ctlObjectInfo.Size = New System.Drawing.Size(80, 20)
		Me.ctlObjectInfo.TabIndex = 2
		Me.ctlObjectInfo.TabStop = False
		'
		'chkPrisbærende
		'
		Me.chkPrisbærende.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.chkPrisbærende.BackColor = System.Drawing.SystemColors.Control
		Me.chkPrisbærende.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPrisbærende.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPrisbærende.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPrisbærende.Location = New System.Drawing.Point(540, 3)
		Me.chkPrisbærende.Name = "chkPrisbærende"
		Me.chkPrisbærende.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPrisbærende.Size = New System.Drawing.Size(88, 20)
		Me.chkPrisbærende.TabIndex = 23
		Me.chkPrisbærende.TabStop = False
		Me.chkPrisbærende.Text = "Prisbærende"
		Me.chkPrisbærende.UseVisualStyleBackColor = False
		'
		'ctlEditHeader
		'
		Me.Controls.Add(Me.lblName)
		Me.Controls.Add(Me.Panel1)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlEditHeader"
		Me.Size = New System.Drawing.Size(1199, 252)
		Me.Panel2.ResumeLayout(False)
		CType(Me.imgEntity, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.FlowLayoutPanel1.ResumeLayout(False)
		Me.FlowLayoutPanel1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents lblSfB As System.Windows.Forms.Label
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
	Friend WithEvents ctlObjectInfo As ObvaFen.ctlButton
	Friend WithEvents ctlEntityName As System.Windows.Forms.TextBox
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents lblEntityType As System.Windows.Forms.Label
	Friend WithEvents imgEntity As System.Windows.Forms.PictureBox
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents lblKvalitet As System.Windows.Forms.Label
	Friend WithEvents cmbKvalitet As ObvaFen.ctlCombo
	Friend WithEvents chkPrisbærende As System.Windows.Forms.CheckBox
    Friend WithEvents tbDKB As System.Windows.Forms.TextBox
    Friend WithEvents LblDBK As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
#End Region
End Class
