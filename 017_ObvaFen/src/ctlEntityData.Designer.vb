<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlEntityData
#Region "Windows Form Designer generated code"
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
	Friend WithEvents _txtEntityName_0 As ctlTextBox
	Friend WithEvents _txtProject_0 As ctlTextBox
	Friend WithEvents _txtDatabase_0 As ctlTextBox
	Friend WithEvents _txtLocation_0 As ctlTextBox
	Friend WithEvents _txtCreatedBy_0 As ctlTextBox
	Friend WithEvents _txtCreatedDate_0 As ctlTextBox
	Friend WithEvents _txtChangedBy_0 As ctlTextBox
	Friend WithEvents _txtChangedDate_0 As ctlTextBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents vsElastic1 As System.Windows.Forms.TabPage
	Friend WithEvents _txtEntityName_1 As ctlTextBox
	Friend WithEvents _txtProject_1 As ctlTextBox
	Friend WithEvents _txtDatabase_1 As ctlTextBox
	Friend WithEvents _txtLocation_1 As ctlTextBox
	Friend WithEvents txtPhysicalDB As ctlTextBox
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents vsElastic2 As System.Windows.Forms.TabPage
	Friend WithEvents vsTab As System.Windows.Forms.TabControl
	Friend WithEvents txtChangedBy As ctlTextBoxArray
	Friend WithEvents txtChangedDate As ctlTextBoxArray
	Friend WithEvents txtCreatedBy As ctlTextBoxArray
	Friend WithEvents txtCreatedDate As ctlTextBoxArray
	Friend WithEvents txtDatabase As ctlTextBoxArray
	Friend WithEvents txtEntityName As ctlTextBoxArray
	Friend WithEvents txtLocation As ctlTextBoxArray
	Friend WithEvents txtProject As ctlTextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlEntityData))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.vsTab = New System.Windows.Forms.TabControl()
		Me.vsElastic1 = New System.Windows.Forms.TabPage()
		Me._txtEntityName_0 = New ObvaFen.ctlTextBox()
		Me._txtProject_0 = New ObvaFen.ctlTextBox()
		Me._txtDatabase_0 = New ObvaFen.ctlTextBox()
		Me._txtLocation_0 = New ObvaFen.ctlTextBox()
		Me._txtCreatedBy_0 = New ObvaFen.ctlTextBox()
		Me._txtCreatedDate_0 = New ObvaFen.ctlTextBox()
		Me._txtChangedBy_0 = New ObvaFen.ctlTextBox()
		Me._txtChangedDate_0 = New ObvaFen.ctlTextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.vsElastic2 = New System.Windows.Forms.TabPage()
		Me._txtEntityName_1 = New ObvaFen.ctlTextBox()
		Me._txtProject_1 = New ObvaFen.ctlTextBox()
		Me._txtDatabase_1 = New ObvaFen.ctlTextBox()
		Me._txtLocation_1 = New ObvaFen.ctlTextBox()
		Me.txtPhysicalDB = New ObvaFen.ctlTextBox()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.txtChangedBy = New ObvaFen.ctlTextBoxArray(components)
		Me.txtChangedDate = New ObvaFen.ctlTextBoxArray(components)
		Me.txtCreatedBy = New ObvaFen.ctlTextBoxArray(components)
		Me.txtCreatedDate = New ObvaFen.ctlTextBoxArray(components)
		Me.txtDatabase = New ObvaFen.ctlTextBoxArray(components)
		Me.txtEntityName = New ObvaFen.ctlTextBoxArray(components)
		Me.txtLocation = New ObvaFen.ctlTextBoxArray(components)
		Me.txtProject = New ObvaFen.ctlTextBoxArray(components)
		Me.vsTab.SuspendLayout()
		Me.vsElastic1.SuspendLayout()
		Me.vsElastic2.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.Active = True
		CType(Me.txtChangedBy, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtChangedDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCreatedBy, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCreatedDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtEntityName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtLocation, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtProject, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ClientSize = New System.Drawing.Size(414, 285)
		Me.Location = New System.Drawing.Point(0, 0)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlEntityData"
		Me.vsTab.Size = New System.Drawing.Size(401, 217)
		Me.vsTab.Location = New System.Drawing.Point(0, 0)
		Me.vsTab.TabIndex = 0
		Me.vsTab.Name = "vsTab"
		Me.vsElastic1.Size = New System.Drawing.Size(399, 196)
		Me.vsElastic1.Location = New System.Drawing.Point(1, 20)
		Me.vsElastic1.Text = "Info"
		Me.vsElastic1.TabIndex = 14
		Me.vsElastic1.Name = "vsElastic1"
		Me._txtEntityName_0.Size = New System.Drawing.Size(281, 18)
		Me._txtEntityName_0.Location = New System.Drawing.Point(112, 7)
		Me._txtEntityName_0.TabIndex = 1
		Me._txtEntityName_0.Name = "_txtEntityName_0"
		Me._txtProject_0.Size = New System.Drawing.Size(281, 18)
		Me._txtProject_0.Location = New System.Drawing.Point(112, 106)
		Me._txtProject_0.TabIndex = 6
		Me._txtProject_0.Name = "_txtProject_0"
		Me._txtDatabase_0.Size = New System.Drawing.Size(281, 18)
		Me._txtDatabase_0.Location = New System.Drawing.Point(112, 125)
		Me._txtDatabase_0.TabIndex = 7
		Me._txtDatabase_0.Name = "_txtDatabase_0"
		Me._txtLocation_0.Size = New System.Drawing.Size(281, 18)
		Me._txtLocation_0.Location = New System.Drawing.Point(112, 149)
		Me._txtLocation_0.TabIndex = 8
		Me._txtLocation_0.Name = "_txtLocation_0"
		Me._txtCreatedBy_0.Size = New System.Drawing.Size(281, 18)
		Me._txtCreatedBy_0.Location = New System.Drawing.Point(112, 26)
		Me._txtCreatedBy_0.TabIndex = 2
		Me._txtCreatedBy_0.Name = "_txtCreatedBy_0"
		Me._txtCreatedDate_0.Size = New System.Drawing.Size(281, 18)
		Me._txtCreatedDate_0.Location = New System.Drawing.Point(112, 45)
		Me._txtCreatedDate_0.TabIndex = 3
		Me._txtCreatedDate_0.Name = "_txtCreatedDate_0"
		Me._txtChangedBy_0.Size = New System.Drawing.Size(281, 18)
		Me._txtChangedBy_0.Location = New System.Drawing.Point(112, 64)
		Me._txtChangedBy_0.TabIndex = 4
		Me._txtChangedBy_0.Name = "_txtChangedBy_0"
		Me._txtChangedDate_0.Size = New System.Drawing.Size(281, 18)
		Me._txtChangedDate_0.Location = New System.Drawing.Point(112, 83)
		Me._txtChangedDate_0.TabIndex = 5
		Me._txtChangedDate_0.Name = "_txtChangedDate_0"
		Me.Label10.Text = "Ændret dato"
		Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.Size = New System.Drawing.Size(97, 17)
		Me.Label10.Location = New System.Drawing.Point(8, 84)
		Me.Label10.TabIndex = 23
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Enabled = True
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.UseMnemonic = True
		Me.Label10.Visible = True
		Me.Label10.AutoSize = False
		Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label10.Name = "Label10"
		Me.Label9.Text = "Ændret af"
		Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Size = New System.Drawing.Size(97, 16)
		Me.Label9.Location = New System.Drawing.Point(8, 65)
		Me.Label9.TabIndex = 22
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Enabled = True
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.UseMnemonic = True
		Me.Label9.Visible = True
		Me.Label9.AutoSize = False
		Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label9.Name = "Label9"
		Me.Label8.Text = "Oprettet dato"
		Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Size = New System.Drawing.Size(105, 17)
		Me.Label8.Location = New System.Drawing.Point(8, 46)
		Me.Label8.TabIndex = 21
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Enabled = True
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.UseMnemonic = True
		Me.Label8.Visible = True
		Me.Label8.AutoSize = False
		Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label8.Name = "Label8"
		Me.Label7.Text = "Oprettet af"
		Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Size = New System.Drawing.Size(105, 17)
		Me.Label7.Location = New System.Drawing.Point(8, 27)
		Me.Label7.TabIndex = 20
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Enabled = True
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.UseMnemonic = True
		Me.Label7.Visible = True
		Me.Label7.AutoSize = False
		Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label7.Name = "Label7"
		Me.Label4.Text = "Placering"
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Size = New System.Drawing.Size(96, 17)
		Me.Label4.Location = New System.Drawing.Point(9, 150)
		Me.Label4.TabIndex = 19
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Enabled = True
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.UseMnemonic = True
		Me.Label4.Visible = True
		Me.Label4.AutoSize = False
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label4.Name = "Label4"
		Me.Label3.Text = "Database"
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Size = New System.Drawing.Size(96, 17)
		Me.Label3.Location = New System.Drawing.Point(9, 126)
		Me.Label3.TabIndex = 18
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Enabled = True
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.UseMnemonic = True
		Me.Label3.Visible = True
		Me.Label3.AutoSize = False
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label3.Name = "Label3"
		Me.Label2.Text = "Projekt"
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Size = New System.Drawing.Size(97, 17)
		Me.Label2.Location = New System.Drawing.Point(8, 106)
		Me.Label2.TabIndex = 17
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Enabled = True
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.UseMnemonic = True
		Me.Label2.Visible = True
		Me.Label2.AutoSize = False
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label2.Name = "Label2"
		Me.Label1.Text = "Navn"
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Size = New System.Drawing.Size(105, 17)
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.TabIndex = 16
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.vsElastic2.Size = New System.Drawing.Size(399, 196)
		Me.vsElastic2.Location = New System.Drawing.Point(2501, 20)
		Me.vsElastic2.TabIndex = 15
		Me.vsElastic2.Text = "Avanceret"
		Me.vsElastic2.Name = "vsElastic2"
		Me._txtEntityName_1.Size = New System.Drawing.Size(281, 18)
		Me._txtEntityName_1.Location = New System.Drawing.Point(112, 7)
		Me._txtEntityName_1.TabIndex = 9
		Me._txtEntityName_1.Name = "_txtEntityName_1"
		Me._txtProject_1.Size = New System.Drawing.Size(281, 18)
		Me._txtProject_1.Location = New System.Drawing.Point(112, 106)
		Me._txtProject_1.TabIndex = 10
		Me._txtProject_1.Name = "_txtProject_1"
		Me._txtDatabase_1.Size = New System.Drawing.Size(281, 18)
		Me._txtDatabase_1.Location = New System.Drawing.Point(112, 125)
		Me._txtDatabase_1.TabIndex = 11
		Me._txtDatabase_1.Name = "_txtDatabase_1"
		Me._txtLocation_1.Size = New System.Drawing.Size(281, 18)
		Me._txtLocation_1.Location = New System.Drawing.Point(112, 149)
		Me._txtLocation_1.TabIndex = 12
		Me._txtLocation_1.Name = "_txtLocation_1"
		Me.txtPhysicalDB.Size = New System.Drawing.Size(281, 18)
		Me.txtPhysicalDB.Location = New System.Drawing.Point(112, 168)
		Me.txtPhysicalDB.TabIndex = 13
		Me.txtPhysicalDB.Name = "txtPhysicalDB"
		Me.Label18.Text = "Navn"
		Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.Size = New System.Drawing.Size(73, 17)
		Me.Label18.Location = New System.Drawing.Point(8, 8)
		Me.Label18.TabIndex = 28
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.Enabled = True
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.UseMnemonic = True
		Me.Label18.Visible = True
		Me.Label18.AutoSize = False
		Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label18.Name = "Label18"
		Me.Label17.Text = "Projekt"
		Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.Size = New System.Drawing.Size(49, 17)
		Me.Label17.Location = New System.Drawing.Point(8, 106)
		Me.Label17.TabIndex = 27
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.Enabled = True
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.UseMnemonic = True
		Me.Label17.Visible = True
		Me.Label17.AutoSize = False
		Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label17.Name = "Label17"
		Me.Label16.Text = "Database"
		Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.Size = New System.Drawing.Size(64, 17)
		Me.Label16.Location = New System.Drawing.Point(9, 126)
		Me.Label16.TabIndex = 26
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Enabled = True
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.UseMnemonic = True
		Me.Label16.Visible = True
		Me.Label16.AutoSize = False
		Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label16.Name = "Label16"
		Me.Label15.Text = "Placering"
		Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Size = New System.Drawing.Size(72, 17)
		Me.Label15.Location = New System.Drawing.Point(9, 150)
		Me.Label15.TabIndex = 25
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Enabled = True
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.UseMnemonic = True
		Me.Label15.Visible = True
		Me.Label15.AutoSize = False
		Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label15.Name = "Label15"
		Me.Label14.Text = "RDBMS"
		Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Size = New System.Drawing.Size(68, 17)
		Me.Label14.Location = New System.Drawing.Point(9, 170)
		Me.Label14.TabIndex = 24
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Enabled = True
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.UseMnemonic = True
		Me.Label14.Visible = True
		Me.Label14.AutoSize = False
		Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label14.Name = "Label14"
		Me.Controls.Add(vsTab)
		Me.vsTab.Controls.Add(vsElastic1)
		Me.vsTab.Controls.Add(vsElastic2)
		Me.vsElastic1.Controls.Add(_txtEntityName_0)
		Me.vsElastic1.Controls.Add(_txtProject_0)
		Me.vsElastic1.Controls.Add(_txtDatabase_0)
		Me.vsElastic1.Controls.Add(_txtLocation_0)
		Me.vsElastic1.Controls.Add(_txtCreatedBy_0)
		Me.vsElastic1.Controls.Add(_txtCreatedDate_0)
		Me.vsElastic1.Controls.Add(_txtChangedBy_0)
		Me.vsElastic1.Controls.Add(_txtChangedDate_0)
		Me.vsElastic1.Controls.Add(Label10)
		Me.vsElastic1.Controls.Add(Label9)
		Me.vsElastic1.Controls.Add(Label8)
		Me.vsElastic1.Controls.Add(Label7)
		Me.vsElastic1.Controls.Add(Label4)
		Me.vsElastic1.Controls.Add(Label3)
		Me.vsElastic1.Controls.Add(Label2)
		Me.vsElastic1.Controls.Add(Label1)
		Me.vsElastic2.Controls.Add(_txtEntityName_1)
		Me.vsElastic2.Controls.Add(_txtProject_1)
		Me.vsElastic2.Controls.Add(_txtDatabase_1)
		Me.vsElastic2.Controls.Add(_txtLocation_1)
		Me.vsElastic2.Controls.Add(txtPhysicalDB)
		Me.vsElastic2.Controls.Add(Label18)
		Me.vsElastic2.Controls.Add(Label17)
		Me.vsElastic2.Controls.Add(Label16)
		Me.vsElastic2.Controls.Add(Label15)
		Me.vsElastic2.Controls.Add(Label14)
		Me.txtChangedBy.SetIndex(_txtChangedBy_0, CType(0, Short))
		Me.txtChangedDate.SetIndex(_txtChangedDate_0, CType(0, Short))
		Me.txtCreatedBy.SetIndex(_txtCreatedBy_0, CType(0, Short))
		Me.txtCreatedDate.SetIndex(_txtCreatedDate_0, CType(0, Short))
		Me.txtDatabase.SetIndex(_txtDatabase_0, CType(0, Short))
		Me.txtDatabase.SetIndex(_txtDatabase_1, CType(1, Short))
		Me.txtEntityName.SetIndex(_txtEntityName_0, CType(0, Short))
		Me.txtEntityName.SetIndex(_txtEntityName_1, CType(1, Short))
		Me.txtLocation.SetIndex(_txtLocation_0, CType(0, Short))
		Me.txtLocation.SetIndex(_txtLocation_1, CType(1, Short))
		Me.txtProject.SetIndex(_txtProject_0, CType(0, Short))
		Me.txtProject.SetIndex(_txtProject_1, CType(1, Short))
		CType(Me.txtProject, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtLocation, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtEntityName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDatabase, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtCreatedDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtCreatedBy, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtChangedDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtChangedBy, System.ComponentModel.ISupportInitialize).EndInit()
		Me.vsTab.ResumeLayout(False)
		Me.vsElastic1.ResumeLayout(False)
		Me.vsElastic2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
