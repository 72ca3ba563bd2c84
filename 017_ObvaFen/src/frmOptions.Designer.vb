<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btnSelectXSD = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnGeneratePdfLayoutTemplate = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnSelect = New System.Windows.Forms.Button
        Me.tbXSDfil = New ObvaFen.ctlTextBox
        Me.tabVisning = New System.Windows.Forms.TabPage
        Me.chkPrefetchBuildingParts = New System.Windows.Forms.CheckBox
        Me.cmbVersionNo = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkSplitFolders = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnRemoveDomain = New System.Windows.Forms.Button
        Me.btnAddDomain = New System.Windows.Forms.Button
        Me.lstDomains = New ObvaFen.ctlList
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDokumenter = New System.Windows.Forms.Label
        Me.lblSkabeloner = New System.Windows.Forms.Label
        Me.txtDocPath = New ObvaFen.ctlTextBox
        Me.txtTemplateFolder = New ObvaFen.ctlTextBox
        Me.txtDatabasePath = New ObvaFen.ctlTextBox
        Me.txtSQLServer = New ObvaFen.ctlTextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkPreferIPLogin = New System.Windows.Forms.CheckBox
        Me.chkShare = New System.Windows.Forms.CheckBox
        Me.Slider1 = New AxMSComctlLib.AxSlider
        Me.Slider2 = New AxMSComctlLib.AxSlider
        Me.lblIP = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblConnectThreshold = New System.Windows.Forms.Label
        Me.lblReadWriteThreshold = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label10 = New System.Windows.Forms.Label
        Me.ctlStyles = New ObvaFen.ctlCombo
        Me.cmbVelvotroFontSize = New System.Windows.Forms.ComboBox
        Me.cmbVelvotroFont = New System.Windows.Forms.ComboBox
        Me.chkUseStandardFormat = New System.Windows.Forms.CheckBox
        Me.chkBasisbeskrivelse = New System.Windows.Forms.CheckBox
        Me.cmbDrivers = New System.Windows.Forms.ComboBox
        Me.txtDefaultWeb2 = New ObvaFen.ctlTextBox
        Me.txtDefaultWeb = New ObvaFen.ctlTextBox
        Me.chkAutocad = New System.Windows.Forms.CheckBox
        Me.chkVirus = New System.Windows.Forms.CheckBox
        Me.chkMOTD = New System.Windows.Forms.CheckBox
        Me.lblDriver = New System.Windows.Forms.Label
        Me.lblStdPortal2 = New System.Windows.Forms.Label
        Me.lblStdPortal = New System.Windows.Forms.Label
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.tabVisning.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.Slider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Slider2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(272, 3)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(89, 27)
        Me.btnHelp.TabIndex = 11
        Me.btnHelp.Text = "<&Hjælp>"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(177, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(89, 27)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "<&Annuller>"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(82, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(89, 27)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "<&OK>"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.btnHelp)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCancel)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnOK)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 314)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(364, 33)
        Me.FlowLayoutPanel1.TabIndex = 12
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.btnSelectXSD)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.btnGeneratePdfLayoutTemplate)
        Me.TabPage5.Controls.Add(Me.Label6)
        Me.TabPage5.Controls.Add(Me.btnSelect)
        Me.TabPage5.Controls.Add(Me.tbXSDfil)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(356, 321)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Eksport"
        '
        'btnSelectXSD
        '
        Me.btnSelectXSD.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectXSD.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectXSD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectXSD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectXSD.Location = New System.Drawing.Point(271, 154)
        Me.btnSelectXSD.Name = "btnSelectXSD"
        Me.btnSelectXSD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectXSD.Size = New System.Drawing.Size(65, 25)
        Me.btnSelectXSD.TabIndex = 24
        Me.btnSelectXSD.Text = "Vælg"
        Me.btnSelectXSD.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(20, 139)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(153, 17)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "XML-valideringsskema"
        '
        'btnGeneratePdfLayoutTemplate
        '
        Me.btnGeneratePdfLayoutTemplate.Location = New System.Drawing.Point(11, 47)
        Me.btnGeneratePdfLayoutTemplate.Name = "btnGeneratePdfLayoutTemplate"
        Me.btnGeneratePdfLayoutTemplate.Size = New System.Drawing.Size(335, 21)
        Me.btnGeneratePdfLayoutTemplate.TabIndex = 2
        Me.btnGeneratePdfLayoutTemplate.Text = "Generer Default PDF-layouttemplate"
        Me.btnGeneratePdfLayoutTemplate.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(64, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(174, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "firmalogo i skabelon til PDF-eksport"
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(8, 8)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(54, 23)
        Me.btnSelect.TabIndex = 0
        Me.btnSelect.Text = "Indsæt"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'tbXSDfil
        '
        Me.tbXSDfil.BackColor = System.Drawing.SystemColors.ControlDark
        Me.tbXSDfil.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbXSDfil.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbXSDfil.Location = New System.Drawing.Point(20, 157)
        Me.tbXSDfil.MaxLength = 0
        Me.tbXSDfil.MultiLine = 0
        Me.tbXSDfil.Name = "tbXSDfil"
        Me.tbXSDfil.PasswordChar = ChrW(0)
        Me.tbXSDfil.RegularExpression = Nothing
        Me.tbXSDfil.ShowBorder = False
        Me.tbXSDfil.Size = New System.Drawing.Size(241, 15)
        Me.tbXSDfil.TabIndex = 23
        Me.tbXSDfil.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbXSDfil.ViewOnly = False
        '
        'tabVisning
        '
        Me.tabVisning.BackColor = System.Drawing.SystemColors.Control
        Me.tabVisning.Controls.Add(Me.chkPrefetchBuildingParts)
        Me.tabVisning.Controls.Add(Me.cmbVersionNo)
        Me.tabVisning.Controls.Add(Me.Label8)
        Me.tabVisning.Controls.Add(Me.Label7)
        Me.tabVisning.Controls.Add(Me.chkSplitFolders)
        Me.tabVisning.Location = New System.Drawing.Point(4, 22)
        Me.tabVisning.Name = "tabVisning"
        Me.tabVisning.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVisning.Size = New System.Drawing.Size(356, 321)
        Me.tabVisning.TabIndex = 4
        Me.tabVisning.Text = "<&Visning>"
        '
        'chkPrefetchBuildingParts
        '
        Me.chkPrefetchBuildingParts.AutoSize = True
        Me.chkPrefetchBuildingParts.Location = New System.Drawing.Point(11, 95)
        Me.chkPrefetchBuildingParts.Name = "chkPrefetchBuildingParts"
        Me.chkPrefetchBuildingParts.Size = New System.Drawing.Size(170, 17)
        Me.chkPrefetchBuildingParts.TabIndex = 6
        Me.chkPrefetchBuildingParts.Text = "Hent bygningsdele automatisk"
        Me.chkPrefetchBuildingParts.UseVisualStyleBackColor = True
        '
        'cmbVersionNo
        '
        Me.cmbVersionNo.FormattingEnabled = True
        Me.cmbVersionNo.Items.AddRange(New Object() {"Tal", "Romertal", "Bogstaver"})
        Me.cmbVersionNo.Location = New System.Drawing.Point(103, 34)
        Me.cmbVersionNo.Name = "cmbVersionNo"
        Me.cmbVersionNo.Size = New System.Drawing.Size(121, 21)
        Me.cmbVersionNo.TabIndex = 5
        Me.cmbVersionNo.Text = "Tal"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Versionsnummer:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(138, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Revisionsnummerering"
        '
        'chkSplitFolders
        '
        Me.chkSplitFolders.AutoSize = True
        Me.chkSplitFolders.Location = New System.Drawing.Point(11, 72)
        Me.chkSplitFolders.Name = "chkSplitFolders"
        Me.chkSplitFolders.Size = New System.Drawing.Size(298, 17)
        Me.chkSplitFolders.TabIndex = 0
        Me.chkSplitFolders.Text = "Opdel visning af projekttræ i produktbanker og projekter"
        Me.chkSplitFolders.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.btnRemoveDomain)
        Me.TabPage4.Controls.Add(Me.btnAddDomain)
        Me.TabPage4.Controls.Add(Me.lstDomains)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(356, 321)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        '
        'btnRemoveDomain
        '
        Me.btnRemoveDomain.BackColor = System.Drawing.SystemColors.Control
        Me.btnRemoveDomain.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRemoveDomain.Enabled = False
        Me.btnRemoveDomain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveDomain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRemoveDomain.Location = New System.Drawing.Point(256, 40)
        Me.btnRemoveDomain.Name = "btnRemoveDomain"
        Me.btnRemoveDomain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRemoveDomain.Size = New System.Drawing.Size(73, 25)
        Me.btnRemoveDomain.TabIndex = 37
        Me.btnRemoveDomain.Text = "&Slet"
        Me.btnRemoveDomain.UseVisualStyleBackColor = False
        '
        'btnAddDomain
        '
        Me.btnAddDomain.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddDomain.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddDomain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddDomain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddDomain.Location = New System.Drawing.Point(256, 8)
        Me.btnAddDomain.Name = "btnAddDomain"
        Me.btnAddDomain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddDomain.Size = New System.Drawing.Size(73, 25)
        Me.btnAddDomain.TabIndex = 36
        Me.btnAddDomain.Text = "&Tilføj..."
        Me.btnAddDomain.UseVisualStyleBackColor = False
        '
        'lstDomains
        '
        Me.lstDomains.AllowDrop = True
        Me.lstDomains.AllowFileDrop = False
        Me.lstDomains.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.lstDomains.AutoUpdate = False
        Me.lstDomains.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lstDomains.ControlEnabled = True
        Me.lstDomains.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDomains.Location = New System.Drawing.Point(8, 8)
        Me.lstDomains.MultiSelect = True
        Me.lstDomains.Name = "lstDomains"
        Me.lstDomains.ReadOnly_Renamed = False
        Me.lstDomains.SelectedItem = Nothing
        Me.lstDomains.ShowBorder = True
        Me.lstDomains.Size = New System.Drawing.Size(241, 201)
        Me.lstDomains.TabIndex = 35
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.Command2)
        Me.TabPage3.Controls.Add(Me.Command3)
        Me.TabPage3.Controls.Add(Me.Command1)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.lblDokumenter)
        Me.TabPage3.Controls.Add(Me.lblSkabeloner)
        Me.TabPage3.Controls.Add(Me.txtDocPath)
        Me.TabPage3.Controls.Add(Me.txtTemplateFolder)
        Me.TabPage3.Controls.Add(Me.txtDatabasePath)
        Me.TabPage3.Controls.Add(Me.txtSQLServer)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(356, 321)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(267, 149)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(65, 25)
        Me.Command2.TabIndex = 28
        Me.Command2.Text = "Vælg"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(267, 77)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(65, 25)
        Me.Command3.TabIndex = 24
        Me.Command3.Text = "Vælg"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(267, 37)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(65, 25)
        Me.Command1.TabIndex = 21
        Me.Command1.Text = "Vælg"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(153, 17)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Database indstillinger"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(153, 17)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Dokumentation"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(153, 17)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Standard SQL server navn"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(153, 17)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Standard database folder"
        '
        'lblDokumenter
        '
        Me.lblDokumenter.BackColor = System.Drawing.SystemColors.Control
        Me.lblDokumenter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDokumenter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDokumenter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDokumenter.Location = New System.Drawing.Point(16, 64)
        Me.lblDokumenter.Name = "lblDokumenter"
        Me.lblDokumenter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDokumenter.Size = New System.Drawing.Size(153, 17)
        Me.lblDokumenter.TabIndex = 22
        Me.lblDokumenter.Text = "<Dokumenter>"
        '
        'lblSkabeloner
        '
        Me.lblSkabeloner.BackColor = System.Drawing.SystemColors.Control
        Me.lblSkabeloner.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSkabeloner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSkabeloner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSkabeloner.Location = New System.Drawing.Point(16, 24)
        Me.lblSkabeloner.Name = "lblSkabeloner"
        Me.lblSkabeloner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSkabeloner.Size = New System.Drawing.Size(153, 17)
        Me.lblSkabeloner.TabIndex = 19
        Me.lblSkabeloner.Text = "<Skabelon filer>"
        '
        'txtDocPath
        '
        Me.txtDocPath.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtDocPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDocPath.Location = New System.Drawing.Point(16, 80)
        Me.txtDocPath.MaxLength = 0
        Me.txtDocPath.MultiLine = 0
        Me.txtDocPath.Name = "txtDocPath"
        Me.txtDocPath.PasswordChar = ChrW(0)
        Me.txtDocPath.RegularExpression = Nothing
        Me.txtDocPath.ShowBorder = False
        Me.txtDocPath.Size = New System.Drawing.Size(241, 15)
        Me.txtDocPath.TabIndex = 23
        Me.txtDocPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDocPath.ViewOnly = False
        '
        'txtTemplateFolder
        '
        Me.txtTemplateFolder.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtTemplateFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemplateFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTemplateFolder.Location = New System.Drawing.Point(16, 40)
        Me.txtTemplateFolder.MaxLength = 0
        Me.txtTemplateFolder.MultiLine = 0
        Me.txtTemplateFolder.Name = "txtTemplateFolder"
        Me.txtTemplateFolder.PasswordChar = ChrW(0)
        Me.txtTemplateFolder.RegularExpression = Nothing
        Me.txtTemplateFolder.ShowBorder = False
        Me.txtTemplateFolder.Size = New System.Drawing.Size(241, 15)
        Me.txtTemplateFolder.TabIndex = 20
        Me.txtTemplateFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTemplateFolder.ViewOnly = False
        '
        'txtDatabasePath
        '
        Me.txtDatabasePath.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtDatabasePath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatabasePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatabasePath.Location = New System.Drawing.Point(16, 152)
        Me.txtDatabasePath.MaxLength = 0
        Me.txtDatabasePath.MultiLine = 0
        Me.txtDatabasePath.Name = "txtDatabasePath"
        Me.txtDatabasePath.PasswordChar = ChrW(0)
        Me.txtDatabasePath.RegularExpression = Nothing
        Me.txtDatabasePath.ShowBorder = False
        Me.txtDatabasePath.Size = New System.Drawing.Size(241, 15)
        Me.txtDatabasePath.TabIndex = 27
        Me.txtDatabasePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatabasePath.ViewOnly = False
        '
        'txtSQLServer
        '
        Me.txtSQLServer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtSQLServer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLServer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLServer.Location = New System.Drawing.Point(16, 192)
        Me.txtSQLServer.MaxLength = 0
        Me.txtSQLServer.MultiLine = 0
        Me.txtSQLServer.Name = "txtSQLServer"
        Me.txtSQLServer.PasswordChar = ChrW(0)
        Me.txtSQLServer.RegularExpression = Nothing
        Me.txtSQLServer.ShowBorder = False
        Me.txtSQLServer.Size = New System.Drawing.Size(241, 15)
        Me.txtSQLServer.TabIndex = 30
        Me.txtSQLServer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSQLServer.ViewOnly = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.chkPreferIPLogin)
        Me.TabPage2.Controls.Add(Me.chkShare)
        Me.TabPage2.Controls.Add(Me.Slider1)
        Me.TabPage2.Controls.Add(Me.Slider2)
        Me.TabPage2.Controls.Add(Me.lblIP)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.lblConnectThreshold)
        Me.TabPage2.Controls.Add(Me.lblReadWriteThreshold)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(356, 321)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'chkPreferIPLogin
        '
        Me.chkPreferIPLogin.BackColor = System.Drawing.SystemColors.Control
        Me.chkPreferIPLogin.Checked = True
        Me.chkPreferIPLogin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPreferIPLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPreferIPLogin.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPreferIPLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPreferIPLogin.Location = New System.Drawing.Point(16, 229)
        Me.chkPreferIPLogin.Name = "chkPreferIPLogin"
        Me.chkPreferIPLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPreferIPLogin.Size = New System.Drawing.Size(273, 17)
        Me.chkPreferIPLogin.TabIndex = 18
        Me.chkPreferIPLogin.Text = "Benyt IP-login hvis muligt"
        Me.chkPreferIPLogin.UseVisualStyleBackColor = False
        '
        'chkShare
        '
        Me.chkShare.BackColor = System.Drawing.SystemColors.Control
        Me.chkShare.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShare.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShare.Location = New System.Drawing.Point(16, 155)
        Me.chkShare.Name = "chkShare"
        Me.chkShare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShare.Size = New System.Drawing.Size(273, 17)
        Me.chkShare.TabIndex = 15
        Me.chkShare.Text = "Gør offentlige databaser tilgængelig over netværk"
        Me.chkShare.UseVisualStyleBackColor = False
        '
        'Slider1
        '
        Me.Slider1.Location = New System.Drawing.Point(16, 40)
        Me.Slider1.Name = "Slider1"
        Me.Slider1.OcxState = CType(resources.GetObject("Slider1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Slider1.Size = New System.Drawing.Size(289, 34)
        Me.Slider1.TabIndex = 12
        '
        'Slider2
        '
        Me.Slider2.Location = New System.Drawing.Point(16, 104)
        Me.Slider2.Name = "Slider2"
        Me.Slider2.OcxState = CType(resources.GetObject("Slider2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Slider2.Size = New System.Drawing.Size(289, 34)
        Me.Slider2.TabIndex = 14
        '
        'lblIP
        '
        Me.lblIP.BackColor = System.Drawing.SystemColors.Control
        Me.lblIP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIP.Location = New System.Drawing.Point(13, 200)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIP.Size = New System.Drawing.Size(281, 17)
        Me.lblIP.TabIndex = 17
        Me.lblIP.Text = "0.0.0.0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 183)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Din IP adresse"
        '
        'lblConnectThreshold
        '
        Me.lblConnectThreshold.BackColor = System.Drawing.SystemColors.Control
        Me.lblConnectThreshold.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConnectThreshold.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnectThreshold.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConnectThreshold.Location = New System.Drawing.Point(16, 24)
        Me.lblConnectThreshold.Name = "lblConnectThreshold"
        Me.lblConnectThreshold.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConnectThreshold.Size = New System.Drawing.Size(297, 17)
        Me.lblConnectThreshold.TabIndex = 11
        Me.lblConnectThreshold.Text = "<Max opkoblingstid (Antal sekunder før timeout)>"
        '
        'lblReadWriteThreshold
        '
        Me.lblReadWriteThreshold.BackColor = System.Drawing.SystemColors.Control
        Me.lblReadWriteThreshold.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReadWriteThreshold.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadWriteThreshold.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReadWriteThreshold.Location = New System.Drawing.Point(16, 88)
        Me.lblReadWriteThreshold.Name = "lblReadWriteThreshold"
        Me.lblReadWriteThreshold.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReadWriteThreshold.Size = New System.Drawing.Size(297, 17)
        Me.lblReadWriteThreshold.TabIndex = 13
        Me.lblReadWriteThreshold.Text = "<Max læse/skrive -tid (Antal minutter før timeout)>"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.ctlStyles)
        Me.TabPage1.Controls.Add(Me.cmbVelvotroFontSize)
        Me.TabPage1.Controls.Add(Me.cmbVelvotroFont)
        Me.TabPage1.Controls.Add(Me.chkUseStandardFormat)
        Me.TabPage1.Controls.Add(Me.chkBasisbeskrivelse)
        Me.TabPage1.Controls.Add(Me.cmbDrivers)
        Me.TabPage1.Controls.Add(Me.txtDefaultWeb2)
        Me.TabPage1.Controls.Add(Me.txtDefaultWeb)
        Me.TabPage1.Controls.Add(Me.chkAutocad)
        Me.TabPage1.Controls.Add(Me.chkVirus)
        Me.TabPage1.Controls.Add(Me.chkMOTD)
        Me.TabPage1.Controls.Add(Me.lblDriver)
        Me.TabPage1.Controls.Add(Me.lblStdPortal2)
        Me.TabPage1.Controls.Add(Me.lblStdPortal)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(356, 321)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 240)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(119, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "Skabelon til Deleksport:"
        '
        'ctlStyles
        '
        Me.ctlStyles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlStyles.Location = New System.Drawing.Point(152, 240)
        Me.ctlStyles.Name = "ctlStyles"
        Me.ctlStyles.SelectedItem = Nothing
        Me.ctlStyles.Size = New System.Drawing.Size(161, 23)
        Me.ctlStyles.TabIndex = 44
        '
        'cmbVelvotroFontSize
        '
        Me.cmbVelvotroFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbVelvotroFontSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbVelvotroFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbVelvotroFontSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVelvotroFontSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbVelvotroFontSize.Location = New System.Drawing.Point(288, 171)
        Me.cmbVelvotroFontSize.Name = "cmbVelvotroFontSize"
        Me.cmbVelvotroFontSize.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmbVelvotroFontSize.Size = New System.Drawing.Size(25, 22)
        Me.cmbVelvotroFontSize.TabIndex = 43
        Me.cmbVelvotroFontSize.Text = "9"
        '
        'cmbVelvotroFont
        '
        Me.cmbVelvotroFont.BackColor = System.Drawing.SystemColors.Window
        Me.cmbVelvotroFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbVelvotroFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbVelvotroFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVelvotroFont.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbVelvotroFont.Location = New System.Drawing.Point(152, 171)
        Me.cmbVelvotroFont.Name = "cmbVelvotroFont"
        Me.cmbVelvotroFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbVelvotroFont.Size = New System.Drawing.Size(130, 22)
        Me.cmbVelvotroFont.TabIndex = 42
        Me.cmbVelvotroFont.Text = "Verdana"
        '
        'chkUseStandardFormat
        '
        Me.chkUseStandardFormat.AutoSize = True
        Me.chkUseStandardFormat.Location = New System.Drawing.Point(14, 173)
        Me.chkUseStandardFormat.Name = "chkUseStandardFormat"
        Me.chkUseStandardFormat.Size = New System.Drawing.Size(119, 17)
        Me.chkUseStandardFormat.TabIndex = 41
        Me.chkUseStandardFormat.Text = "Format ved Indsæt"
        Me.chkUseStandardFormat.UseVisualStyleBackColor = True
        '
        'chkBasisbeskrivelse
        '
        Me.chkBasisbeskrivelse.AutoSize = True
        Me.chkBasisbeskrivelse.Location = New System.Drawing.Point(14, 150)
        Me.chkBasisbeskrivelse.Name = "chkBasisbeskrivelse"
        Me.chkBasisbeskrivelse.Size = New System.Drawing.Size(214, 17)
        Me.chkBasisbeskrivelse.TabIndex = 8
        Me.chkBasisbeskrivelse.Text = "<&Tillad redigering af basisbeskrivelser>"
        Me.chkBasisbeskrivelse.UseVisualStyleBackColor = True
        '
        'cmbDrivers
        '
        Me.cmbDrivers.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDrivers.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDrivers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDrivers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDrivers.Location = New System.Drawing.Point(152, 211)
        Me.cmbDrivers.Name = "cmbDrivers"
        Me.cmbDrivers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDrivers.Size = New System.Drawing.Size(161, 22)
        Me.cmbDrivers.TabIndex = 40
        '
        'txtDefaultWeb2
        '
        Me.txtDefaultWeb2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtDefaultWeb2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDefaultWeb2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDefaultWeb2.Location = New System.Drawing.Point(128, 48)
        Me.txtDefaultWeb2.MaxLength = 0
        Me.txtDefaultWeb2.MultiLine = 0
        Me.txtDefaultWeb2.Name = "txtDefaultWeb2"
        Me.txtDefaultWeb2.PasswordChar = ChrW(0)
        Me.txtDefaultWeb2.RegularExpression = Nothing
        Me.txtDefaultWeb2.ShowBorder = False
        Me.txtDefaultWeb2.Size = New System.Drawing.Size(185, 15)
        Me.txtDefaultWeb2.TabIndex = 4
        Me.txtDefaultWeb2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultWeb2.ViewOnly = False
        '
        'txtDefaultWeb
        '
        Me.txtDefaultWeb.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtDefaultWeb.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDefaultWeb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDefaultWeb.Location = New System.Drawing.Point(128, 24)
        Me.txtDefaultWeb.MaxLength = 0
        Me.txtDefaultWeb.MultiLine = 0
        Me.txtDefaultWeb.Name = "txtDefaultWeb"
        Me.txtDefaultWeb.PasswordChar = ChrW(0)
        Me.txtDefaultWeb.RegularExpression = Nothing
        Me.txtDefaultWeb.ShowBorder = False
        Me.txtDefaultWeb.Size = New System.Drawing.Size(185, 15)
        Me.txtDefaultWeb.TabIndex = 2
        Me.txtDefaultWeb.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultWeb.ViewOnly = False
        '
        'chkAutocad
        '
        Me.chkAutocad.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutocad.Checked = True
        Me.chkAutocad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutocad.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutocad.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutocad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutocad.Location = New System.Drawing.Point(14, 127)
        Me.chkAutocad.Name = "chkAutocad"
        Me.chkAutocad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutocad.Size = New System.Drawing.Size(301, 17)
        Me.chkAutocad.TabIndex = 7
        Me.chkAutocad.Text = "<&Medtag Autocad tegning ved kopiering af data>"
        Me.chkAutocad.UseVisualStyleBackColor = False
        '
        'chkVirus
        '
        Me.chkVirus.BackColor = System.Drawing.SystemColors.Control
        Me.chkVirus.Checked = True
        Me.chkVirus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVirus.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVirus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVirus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVirus.Location = New System.Drawing.Point(14, 103)
        Me.chkVirus.Name = "chkVirus"
        Me.chkVirus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVirus.Size = New System.Drawing.Size(301, 17)
        Me.chkVirus.TabIndex = 6
        Me.chkVirus.Text = "<&Vis virus advarsel>"
        Me.chkVirus.UseVisualStyleBackColor = False
        '
        'chkMOTD
        '
        Me.chkMOTD.BackColor = System.Drawing.SystemColors.Control
        Me.chkMOTD.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMOTD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMOTD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMOTD.Location = New System.Drawing.Point(14, 79)
        Me.chkMOTD.Name = "chkMOTD"
        Me.chkMOTD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMOTD.Size = New System.Drawing.Size(301, 17)
        Me.chkMOTD.TabIndex = 5
        Me.chkMOTD.Text = "<&Check for beskeder ved programstart>"
        Me.chkMOTD.UseVisualStyleBackColor = False
        '
        'lblDriver
        '
        Me.lblDriver.BackColor = System.Drawing.SystemColors.Control
        Me.lblDriver.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDriver.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriver.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDriver.Location = New System.Drawing.Point(14, 211)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDriver.Size = New System.Drawing.Size(153, 17)
        Me.lblDriver.TabIndex = 39
        Me.lblDriver.Text = "Format til Deleksport:"
        '
        'lblStdPortal2
        '
        Me.lblStdPortal2.BackColor = System.Drawing.SystemColors.Control
        Me.lblStdPortal2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStdPortal2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStdPortal2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStdPortal2.Location = New System.Drawing.Point(13, 51)
        Me.lblStdPortal2.Name = "lblStdPortal2"
        Me.lblStdPortal2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStdPortal2.Size = New System.Drawing.Size(113, 17)
        Me.lblStdPortal2.TabIndex = 3
        Me.lblStdPortal2.Text = "<&BPS portal>"
        '
        'lblStdPortal
        '
        Me.lblStdPortal.BackColor = System.Drawing.SystemColors.Control
        Me.lblStdPortal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStdPortal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStdPortal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStdPortal.Location = New System.Drawing.Point(13, 24)
        Me.lblStdPortal.Name = "lblStdPortal"
        Me.lblStdPortal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStdPortal.Size = New System.Drawing.Size(113, 17)
        Me.lblStdPortal.TabIndex = 1
        Me.lblStdPortal.Text = "<&Standard portal>"
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Controls.Add(Me.TabPage3)
        Me.tabMain.Controls.Add(Me.TabPage4)
        Me.tabMain.Controls.Add(Me.tabVisning)
        Me.tabMain.Controls.Add(Me.TabPage5)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(364, 347)
        Me.tabMain.TabIndex = 11
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(364, 347)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.tabMain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Indstillinger>"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.tabVisning.ResumeLayout(False)
        Me.tabVisning.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.Slider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Slider2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents tabVisning As System.Windows.Forms.TabPage
    Friend WithEvents cmbVersionNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkSplitFolders As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents btnRemoveDomain As System.Windows.Forms.Button
    Public WithEvents btnAddDomain As System.Windows.Forms.Button
    Public WithEvents lstDomains As ctlList
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblDokumenter As System.Windows.Forms.Label
    Public WithEvents lblSkabeloner As System.Windows.Forms.Label
    Public WithEvents txtDocPath As ctlTextBox
    Public WithEvents txtTemplateFolder As ctlTextBox
    Public WithEvents txtDatabasePath As ctlTextBox
    Public WithEvents txtSQLServer As ctlTextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents chkShare As System.Windows.Forms.CheckBox
    Public WithEvents Slider1 As AxMSComctlLib.AxSlider
    Public WithEvents Slider2 As AxMSComctlLib.AxSlider
    Public WithEvents lblIP As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblConnectThreshold As System.Windows.Forms.Label
    Public WithEvents lblReadWriteThreshold As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents chkBasisbeskrivelse As System.Windows.Forms.CheckBox
    Public WithEvents cmbDrivers As System.Windows.Forms.ComboBox
    Public WithEvents txtDefaultWeb2 As ctlTextBox
    Public WithEvents txtDefaultWeb As ctlTextBox
    Public WithEvents chkAutocad As System.Windows.Forms.CheckBox
    Public WithEvents chkVirus As System.Windows.Forms.CheckBox
    Public WithEvents chkMOTD As System.Windows.Forms.CheckBox
    Public WithEvents lblDriver As System.Windows.Forms.Label
    Public WithEvents lblStdPortal2 As System.Windows.Forms.Label
    Public WithEvents lblStdPortal As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkPrefetchBuildingParts As System.Windows.Forms.CheckBox
    Friend WithEvents btnGeneratePdfLayoutTemplate As System.Windows.Forms.Button
    Friend WithEvents chkUseStandardFormat As System.Windows.Forms.CheckBox
    Public WithEvents cmbVelvotroFontSize As System.Windows.Forms.ComboBox
    Public WithEvents cmbVelvotroFont As System.Windows.Forms.ComboBox
    Friend WithEvents ctlStyles As ObvaFen.ctlCombo
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents btnSelectXSD As System.Windows.Forms.Button
    Public WithEvents tbXSDfil As ObvaFen.ctlTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents chkPreferIPLogin As System.Windows.Forms.CheckBox
End Class
