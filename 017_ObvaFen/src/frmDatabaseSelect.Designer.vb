<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseSelect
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
	Public WithEvents btnCreate As System.Windows.Forms.Button
	Public WithEvents btnClose As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents vsIndexTab1 As System.Windows.Forms.TabControl
	Public WithEvents lblNew As System.Windows.Forms.Label
	Public WithEvents lblDatabases As System.Windows.Forms.Label
	Public WithEvents optSecurity As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents TabPage3 As System.Windows.Forms.TabPage
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCreate = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.vsIndexTab1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.txtNew = New System.Windows.Forms.TextBox
        Me.chooseFolderButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.dbFolderTextBox = New System.Windows.Forms.TextBox
        Me.lblDBName = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CtlList2 = New ObvaFen.ctlList
        Me.frameSQL = New System.Windows.Forms.Panel
        Me.lblShowHelp = New System.Windows.Forms.Label
        Me.txtSQL = New ObvaFen.ctlTextBox
        Me.txtUserName = New ObvaFen.ctlTextBox
        Me.txtPassword = New ObvaFen.ctlTextBox
        Me._optSecurity_0 = New System.Windows.Forms.RadioButton
        Me._optSecurity_1 = New System.Windows.Forms.RadioButton
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblSQLSecurity = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblServerName = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lstDatabases = New ObvaFen.ctlList
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.CtlTextBox1 = New ObvaFen.ctlTextBox
        Me.CtlTextBox2 = New ObvaFen.ctlTextBox
        Me.CtlTextBox3 = New ObvaFen.ctlTextBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblNew = New System.Windows.Forms.Label
        Me.lblDatabases = New System.Windows.Forms.Label
        Me.optSecurity = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.CtlList1 = New ObvaFen.ctlList
        Me.vsIndexTab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.frameSQL.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.optSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCreate
        '
        Me.btnCreate.BackColor = System.Drawing.SystemColors.Control
        Me.btnCreate.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCreate.Enabled = False
        Me.btnCreate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCreate.Location = New System.Drawing.Point(264, 373)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCreate.Size = New System.Drawing.Size(82, 26)
        Me.btnCreate.TabIndex = 19
        Me.btnCreate.Text = "<&Opret>"
        Me.btnCreate.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(352, 373)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(81, 26)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "<&Annuller>"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(440, 373)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(81, 26)
        Me.btnHelp.TabIndex = 21
        Me.btnHelp.Text = "<&Hjælp>"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'vsIndexTab1
        '
        Me.vsIndexTab1.Controls.Add(Me.TabPage1)
        Me.vsIndexTab1.Controls.Add(Me.TabPage2)
        Me.vsIndexTab1.Controls.Add(Me.TabPage3)
        Me.vsIndexTab1.Location = New System.Drawing.Point(8, 16)
        Me.vsIndexTab1.Margin = New System.Windows.Forms.Padding(0)
        Me.vsIndexTab1.Name = "vsIndexTab1"
        Me.vsIndexTab1.Padding = New System.Drawing.Point(0, 0)
        Me.vsIndexTab1.SelectedIndex = 0
        Me.vsIndexTab1.Size = New System.Drawing.Size(513, 353)
        Me.vsIndexTab1.TabIndex = 22
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(505, 326)
        Me.TabPage1.TabIndex = 23
        Me.TabPage1.Text = "TabPage2"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel10)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(499, 320)
        Me.Panel1.TabIndex = 7
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtNew)
        Me.Panel4.Controls.Add(Me.chooseFolderButton)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.dbFolderTextBox)
        Me.Panel4.Controls.Add(Me.lblDBName)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 242)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(499, 78)
        Me.Panel4.TabIndex = 6
        '
        'txtNew
        '
        Me.txtNew.Location = New System.Drawing.Point(89, 14)
        Me.txtNew.Name = "txtNew"
        Me.txtNew.Size = New System.Drawing.Size(315, 20)
        Me.txtNew.TabIndex = 28
        '
        'chooseFolderButton
        '
        Me.chooseFolderButton.Location = New System.Drawing.Point(410, 47)
        Me.chooseFolderButton.Name = "chooseFolderButton"
        Me.chooseFolderButton.Size = New System.Drawing.Size(75, 23)
        Me.chooseFolderButton.TabIndex = 27
        Me.chooseFolderButton.Text = "Vælg Folder"
        Me.chooseFolderButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 14)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Folder"
        '
        'dbFolderTextBox
        '
        Me.dbFolderTextBox.Location = New System.Drawing.Point(89, 48)
        Me.dbFolderTextBox.Name = "dbFolderTextBox"
        Me.dbFolderTextBox.Size = New System.Drawing.Size(315, 20)
        Me.dbFolderTextBox.TabIndex = 25
        '
        'lblDBName
        '
        Me.lblDBName.AcceptsReturn = True
        Me.lblDBName.BackColor = System.Drawing.SystemColors.Control
        Me.lblDBName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDBName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblDBName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDBName.Location = New System.Drawing.Point(3, 14)
        Me.lblDBName.MaxLength = 0
        Me.lblDBName.Name = "lblDBName"
        Me.lblDBName.ReadOnly = True
        Me.lblDBName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDBName.Size = New System.Drawing.Size(89, 14)
        Me.lblDBName.TabIndex = 24
        Me.lblDBName.TabStop = False
        Me.lblDBName.Text = "Database navn"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(505, 326)
        Me.TabPage2.TabIndex = 24
        Me.TabPage2.Text = "TabPage2"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.frameSQL)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(499, 320)
        Me.Panel2.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.CtlList2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(156, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(343, 320)
        Me.Panel5.TabIndex = 9
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.TextBox1)
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 286)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(343, 34)
        Me.Panel6.TabIndex = 10
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(93, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(247, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 34)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Database navn"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CtlList2
        '
        Me.CtlList2.AllowDrop = True
        Me.CtlList2.AllowFileDrop = False
        Me.CtlList2.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.CtlList2.AutoScroll = True
        Me.CtlList2.AutoUpdate = False
        Me.CtlList2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlList2.ControlEnabled = True
        Me.CtlList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlList2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlList2.HideHeader = True
        Me.CtlList2.Location = New System.Drawing.Point(0, 0)
        Me.CtlList2.MultiSelect = True
        Me.CtlList2.Name = "CtlList2"
        Me.CtlList2.ReadOnly_Renamed = False
        Me.CtlList2.SelectedItem = Nothing
        Me.CtlList2.ShowBorder = True
        Me.CtlList2.Size = New System.Drawing.Size(343, 320)
        Me.CtlList2.TabIndex = 9
        Me.CtlList2.TabStop = False
        '
        'frameSQL
        '
        Me.frameSQL.BackColor = System.Drawing.SystemColors.Control
        Me.frameSQL.Controls.Add(Me.lblShowHelp)
        Me.frameSQL.Controls.Add(Me.txtSQL)
        Me.frameSQL.Controls.Add(Me.txtUserName)
        Me.frameSQL.Controls.Add(Me.txtPassword)
        Me.frameSQL.Controls.Add(Me._optSecurity_0)
        Me.frameSQL.Controls.Add(Me._optSecurity_1)
        Me.frameSQL.Controls.Add(Me.btnBrowse)
        Me.frameSQL.Controls.Add(Me.lblSQLSecurity)
        Me.frameSQL.Controls.Add(Me.lblPassword)
        Me.frameSQL.Controls.Add(Me.lblUserName)
        Me.frameSQL.Controls.Add(Me.lblServerName)
        Me.frameSQL.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameSQL.Dock = System.Windows.Forms.DockStyle.Left
        Me.frameSQL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSQL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSQL.Location = New System.Drawing.Point(0, 0)
        Me.frameSQL.Name = "frameSQL"
        Me.frameSQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSQL.Size = New System.Drawing.Size(156, 320)
        Me.frameSQL.TabIndex = 7
        Me.frameSQL.Text = "frameServer"
        '
        'lblShowHelp
        '
        Me.lblShowHelp.BackColor = System.Drawing.SystemColors.Control
        Me.lblShowHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblShowHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShowHelp.Location = New System.Drawing.Point(5, 270)
        Me.lblShowHelp.Name = "lblShowHelp"
        Me.lblShowHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblShowHelp.Size = New System.Drawing.Size(151, 57)
        Me.lblShowHelp.TabIndex = 26
        Me.lblShowHelp.Text = "Klik 'Vis' for at etablere en forbindelse til database-serveren"
        '
        'txtSQL
        '
        Me.txtSQL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtSQL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQL.Location = New System.Drawing.Point(0, 15)
        Me.txtSQL.MaxLength = 0
        Me.txtSQL.MultiLine = 0
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.PasswordChar = ChrW(0)
        Me.txtSQL.RegularExpression = Nothing
        Me.txtSQL.ShowBorder = False
        Me.txtSQL.Size = New System.Drawing.Size(153, 15)
        Me.txtSQL.TabIndex = 8
        Me.txtSQL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSQL.ViewOnly = False
        '
        'txtUserName
        '
        Me.txtUserName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtUserName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserName.Location = New System.Drawing.Point(24, 128)
        Me.txtUserName.MaxLength = 0
        Me.txtUserName.MultiLine = 0
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.PasswordChar = ChrW(0)
        Me.txtUserName.RegularExpression = Nothing
        Me.txtUserName.ShowBorder = False
        Me.txtUserName.Size = New System.Drawing.Size(105, 15)
        Me.txtUserName.TabIndex = 13
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.ViewOnly = False
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(24, 168)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.MultiLine = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.RegularExpression = Nothing
        Me.txtPassword.ShowBorder = False
        Me.txtPassword.Size = New System.Drawing.Size(105, 15)
        Me.txtPassword.TabIndex = 15
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.ViewOnly = False
        '
        '_optSecurity_0
        '
        Me._optSecurity_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSecurity_0.Checked = True
        Me._optSecurity_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSecurity_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSecurity_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSecurity_0.Location = New System.Drawing.Point(8, 63)
        Me._optSecurity_0.Name = "_optSecurity_0"
        Me._optSecurity_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSecurity_0.Size = New System.Drawing.Size(145, 17)
        Me._optSecurity_0.TabIndex = 10
        Me._optSecurity_0.TabStop = True
        Me._optSecurity_0.Text = "<&Automatisk (NT)>"
        Me._optSecurity_0.UseVisualStyleBackColor = False
        '
        '_optSecurity_1
        '
        Me._optSecurity_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSecurity_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSecurity_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSecurity_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSecurity_1.Location = New System.Drawing.Point(8, 87)
        Me._optSecurity_1.Name = "_optSecurity_1"
        Me._optSecurity_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSecurity_1.Size = New System.Drawing.Size(153, 17)
        Me._optSecurity_1.TabIndex = 11
        Me._optSecurity_1.TabStop = True
        Me._optSecurity_1.Text = "<&SQL server>"
        Me._optSecurity_1.UseVisualStyleBackColor = False
        '
        'btnBrowse
        '
        Me.btnBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.btnBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrowse.Location = New System.Drawing.Point(24, 224)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBrowse.Size = New System.Drawing.Size(105, 25)
        Me.btnBrowse.TabIndex = 16
        Me.btnBrowse.Text = "<&Vis databaser >"
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'lblSQLSecurity
        '
        Me.lblSQLSecurity.BackColor = System.Drawing.SystemColors.Control
        Me.lblSQLSecurity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSQLSecurity.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSQLSecurity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSQLSecurity.Location = New System.Drawing.Point(0, 42)
        Me.lblSQLSecurity.Name = "lblSQLSecurity"
        Me.lblSQLSecurity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSQLSecurity.Size = New System.Drawing.Size(153, 15)
        Me.lblSQLSecurity.TabIndex = 9
        Me.lblSQLSecurity.Text = "<Database sikkerhed>"
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.SystemColors.Control
        Me.lblPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPassword.Location = New System.Drawing.Point(24, 152)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPassword.Size = New System.Drawing.Size(129, 17)
        Me.lblPassword.TabIndex = 14
        Me.lblPassword.Text = "<Adgangs&kode>"
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserName.Location = New System.Drawing.Point(24, 108)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserName.Size = New System.Drawing.Size(129, 17)
        Me.lblUserName.TabIndex = 12
        Me.lblUserName.Text = "<&Bruger navn>"
        '
        'lblServerName
        '
        Me.lblServerName.BackColor = System.Drawing.SystemColors.Control
        Me.lblServerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblServerName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblServerName.Location = New System.Drawing.Point(0, 0)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblServerName.Size = New System.Drawing.Size(137, 15)
        Me.lblServerName.TabIndex = 7
        Me.lblServerName.Text = "<Ser&ver navn/ip>"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(505, 326)
        Me.TabPage3.TabIndex = 25
        Me.TabPage3.Text = "TabPage3"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(499, 320)
        Me.Panel3.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Controls.Add(Me.lstDatabases)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(156, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(343, 320)
        Me.Panel8.TabIndex = 9
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.TextBox2)
        Me.Panel9.Controls.Add(Me.Label8)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel9.Location = New System.Drawing.Point(0, 286)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(343, 34)
        Me.Panel9.TabIndex = 7
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(93, 7)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(248, 20)
        Me.TextBox2.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 34)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Database navn"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstDatabases
        '
        Me.lstDatabases.AllowDrop = True
        Me.lstDatabases.AllowFileDrop = False
        Me.lstDatabases.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.lstDatabases.AutoScroll = True
        Me.lstDatabases.AutoUpdate = False
        Me.lstDatabases.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lstDatabases.ControlEnabled = True
        Me.lstDatabases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDatabases.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDatabases.HideHeader = True
        Me.lstDatabases.Location = New System.Drawing.Point(0, 0)
        Me.lstDatabases.MultiSelect = True
        Me.lstDatabases.Name = "lstDatabases"
        Me.lstDatabases.ReadOnly_Renamed = False
        Me.lstDatabases.SelectedItem = Nothing
        Me.lstDatabases.ShowBorder = True
        Me.lstDatabases.Size = New System.Drawing.Size(343, 320)
        Me.lstDatabases.TabIndex = 6
        Me.lstDatabases.TabStop = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.Control
        Me.Panel7.Controls.Add(Me.Label3)
        Me.Panel7.Controls.Add(Me.CtlTextBox1)
        Me.Panel7.Controls.Add(Me.CtlTextBox2)
        Me.Panel7.Controls.Add(Me.CtlTextBox3)
        Me.Panel7.Controls.Add(Me.RadioButton1)
        Me.Panel7.Controls.Add(Me.RadioButton2)
        Me.Panel7.Controls.Add(Me.Button1)
        Me.Panel7.Controls.Add(Me.Label4)
        Me.Panel7.Controls.Add(Me.Label5)
        Me.Panel7.Controls.Add(Me.Label6)
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel7.Size = New System.Drawing.Size(156, 320)
        Me.Panel7.TabIndex = 8
        Me.Panel7.Text = "frameServer"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(5, 269)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(151, 44)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Klik 'Vis' for at etablere en forbindelse til database-serveren"
        '
        'CtlTextBox1
        '
        Me.CtlTextBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlTextBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtlTextBox1.Location = New System.Drawing.Point(0, 15)
        Me.CtlTextBox1.MaxLength = 0
        Me.CtlTextBox1.MultiLine = 0
        Me.CtlTextBox1.Name = "CtlTextBox1"
        Me.CtlTextBox1.PasswordChar = ChrW(0)
        Me.CtlTextBox1.RegularExpression = Nothing
        Me.CtlTextBox1.ShowBorder = False
        Me.CtlTextBox1.Size = New System.Drawing.Size(153, 15)
        Me.CtlTextBox1.TabIndex = 8
        Me.CtlTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CtlTextBox1.ViewOnly = False
        '
        'CtlTextBox2
        '
        Me.CtlTextBox2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlTextBox2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtlTextBox2.Location = New System.Drawing.Point(24, 128)
        Me.CtlTextBox2.MaxLength = 0
        Me.CtlTextBox2.MultiLine = 0
        Me.CtlTextBox2.Name = "CtlTextBox2"
        Me.CtlTextBox2.PasswordChar = ChrW(0)
        Me.CtlTextBox2.RegularExpression = Nothing
        Me.CtlTextBox2.ShowBorder = False
        Me.CtlTextBox2.Size = New System.Drawing.Size(105, 15)
        Me.CtlTextBox2.TabIndex = 13
        Me.CtlTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CtlTextBox2.ViewOnly = False
        '
        'CtlTextBox3
        '
        Me.CtlTextBox3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlTextBox3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTextBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtlTextBox3.Location = New System.Drawing.Point(24, 168)
        Me.CtlTextBox3.MaxLength = 0
        Me.CtlTextBox3.MultiLine = 0
        Me.CtlTextBox3.Name = "CtlTextBox3"
        Me.CtlTextBox3.PasswordChar = "*"
        Me.CtlTextBox3.RegularExpression = Nothing
        Me.CtlTextBox3.ShowBorder = False
        Me.CtlTextBox3.Size = New System.Drawing.Size(105, 15)
        Me.CtlTextBox3.TabIndex = 15
        Me.CtlTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CtlTextBox3.ViewOnly = False
        '
        'RadioButton1
        '
        Me.RadioButton1.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButton1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton1.Location = New System.Drawing.Point(8, 63)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton1.Size = New System.Drawing.Size(145, 17)
        Me.RadioButton1.TabIndex = 10
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "<&Automatisk (NT)>"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButton2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton2.Location = New System.Drawing.Point(8, 87)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton2.Size = New System.Drawing.Size(153, 17)
        Me.RadioButton2.TabIndex = 11
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "<&SQL server>"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(24, 224)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(105, 25)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "<&Vis databaser >"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(0, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(153, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "<Database sikkerhed>"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(24, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(129, 17)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "<Adgangs&kode>"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(24, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(129, 17)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "<&Bruger navn>"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(137, 15)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "<Ser&ver navn/ip>"
        '
        'lblNew
        '
        Me.lblNew.BackColor = System.Drawing.SystemColors.Control
        Me.lblNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNew.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNew.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblNew.Location = New System.Drawing.Point(184, 328)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNew.Size = New System.Drawing.Size(89, 14)
        Me.lblNew.TabIndex = 18
        Me.lblNew.Text = "Database navn"
        '
        'lblDatabases
        '
        Me.lblDatabases.BackColor = System.Drawing.SystemColors.Control
        Me.lblDatabases.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatabases.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabases.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDatabases.Location = New System.Drawing.Point(183, 40)
        Me.lblDatabases.Name = "lblDatabases"
        Me.lblDatabases.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatabases.Size = New System.Drawing.Size(138, 13)
        Me.lblDatabases.TabIndex = 17
        Me.lblDatabases.Text = "<Databaser>"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.CtlList1)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(499, 242)
        Me.Panel10.TabIndex = 7
        '
        'CtlList1
        '
        Me.CtlList1.AllowDrop = True
        Me.CtlList1.AllowFileDrop = False
        Me.CtlList1.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.CtlList1.AutoScroll = True
        Me.CtlList1.AutoUpdate = False
        Me.CtlList1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlList1.ControlEnabled = True
        Me.CtlList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlList1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlList1.HideHeader = True
        Me.CtlList1.Location = New System.Drawing.Point(0, 0)
        Me.CtlList1.MultiSelect = True
        Me.CtlList1.Name = "CtlList1"
        Me.CtlList1.ReadOnly_Renamed = False
        Me.CtlList1.SelectedItem = Nothing
        Me.CtlList1.ShowBorder = True
        Me.CtlList1.Size = New System.Drawing.Size(499, 242)
        Me.CtlList1.TabIndex = 6
        Me.CtlList1.TabStop = False
        '
        'frmDatabaseSelect
        '
        Me.AcceptButton = Me.btnCreate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(530, 410)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.vsIndexTab1)
        Me.Controls.Add(Me.lblNew)
        Me.Controls.Add(Me.lblDatabases)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseSelect"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Databaser>"
        Me.vsIndexTab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.frameSQL.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        CType(Me.optSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chooseFolderButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dbFolderTextBox As System.Windows.Forms.TextBox
    Public WithEvents lblDBName As System.Windows.Forms.TextBox
    Public WithEvents frameSQL As System.Windows.Forms.Panel
    Public WithEvents txtSQL As ctlTextBox
    Public WithEvents txtUserName As ctlTextBox
    Public WithEvents txtPassword As ctlTextBox
    Public WithEvents _optSecurity_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optSecurity_1 As System.Windows.Forms.RadioButton
    Public WithEvents btnBrowse As System.Windows.Forms.Button
    Public WithEvents lblSQLSecurity As System.Windows.Forms.Label
    Public WithEvents lblPassword As System.Windows.Forms.Label
    Public WithEvents lblUserName As System.Windows.Forms.Label
    Public WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents CtlList2 As ObvaFen.ctlList
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents lstDatabases As ObvaFen.ctlList
    Public WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents CtlTextBox1 As ObvaFen.ctlTextBox
    Public WithEvents CtlTextBox2 As ObvaFen.ctlTextBox
    Public WithEvents CtlTextBox3 As ObvaFen.ctlTextBox
    Public WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNew As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblShowHelp As System.Windows.Forms.Label
   Friend WithEvents Panel10 As System.Windows.Forms.Panel
   Public WithEvents CtlList1 As ObvaFen.ctlList
#End Region 
End Class
