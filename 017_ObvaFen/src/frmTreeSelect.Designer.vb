<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTreeSelect
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _optClass_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optClass_0 As System.Windows.Forms.RadioButton
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents frameButtons As System.Windows.Forms.Panel
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents ctlTree As ctlTree
	Public WithEvents optClass As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTreeSelect))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._optClass_1 = New System.Windows.Forms.RadioButton
		Me._optClass_0 = New System.Windows.Forms.RadioButton
		Me.frameButtons = New System.Windows.Forms.Panel
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnHelp = New System.Windows.Forms.Button
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ctlTree = New ctlTree
		Me.optClass = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
		Me.frameButtons.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.optClass, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Text = "<Vælg emne>"
		Me.ClientSize = New System.Drawing.Size(354, 469)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MaximizeBox = True
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("frmTreeSelect.Icon"), System.Drawing.Icon)
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmTreeSelect"
		Me._optClass_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optClass_1.Text = "&Klassifiseret som"
		Me._optClass_1.Size = New System.Drawing.Size(337, 17)
		Me._optClass_1.Location = New System.Drawing.Point(8, 32)
		Me._optClass_1.TabIndex = 1
		Me._optClass_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optClass_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optClass_1.BackColor = System.Drawing.SystemColors.Control
		Me._optClass_1.CausesValidation = True
		Me._optClass_1.Enabled = True
		Me._optClass_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optClass_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optClass_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optClass_1.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optClass_1.TabStop = True
		Me._optClass_1.Checked = False
		Me._optClass_1.Visible = True
		Me._optClass_1.Name = "_optClass_1"
		Me._optClass_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optClass_0.Text = "&Ikke klassifiseret"
		Me._optClass_0.Size = New System.Drawing.Size(337, 17)
		Me._optClass_0.Location = New System.Drawing.Point(8, 8)
		Me._optClass_0.TabIndex = 0
		Me._optClass_0.Checked = True
		Me._optClass_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optClass_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optClass_0.BackColor = System.Drawing.SystemColors.Control
		Me._optClass_0.CausesValidation = True
		Me._optClass_0.Enabled = True
		Me._optClass_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optClass_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optClass_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optClass_0.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optClass_0.TabStop = True
		Me._optClass_0.Visible = True
		Me._optClass_0.Name = "_optClass_0"
		Me.frameButtons.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.frameButtons.Size = New System.Drawing.Size(209, 25)
		Me.frameButtons.Location = New System.Drawing.Point(136, 424)
		Me.frameButtons.TabIndex = 7
		Me.frameButtons.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameButtons.BackColor = System.Drawing.SystemColors.Control
		Me.frameButtons.Enabled = True
		Me.frameButtons.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameButtons.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameButtons.Visible = True
		Me.frameButtons.Name = "frameButtons"
		Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnOK.Text = "<&Vælg>"
		Me.AcceptButton = Me.btnOK
		Me.btnOK.Enabled = False
		Me.btnOK.Size = New System.Drawing.Size(65, 25)
		Me.btnOK.Location = New System.Drawing.Point(0, 0)
		Me.btnOK.TabIndex = 3
		Me.btnOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.CausesValidation = True
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.TabStop = True
		Me.btnOK.Name = "btnOK"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.btnCancel
		Me.btnCancel.Text = "<&Annuller>"
		Me.btnCancel.Size = New System.Drawing.Size(65, 25)
		Me.btnCancel.Location = New System.Drawing.Point(72, 0)
		Me.btnCancel.TabIndex = 4
		Me.btnCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.CausesValidation = True
		Me.btnCancel.Enabled = True
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.TabStop = True
		Me.btnCancel.Name = "btnCancel"
		Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnHelp.Text = "<&Hjælp>"
		Me.btnHelp.Size = New System.Drawing.Size(65, 25)
		Me.btnHelp.Location = New System.Drawing.Point(144, 0)
		Me.btnHelp.TabIndex = 5
		Me.btnHelp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.CausesValidation = True
		Me.btnHelp.Enabled = True
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.TabStop = True
		Me.btnHelp.Name = "btnHelp"
		Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.StatusBar1.Size = New System.Drawing.Size(354, 17)
		Me.StatusBar1.Location = New System.Drawing.Point(0, 452)
		Me.StatusBar1.TabIndex = 6
		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Name = "StatusBar1"
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 17)
		Me._StatusBar1_Panel1.AutoSize = False
		Me.ctlTree.Size = New System.Drawing.Size(321, 361)
		Me.ctlTree.Location = New System.Drawing.Point(24, 56)
		Me.ctlTree.TabIndex = 2
		Me.ctlTree.Name = "ctlTree"
		Me.Controls.Add(_optClass_1)
		Me.Controls.Add(_optClass_0)
		Me.Controls.Add(frameButtons)
		Me.Controls.Add(StatusBar1)
		Me.Controls.Add(ctlTree)
		Me.frameButtons.Controls.Add(btnOK)
		Me.frameButtons.Controls.Add(btnCancel)
		Me.frameButtons.Controls.Add(btnHelp)
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem(){Me._StatusBar1_Panel1})
		Me.optClass.SetIndex(_optClass_1, CType(1, Short))
		Me.optClass.SetIndex(_optClass_0, CType(0, Short))
		CType(Me.optClass, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frameButtons.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
