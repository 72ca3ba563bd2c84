<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserInfo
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
	Public WithEvents txtUserLogon As ctlTextBox
	Public WithEvents btnSave As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents txtPassword As ctlTextBox
	Public WithEvents txtRepeatPassword As ctlTextBox
	Public WithEvents lblUserName As System.Windows.Forms.Label
	Public WithEvents lblPassword As System.Windows.Forms.Label
	Public WithEvents lblRepeatPassword As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lblTarget As System.Windows.Forms.Label
	Public WithEvents Shape1 As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserInfo))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtUserLogon = New ObvaFen.ctlTextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.txtPassword = New ObvaFen.ctlTextBox
        Me.txtRepeatPassword = New ObvaFen.ctlTextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblRepeatPassword = New System.Windows.Forms.Label
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.lblTarget = New System.Windows.Forms.Label
        Me.Shape1 = New System.Windows.Forms.Panel
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Shape1.SuspendLayout()
        Me.SuspendLayout()
        'txtUserLogon
        Me.txtUserLogon.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtUserLogon.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserLogon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserLogon.Location = New System.Drawing.Point(152, 71)
        Me.txtUserLogon.MaxLength = 0
        Me.txtUserLogon.MultiLine = 0
        Me.txtUserLogon.Name = "txtUserLogon"
        Me.txtUserLogon.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUserLogon.RegularExpression = Nothing
        Me.txtUserLogon.ShowBorder = True
        Me.txtUserLogon.Size = New System.Drawing.Size(89, 15)
        Me.txtUserLogon.TabIndex = 1
        Me.txtUserLogon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserLogon.ViewOnly = False
        'btnSave
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(260, 64)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSave.Size = New System.Drawing.Size(81, 25)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "<OK>"
        Me.btnSave.UseVisualStyleBackColor = False
        'btnCancel
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(260, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(81, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "<&Annuller>"
        Me.btnCancel.UseVisualStyleBackColor = False
        'btnHelp
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Enabled = False
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(260, 128)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(81, 25)
        Me.btnHelp.TabIndex = 8
        Me.btnHelp.Text = "<&Hjælp>"
        Me.btnHelp.UseVisualStyleBackColor = False
        'txtPassword
        Me.txtPassword.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(152, 106)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.MultiLine = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPassword.RegularExpression = Nothing
        Me.txtPassword.ShowBorder = True
        Me.txtPassword.Size = New System.Drawing.Size(89, 15)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.ViewOnly = False
        'txtRepeatPassword
        Me.txtRepeatPassword.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtRepeatPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRepeatPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRepeatPassword.Location = New System.Drawing.Point(152, 131)
        Me.txtRepeatPassword.MaxLength = 0
        Me.txtRepeatPassword.MultiLine = 0
        Me.txtRepeatPassword.Name = "txtRepeatPassword"
        Me.txtRepeatPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtRepeatPassword.RegularExpression = Nothing
        Me.txtRepeatPassword.ShowBorder = True
        Me.txtRepeatPassword.Size = New System.Drawing.Size(89, 15)
        Me.txtRepeatPassword.TabIndex = 5
        Me.txtRepeatPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRepeatPassword.ViewOnly = False
        'lblUserName
        Me.lblUserName.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserName.Location = New System.Drawing.Point(16, 72)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserName.Size = New System.Drawing.Size(129, 17)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "&Admin brugernavn"
        'lblPassword
        Me.lblPassword.BackColor = System.Drawing.SystemColors.Control
        Me.lblPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPassword.Location = New System.Drawing.Point(16, 107)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPassword.Size = New System.Drawing.Size(131, 17)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "<&Adgangskode>"
        'lblRepeatPassword
        Me.lblRepeatPassword.BackColor = System.Drawing.SystemColors.Control
        Me.lblRepeatPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRepeatPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepeatPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepeatPassword.Location = New System.Drawing.Point(16, 133)
        Me.lblRepeatPassword.Name = "lblRepeatPassword"
        Me.lblRepeatPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRepeatPassword.Size = New System.Drawing.Size(131, 17)
        Me.lblRepeatPassword.TabIndex = 4
        Me.lblRepeatPassword.Text = "<&Gentag adgangskode>"
        'Image1
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(8, 8)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 9
        Me.Image1.TabStop = False
        'lblTarget
        Me.lblTarget.BackColor = System.Drawing.Color.Transparent
        Me.lblTarget.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTarget.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarget.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblTarget.Location = New System.Drawing.Point(56, 16)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTarget.Size = New System.Drawing.Size(273, 35)
        Me.lblTarget.TabIndex = 9
        Me.lblTarget.Text = "..."
        'Shape1
        Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.Controls.Add(Me.Image1)
        Me.Shape1.Controls.Add(Me.lblTarget)
        Me.Shape1.Location = New System.Drawing.Point(0, 0)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(355, 55)
        Me.Shape1.TabIndex = 10
        'frmUserInfo
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(352, 182)
        Me.Controls.Add(Me.txtUserLogon)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtRepeatPassword)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblRepeatPassword)
        Me.Controls.Add(Me.Shape1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserInfo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Sikkerhed>"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Shape1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
