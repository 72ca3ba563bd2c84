<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserEdit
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
	Public WithEvents _optSecurity_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optSecurity_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optSecurity_0 As System.Windows.Forms.RadioButton
	Public WithEvents txtUserLogon As ObvaFen.ctlTextBox
	Public WithEvents chkActive As System.Windows.Forms.CheckBox
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnSave As System.Windows.Forms.Button
	Public WithEvents txtUserName As ObvaFen.ctlTextBox
	Public WithEvents txtStamp As ObvaFen.ctlTextBox
	Public WithEvents txtPassword As ObvaFen.ctlTextBox
	Public WithEvents txtRepeatPassword As ObvaFen.ctlTextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblTarget As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lblManufacturer As System.Windows.Forms.Label
	Public WithEvents lblFullName As System.Windows.Forms.Label
	Public WithEvents lblRepeatPassword As System.Windows.Forms.Label
	Public WithEvents lblPassword As System.Windows.Forms.Label
	Public WithEvents lblUserName As System.Windows.Forms.Label
	Public WithEvents Shape1 As System.Windows.Forms.Label
	Public WithEvents optSecurity As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUserEdit))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._optSecurity_2 = New System.Windows.Forms.RadioButton
		Me._optSecurity_1 = New System.Windows.Forms.RadioButton
		Me._optSecurity_0 = New System.Windows.Forms.RadioButton
		Me.txtUserLogon = New ObvaFen.ctlTextBox
		Me.chkActive = New System.Windows.Forms.CheckBox
		Me.btnHelp = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnSave = New System.Windows.Forms.Button
		Me.txtUserName = New ObvaFen.ctlTextBox
		Me.txtStamp = New ObvaFen.ctlTextBox
		Me.txtPassword = New ObvaFen.ctlTextBox
		Me.txtRepeatPassword = New ObvaFen.ctlTextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblTarget = New System.Windows.Forms.Label
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.lblManufacturer = New System.Windows.Forms.Label
		Me.lblFullName = New System.Windows.Forms.Label
		Me.lblRepeatPassword = New System.Windows.Forms.Label
		Me.lblPassword = New System.Windows.Forms.Label
		Me.lblUserName = New System.Windows.Forms.Label
		Me.Shape1 = New System.Windows.Forms.Label
		Me.optSecurity = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.optSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "<Bruger>"
		Me.ClientSize = New System.Drawing.Size(404, 326)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmUserEdit"
		Me._optSecurity_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optSecurity_2.Text = "Database administrator"
		Me._optSecurity_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._optSecurity_2.Size = New System.Drawing.Size(161, 17)
		Me._optSecurity_2.Location = New System.Drawing.Point(152, 184)
		Me._optSecurity_2.TabIndex = 9
		Me._optSecurity_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optSecurity_2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optSecurity_2.BackColor = System.Drawing.SystemColors.Control
		Me._optSecurity_2.CausesValidation = True
		Me._optSecurity_2.Enabled = True
		Me._optSecurity_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optSecurity_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optSecurity_2.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optSecurity_2.TabStop = True
		Me._optSecurity_2.Checked = False
		Me._optSecurity_2.Visible = True
		Me._optSecurity_2.Name = "_optSecurity_2"
		Me._optSecurity_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optSecurity_1.Text = "Bruger"
		Me._optSecurity_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._optSecurity_1.Size = New System.Drawing.Size(161, 17)
		Me._optSecurity_1.Location = New System.Drawing.Point(152, 168)
		Me._optSecurity_1.TabIndex = 8
		Me._optSecurity_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optSecurity_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optSecurity_1.BackColor = System.Drawing.SystemColors.Control
		Me._optSecurity_1.CausesValidation = True
		Me._optSecurity_1.Enabled = True
		Me._optSecurity_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optSecurity_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optSecurity_1.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optSecurity_1.TabStop = True
		Me._optSecurity_1.Checked = False
		Me._optSecurity_1.Visible = True
		Me._optSecurity_1.Name = "_optSecurity_1"
		Me._optSecurity_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optSecurity_0.Text = "Gæst"
		Me._optSecurity_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._optSecurity_0.Size = New System.Drawing.Size(161, 17)
		Me._optSecurity_0.Location = New System.Drawing.Point(152, 152)
		Me._optSecurity_0.TabIndex = 7
		Me._optSecurity_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optSecurity_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optSecurity_0.BackColor = System.Drawing.SystemColors.Control
		Me._optSecurity_0.CausesValidation = True
		Me._optSecurity_0.Enabled = True
		Me._optSecurity_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optSecurity_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optSecurity_0.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optSecurity_0.TabStop = True
		Me._optSecurity_0.Checked = False
		Me._optSecurity_0.Visible = True
		Me._optSecurity_0.Name = "_optSecurity_0"
		Me.txtUserLogon.Size = New System.Drawing.Size(105, 18)
		Me.txtUserLogon.Location = New System.Drawing.Point(152, 80)
		Me.txtUserLogon.TabIndex = 1
		Me.txtUserLogon.Name = "txtUserLogon"
		Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkActive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkActive.Text = "&Aktiv"
		Me.chkActive.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkActive.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkActive.Size = New System.Drawing.Size(149, 17)
		Me.chkActive.Location = New System.Drawing.Point(16, 256)
		Me.chkActive.TabIndex = 14
		Me.chkActive.BackColor = System.Drawing.SystemColors.Control
		Me.chkActive.CausesValidation = True
		Me.chkActive.Enabled = True
		Me.chkActive.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkActive.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkActive.Appearance = System.Windows.Forms.Appearance.Normal
		Me.chkActive.TabStop = True
		Me.chkActive.CheckState = System.Windows.Forms.CheckState.Unchecked
		Me.chkActive.Visible = True
		Me.chkActive.Name = "chkActive"
		Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnHelp.Text = "<&Hjælp>"
		Me.btnHelp.Enabled = False
		Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHelp.Size = New System.Drawing.Size(73, 25)
		Me.btnHelp.Location = New System.Drawing.Point(312, 288)
		Me.btnHelp.TabIndex = 17
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.CausesValidation = True
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.TabStop = True
		Me.btnHelp.Name = "btnHelp"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.btnCancel
		Me.btnCancel.Text = "<&Annuller>"
		Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.Size = New System.Drawing.Size(73, 25)
		Me.btnCancel.Location = New System.Drawing.Point(232, 288)
		Me.btnCancel.TabIndex = 16
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.CausesValidation = True
		Me.btnCancel.Enabled = True
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.TabStop = True
		Me.btnCancel.Name = "btnCancel"
		Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnSave.Text = "<&Gem>"
		Me.btnSave.Enabled = False
		Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.Size = New System.Drawing.Size(73, 25)
		Me.btnSave.Location = New System.Drawing.Point(152, 288)
		Me.btnSave.TabIndex = 15
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.CausesValidation = True
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSave.TabStop = True
		Me.btnSave.Name = "btnSave"
		Me.txtUserName.Size = New System.Drawing.Size(233, 18)
		Me.txtUserName.Location = New System.Drawing.Point(152, 106)
		Me.txtUserName.TabIndex = 3
		Me.txtUserName.Name = "txtUserName"
		Me.txtStamp.Size = New System.Drawing.Size(233, 18)
		Me.txtStamp.Location = New System.Drawing.Point(152, 127)
		Me.txtStamp.TabIndex = 5
		Me.txtStamp.Name = "txtStamp"
		Me.txtPassword.Size = New System.Drawing.Size(105, 18)
		Me.txtPassword.Location = New System.Drawing.Point(152, 207)
		Me.txtPassword.TabIndex = 11
		Me.txtPassword.Name = "txtPassword"
		Me.txtRepeatPassword.Size = New System.Drawing.Size(105, 18)
		Me.txtRepeatPassword.Location = New System.Drawing.Point(152, 228)
		Me.txtRepeatPassword.TabIndex = 13
		Me.txtRepeatPassword.Name = "txtRepeatPassword"
		Me.Label1.Text = "&Brugerprofil"
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Size = New System.Drawing.Size(97, 17)
		Me.Label1.Location = New System.Drawing.Point(16, 152)
		Me.Label1.TabIndex = 6
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.lblTarget.Text = "..."
		Me.lblTarget.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTarget.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblTarget.Size = New System.Drawing.Size(337, 37)
		Me.lblTarget.Location = New System.Drawing.Point(56, 16)
		Me.lblTarget.TabIndex = 18
		Me.lblTarget.UseMnemonic = False
		Me.lblTarget.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblTarget.BackColor = System.Drawing.SystemColors.ControlDark
		Me.lblTarget.Enabled = True
		Me.lblTarget.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTarget.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTarget.Visible = True
		Me.lblTarget.AutoSize = False
		Me.lblTarget.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblTarget.Name = "lblTarget"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.Location = New System.Drawing.Point(8, 8)
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Enabled = True
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.Image1.Visible = True
		Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Image1.Name = "Image1"
		Me.lblManufacturer.Text = "<&Producent>"
		Me.lblManufacturer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblManufacturer.Size = New System.Drawing.Size(113, 17)
		Me.lblManufacturer.Location = New System.Drawing.Point(16, 128)
		Me.lblManufacturer.TabIndex = 4
		Me.lblManufacturer.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblManufacturer.BackColor = System.Drawing.SystemColors.Control
		Me.lblManufacturer.Enabled = True
		Me.lblManufacturer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblManufacturer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblManufacturer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblManufacturer.UseMnemonic = True
		Me.lblManufacturer.Visible = True
		Me.lblManufacturer.AutoSize = False
		Me.lblManufacturer.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblManufacturer.Name = "lblManufacturer"
		Me.lblFullName.Text = "<&Fuldt navn>"
		Me.lblFullName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFullName.Size = New System.Drawing.Size(113, 17)
		Me.lblFullName.Location = New System.Drawing.Point(16, 107)
		Me.lblFullName.TabIndex = 2
		Me.lblFullName.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblFullName.BackColor = System.Drawing.SystemColors.Control
		Me.lblFullName.Enabled = True
		Me.lblFullName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFullName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFullName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFullName.UseMnemonic = True
		Me.lblFullName.Visible = True
		Me.lblFullName.AutoSize = False
		Me.lblFullName.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblFullName.Name = "lblFullName"
		Me.lblRepeatPassword.Text = "<&Gentag adgangskode>"
		Me.lblRepeatPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRepeatPassword.Size = New System.Drawing.Size(129, 17)
		Me.lblRepeatPassword.Location = New System.Drawing.Point(16, 229)
		Me.lblRepeatPassword.TabIndex = 12
		Me.lblRepeatPassword.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblRepeatPassword.BackColor = System.Drawing.SystemColors.Control
		Me.lblRepeatPassword.Enabled = True
		Me.lblRepeatPassword.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRepeatPassword.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRepeatPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRepeatPassword.UseMnemonic = True
		Me.lblRepeatPassword.Visible = True
		Me.lblRepeatPassword.AutoSize = False
		Me.lblRepeatPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblRepeatPassword.Name = "lblRepeatPassword"
		Me.lblPassword.Text = "<&Adgangskode>"
		Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPassword.Size = New System.Drawing.Size(113, 17)
		Me.lblPassword.Location = New System.Drawing.Point(16, 208)
		Me.lblPassword.TabIndex = 10
		Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblPassword.BackColor = System.Drawing.SystemColors.Control
		Me.lblPassword.Enabled = True
		Me.lblPassword.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPassword.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPassword.UseMnemonic = True
		Me.lblPassword.Visible = True
		Me.lblPassword.AutoSize = False
		Me.lblPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblPassword.Name = "lblPassword"
		Me.lblUserName.Text = "<&Brugernavn>"
		Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUserName.Size = New System.Drawing.Size(113, 17)
		Me.lblUserName.Location = New System.Drawing.Point(16, 80)
		Me.lblUserName.TabIndex = 0
		Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblUserName.BackColor = System.Drawing.SystemColors.Control
		Me.lblUserName.Enabled = True
		Me.lblUserName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUserName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUserName.UseMnemonic = True
		Me.lblUserName.Visible = True
		Me.lblUserName.AutoSize = False
		Me.lblUserName.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblUserName.Name = "lblUserName"
		Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Shape1.Size = New System.Drawing.Size(403, 61)
		Me.Shape1.Location = New System.Drawing.Point(0, 0)
		Me.Shape1.Visible = True
		Me.Shape1.Name = "Shape1"
		Me.Controls.Add(_optSecurity_2)
		Me.Controls.Add(_optSecurity_1)
		Me.Controls.Add(_optSecurity_0)
		Me.Controls.Add(txtUserLogon)
		Me.Controls.Add(chkActive)
		Me.Controls.Add(btnHelp)
		Me.Controls.Add(btnCancel)
		Me.Controls.Add(btnSave)
		Me.Controls.Add(txtUserName)
		Me.Controls.Add(txtStamp)
		Me.Controls.Add(txtPassword)
		Me.Controls.Add(txtRepeatPassword)
		Me.Controls.Add(Label1)
		Me.Controls.Add(lblTarget)
		Me.Controls.Add(Image1)
		Me.Controls.Add(lblManufacturer)
		Me.Controls.Add(lblFullName)
		Me.Controls.Add(lblRepeatPassword)
		Me.Controls.Add(lblPassword)
		Me.Controls.Add(lblUserName)
		Me.Controls.Add(Shape1)
		Me.optSecurity.SetIndex(_optSecurity_2, CType(2, Short))
		Me.optSecurity.SetIndex(_optSecurity_1, CType(1, Short))
		Me.optSecurity.SetIndex(_optSecurity_0, CType(0, Short))
		CType(Me.optSecurity, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
