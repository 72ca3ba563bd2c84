<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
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
	Public cdSave As System.Windows.Forms.SaveFileDialog
	Public WithEvents _ctlProgress_1 As System.Windows.Forms.ProgressBar
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents _ctlProgress_2 As System.Windows.Forms.ProgressBar
	Public WithEvents _lblProgress_2 As System.Windows.Forms.Label
	Public WithEvents ctl3Dline1 As ObvaFen.ctl3Dline
	Public WithEvents _lblProgress_1 As System.Windows.Forms.Label
	Public WithEvents lblHeader As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lblEntity As System.Windows.Forms.Label
	Public WithEvents ctlProgress As Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray
	Public WithEvents lblProgress As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrint))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cdSave = New System.Windows.Forms.SaveFileDialog
		Me._ctlProgress_1 = New System.Windows.Forms.ProgressBar
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnHelp = New System.Windows.Forms.Button
		Me._ctlProgress_2 = New System.Windows.Forms.ProgressBar
		Me._lblProgress_2 = New System.Windows.Forms.Label
		Me.ctl3Dline1 = New ObvaFen.ctl3Dline
		Me._lblProgress_1 = New System.Windows.Forms.Label
		Me.lblHeader = New System.Windows.Forms.Label
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.lblEntity = New System.Windows.Forms.Label
		Me.ctlProgress = New Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray(Me.components)
		Me.lblProgress = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.tabMain = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.SplitDescrSettings = New System.Windows.Forms.SplitContainer
		Me.Label2 = New System.Windows.Forms.Label
		Me.PanelUserExp = New System.Windows.Forms.Panel
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.cmbSecondColumn = New System.Windows.Forms.ComboBox
		Me.cmbFirstColumn = New System.Windows.Forms.ComboBox
		Me.ctl3Dline3 = New ObvaFen.ctl3Dline
		Me.PanelXmlExp = New System.Windows.Forms.TableLayoutPanel
		Me.ckbMedtagArb2 = New System.Windows.Forms.CheckBox
		Me.CheckBox1 = New System.Windows.Forms.CheckBox
		Me.IncludeEmptyBuildingparts = New System.Windows.Forms.CheckBox
		Me.IncludeEmptySubChapters = New System.Windows.Forms.CheckBox
		Me.cbIncludeUnNumberedHeadings = New System.Windows.Forms.CheckBox
		Me.chkChapterizedPageNumbering = New System.Windows.Forms.CheckBox
		Me.chkUseHighlightComments = New System.Windows.Forms.CheckBox
		Me.chkMarkedOnly = New System.Windows.Forms.CheckBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.ctl3Dline4 = New ObvaFen.ctl3Dline
		Me.ctlDrivers = New ObvaFen.ctlCombo
		Me.ctlStyles = New ObvaFen.ctlCombo
		Me.Label1 = New System.Windows.Forms.Label
		Me.ctl3Dline2 = New ObvaFen.ctl3Dline
		Me.lblDocFormat = New System.Windows.Forms.Label
		Me.lblTemplate = New System.Windows.Forms.Label
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.ctlMessage = New ObvaFen.ctlSystemMessage
		Me.TabPage3 = New System.Windows.Forms.TabPage
		Me.ctlDocument = New ObvaFen.ctlTree
		Me.Panel1 = New System.Windows.Forms.Panel
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ctlProgress, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabMain.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.SplitDescrSettings.Panel1.SuspendLayout()
		Me.SplitDescrSettings.Panel2.SuspendLayout()
		Me.SplitDescrSettings.SuspendLayout()
		Me.PanelUserExp.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.TabPage3.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'_ctlProgress_1
		'
		Me.ctlProgress.SetIndex(Me._ctlProgress_1, CType(1, Short))
		Me._ctlProgress_1.Location = New System.Drawing.Point(8, 490)
		Me._ctlProgress_1.Name = "_ctlProgress_1"
		Me._ctlProgress_1.Size = New System.Drawing.Size(421, 15)
		Me._ctlProgress_1.TabIndex = 30
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Location = New System.Drawing.Point(172, 556)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.Size = New System.Drawing.Size(81, 26)
		Me.btnOK.TabIndex = 17
		Me.btnOK.Text = "<&Start>"
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Location = New System.Drawing.Point(260, 556)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.Size = New System.Drawing.Size(81, 26)
		Me.btnCancel.TabIndex = 18
		Me.btnCancel.Text = "<&Luk>"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'btnHelp
		'
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Location = New System.Drawing.Point(348, 556)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.Size = New System.Drawing.Size(81, 26)
		Me.btnHelp.TabIndex = 19
		Me.btnHelp.Text = "<&Hjælp>"
		Me.btnHelp.UseVisualStyleBackColor = False
		'
		'_ctlProgress_2
		'
		Me.ctlProgress.SetIndex(Me._ctlProgress_2, CType(2, Short))
		Me._ctlProgress_2.Location = New System.Drawing.Point(8, 529)
		Me._ctlProgress_2.Name = "_ctlProgress_2"
		Me._ctlProgress_2.Size = New System.Drawing.Size(421, 15)
		Me._ctlProgress_2.TabIndex = 31
		'
		'_lblProgress_2
		'
		Me._lblProgress_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblProgress_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblProgress_2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblProgress_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProgress.SetIndex(Me._lblProgress_2, CType(2, Short))
		Me._lblProgress_2.Location = New System.Drawing.Point(5, 511)
		Me._lblProgress_2.Name = "_lblProgress_2"
		Me._lblProgress_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblProgress_2.Size = New System.Drawing.Size(409, 15)
		Me._lblProgress_2.TabIndex = 27
		'
		'ctl3Dline1
		'
		Me.ctl3Dline1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctl3Dline1.Location = New System.Drawing.Point(40, 328)
		Me.ctl3Dline1.Name = "ctl3Dline1"
		Me.ctl3Dline1.Size = New System.Drawing.Size(364, 2)
		Me.ctl3Dline1.TabIndex = 33
		'
		'_lblProgress_1
		'
		Me._lblProgress_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblProgress_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblProgress_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblProgress_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProgress.SetIndex(Me._lblProgress_1, CType(1, Short))
		Me._lblProgress_1.Location = New System.Drawing.Point(5, 469)
		Me._lblProgress_1.Name = "_lblProgress_1"
		Me._lblProgress_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblProgress_1.Size = New System.Drawing.Size(412, 15)
		Me._lblProgress_1.TabIndex = 26
		Me._lblProgress_1.Text = "<Gennemført>"
		'
		'lblHeader
		'
		Me.lblHeader.BackColor = System.Drawing.Color.Transparent
		Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 13.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeader.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeader.Location = New System.Drawing.Point(111, 8)
		Me.lblHeader.Name = "lblHeader"
		Me.lblHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHeader.Size = New System.Drawing.Size(265, 25)
		Me.lblHeader.TabIndex = 25
		Me.lblHeader.Text = "<Dokumenter / udskriv>"
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(25, 8)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(48, 48)
		Me.Image1.TabIndex = 34
		Me.Image1.TabStop = False
		'
		'lblEntity
		'
		Me.lblEntity.BackColor = System.Drawing.Color.Transparent
		Me.lblEntity.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblEntity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEntity.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblEntity.Location = New System.Drawing.Point(112, 33)
		Me.lblEntity.Name = "lblEntity"
		Me.lblEntity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblEntity.Size = New System.Drawing.Size(305, 31)
		Me.lblEntity.TabIndex = 24
		Me.lblEntity.Text = "<entity name>"
		'
		'tabMain
		'
		Me.tabMain.Controls.Add(Me.TabPage1)
		Me.tabMain.Controls.Add(Me.TabPage2)
		Me.tabMain.Controls.Add(Me.TabPage3)
		Me.tabMain.Location = New System.Drawing.Point(3, 74)
		Me.tabMain.Name = "tabMain"
		Me.tabMain.SelectedIndex = 0
		Me.tabMain.Size = New System.Drawing.Size(426, 390)
		Me.tabMain.TabIndex = 36
		'
		'TabPage1
		'
		Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
		Me.TabPage1.Controls.Add(Me.SplitDescrSettings)
		Me.TabPage1.Controls.Add(Me.ctlDrivers)
		Me.TabPage1.Controls.Add(Me.ctlStyles)
		Me.TabPage1.Controls.Add(Me.Label1)
		Me.TabPage1.Controls.Add(Me.ctl3Dline2)
		Me.TabPage1.Controls.Add(Me.lblDocFormat)
		Me.TabPage1.Controls.Add(Me.lblTemplate)
		Me.TabPage1.Location = New System.Drawing.Point(4, 23)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage1.Size = New System.Drawing.Size(418, 363)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "TabPage1"
		'
		'SplitDescrSettings
		'
		Me.SplitDescrSettings.Location = New System.Drawing.Point(1, 73)
		Me.SplitDescrSettings.Name = "SplitDescrSettings"
		Me.SplitDescrSettings.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'SplitDescrSettings.Panel1
		'
		Me.SplitDescrSettings.Panel1.Controls.Add(Me.Label2)
		Me.SplitDescrSettings.Panel1.Controls.Add(Me.PanelUserExp)
		Me.SplitDescrSettings.Panel1.Controls.Add(Me.ctl3Dline3)
		Me.SplitDescrSettings.Panel1.Controls.Add(Me.PanelXmlExp)
		'
		'SplitDescrSettings.Panel2
		'
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.ckbMedtagArb2)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.CheckBox1)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.IncludeEmptyBuildingparts)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.IncludeEmptySubChapters)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.cbIncludeUnNumberedHeadings)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.chkChapterizedPageNumbering)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.chkUseHighlightComments)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.chkMarkedOnly)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.Label4)
		Me.SplitDescrSettings.Panel2.Controls.Add(Me.ctl3Dline4)
		Me.SplitDescrSettings.Size = New System.Drawing.Size(412, 281)
		Me.SplitDescrSettings.SplitterDistance = 86
		Me.SplitDescrSettings.TabIndex = 44
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(13, 1)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(77, 13)
		Me.Label2.TabIndex = 44
		Me.Label2.Text = "Beskrivelser"
		'
		'PanelUserExp
		'
		Me.PanelUserExp.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.PanelUserExp.BackColor = System.Drawing.SystemColors.Control
		Me.PanelUserExp.Controls.Add(Me.Label5)
		Me.PanelUserExp.Controls.Add(Me.Label3)
		Me.PanelUserExp.Controls.Add(Me.cmbSecondColumn)
		Me.PanelUserExp.Controls.Add(Me.cmbFirstColumn)
		Me.PanelUserExp.Location = New System.Drawing.Point(6, 18)
		Me.PanelUserExp.Name = "PanelUserExp"
		Me.PanelUserExp.Size = New System.Drawing.Size(400, 63)
		Me.PanelUserExp.TabIndex = 47
		Me.PanelUserExp.Visible = False
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(7, 36)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(72, 14)
		Me.Label5.TabIndex = 3
		Me.Label5.Text = "Højre kolonne"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(7, 10)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(86, 14)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Venstre kolonne"
		'
		'cmbSecondColumn
		'
		Me.cmbSecondColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSecondColumn.FormattingEnabled = True
		Me.cmbSecondColumn.Location = New System.Drawing.Point(96, 32)
		Me.cmbSecondColumn.Name = "cmbSecondColumn"
		Me.cmbSecondColumn.Size = New System.Drawing.Size(300, 22)
		Me.cmbSecondColumn.TabIndex = 1
		'
		'cmbFirstColumn
		'
		Me.cmbFirstColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFirstColumn.FormattingEnabled = True
		Me.cmbFirstColumn.Location = New System.Drawing.Point(96, 6)
		Me.cmbFirstColumn.Name = "cmbFirstColumn"
		Me.cmbFirstColumn.Size = New System.Drawing.Size(300, 22)
		Me.cmbFirstColumn.TabIndex = 0
		'
		'ctl3Dline3
		'
		Me.ctl3Dline3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctl3Dline3.Location = New System.Drawing.Point(6, 8)
		Me.ctl3Dline3.Name = "ctl3Dline3"
		Me.ctl3Dline3.Size = New System.Drawing.Size(400, 2)
		Me.ctl3Dline3.TabIndex = 45
		'
		'PanelXmlExp
		'
		Me.PanelXmlExp.ColumnCount = 3
		Me.PanelXmlExp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.PanelXmlExp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.PanelXmlExp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.PanelXmlExp.Location = New System.Drawing.Point(6, 15)
		Me.PanelXmlExp.Margin = New System.Windows.Forms.Padding(10)
		Me.PanelXmlExp.Name = "PanelXmlExp"
		Me.PanelXmlExp.Padding = New System.Windows.Forms.Padding(7, 5, 0, 0)
		Me.PanelXmlExp.RowCount = 2
		Me.PanelXmlExp.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.PanelXmlExp.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.PanelXmlExp.Size = New System.Drawing.Size(395, 63)
		Me.PanelXmlExp.TabIndex = 44
		'
		'ckbMedtagArb2
		'
		Me.ckbMedtagArb2.AutoSize = True
		Me.ckbMedtagArb2.Location = New System.Drawing.Point(16, 166)
		Me.ckbMedtagArb2.Name = "ckbMedtagArb2"
		Me.ckbMedtagArb2.Size = New System.Drawing.Size(167, 18)
		Me.ckbMedtagArb2.TabIndex = 53
		Me.ckbMedtagArb2.Text = "Medtag 2. arbejdsbeskrivelse"
		Me.ckbMedtagArb2.UseVisualStyleBackColor = True
		'
		'CheckBox1
		'
		Me.CheckBox1.AutoSize = True
		Me.CheckBox1.Location = New System.Drawing.Point(16, 146)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(97, 18)
		Me.CheckBox1.TabIndex = 52
		Me.CheckBox1.Text = "TortalinParadigme"
		Me.CheckBox1.UseVisualStyleBackColor = True
		'
		'IncludeEmptyBuildingparts
		'
		Me.IncludeEmptyBuildingparts.AutoSize = True
		Me.IncludeEmptyBuildingparts.Location = New System.Drawing.Point(16, 85)
		Me.IncludeEmptyBuildingparts.Name = "IncludeEmptyBuildingparts"
		Me.IncludeEmptyBuildingparts.Size = New System.Drawing.Size(198, 18)
		Me.IncludeEmptyBuildingparts.TabIndex = 51
		Me.IncludeEmptyBuildingparts.Text = "Medtag tomme bygningsdelspunkter"
		Me.IncludeEmptyBuildingparts.UseVisualStyleBackColor = True
		'
		'IncludeEmptySubChapters
		'
		Me.IncludeEmptySubChapters.AutoSize = True
		Me.IncludeEmptySubChapters.Location = New System.Drawing.Point(16, 65)
		Me.IncludeEmptySubChapters.Name = "IncludeEmptySubChapters"
		Me.IncludeEmptySubChapters.Size = New System.Drawing.Size(291, 18)
		Me.IncludeEmptySubChapters.TabIndex = 50
		Me.IncludeEmptySubChapters.Text = "Medtag tomme punkter i arbejdsbeskrivelser/byggesag "
		Me.IncludeEmptySubChapters.UseVisualStyleBackColor = True
		'
		'cbIncludeUnNumberedHeadings
		'
		Me.cbIncludeUnNumberedHeadings.AutoSize = True
		Me.cbIncludeUnNumberedHeadings.Location = New System.Drawing.Point(16, 45)
		Me.cbIncludeUnNumberedHeadings.Name = "cbIncludeUnNumberedHeadings"
		Me.cbIncludeUnNumberedHeadings.Size = New System.Drawing.Size(291, 18)
		Me.cbIncludeUnNumberedHeadings.TabIndex = 49
		Me.cbIncludeUnNumberedHeadings.Text = "Medtag overskrifter uden punktnr. i indholdsfortegnelse"
		Me.cbIncludeUnNumberedHeadings.UseVisualStyleBackColor = True
		'
		'chkChapterizedPageNumbering
		'
		Me.chkChapterizedPageNumbering.AutoSize = True
		Me.chkChapterizedPageNumbering.Location = New System.Drawing.Point(16, 126)
		Me.chkChapterizedPageNumbering.Name = "chkChapterizedPageNumbering"
		Me.chkChapterizedPageNumbering.Size = New System.Drawing.Size(157, 18)
		Me.chkChapterizedPageNumbering.TabIndex = 48
		Me.chkChapterizedPageNumbering.Text = "Kapitelvis sidenummerering"
		Me.chkChapterizedPageNumbering.UseVisualStyleBackColor = True
		'
		'chkUseHighlightComments
		'
		Me.chkUseHighlightComments.BackColor = System.Drawing.SystemColors.Control
		Me.chkUseHighlightComments.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUseHighlightComments.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUseHighlightComments.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUseHighlightComments.Location = New System.Drawing.Point(16, 103)
		Me.chkUseHighlightComments.Name = "chkUseHighlightComments"
		Me.chkUseHighlightComments.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUseHighlightComments.Size = New System.Drawing.Size(177, 25)
		Me.chkUseHighlightComments.TabIndex = 44
		Me.chkUseHighlightComments.Text = "Medtag kommentarfarve"
		Me.chkUseHighlightComments.UseVisualStyleBackColor = False
		'
		'chkMarkedOnly
		'
		Me.chkMarkedOnly.BackColor = System.Drawing.SystemColors.Control
		Me.chkMarkedOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkMarkedOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkMarkedOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkMarkedOnly.Location = New System.Drawing.Point(16, 24)
		Me.chkMarkedOnly.Name = "chkMarkedOnly"
		Me.chkMarkedOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkMarkedOnly.Size = New System.Drawing.Size(209, 20)
		Me.chkMarkedOnly.TabIndex = 42
		Me.chkMarkedOnly.Text = "&Medtag kun færdigbehandlede emner"
		Me.chkMarkedOnly.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(13, 8)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(75, 13)
		Me.Label4.TabIndex = 45
		Me.Label4.Text = "Indstillinger"
		'
		'ctl3Dline4
		'
		Me.ctl3Dline4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctl3Dline4.Location = New System.Drawing.Point(7, 15)
		Me.ctl3Dline4.Name = "ctl3Dline4"
		Me.ctl3Dline4.Size = New System.Drawing.Size(400, 2)
		Me.ctl3Dline4.TabIndex = 46
		'
		'ctlDrivers
		'
		Me.ctlDrivers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlDrivers.Location = New System.Drawing.Point(104, 24)
		Me.ctlDrivers.Name = "ctlDrivers"
		Me.ctlDrivers.SelectedItem = Nothing
		Me.ctlDrivers.Size = New System.Drawing.Size(300, 21)
		Me.ctlDrivers.TabIndex = 3
		'
		'ctlStyles
		'
		Me.ctlStyles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlStyles.Location = New System.Drawing.Point(104, 50)
		Me.ctlStyles.Name = "ctlStyles"
		Me.ctlStyles.SelectedItem = Nothing
		Me.ctlStyles.Size = New System.Drawing.Size(300, 21)
		Me.ctlStyles.TabIndex = 5
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(15, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(104, 13)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "&Format og layout"
		'
		'ctl3Dline2
		'
		Me.ctl3Dline2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctl3Dline2.Location = New System.Drawing.Point(8, 13)
		Me.ctl3Dline2.Name = "ctl3Dline2"
		Me.ctl3Dline2.Size = New System.Drawing.Size(400, 2)
		Me.ctl3Dline2.TabIndex = 35
		'
		'lblDocFormat
		'
		Me.lblDocFormat.BackColor = System.Drawing.SystemColors.Control
		Me.lblDocFormat.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDocFormat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDocFormat.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDocFormat.Location = New System.Drawing.Point(14, 28)
		Me.lblDocFormat.Name = "lblDocFormat"
		Me.lblDocFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDocFormat.Size = New System.Drawing.Size(79, 17)
		Me.lblDocFormat.TabIndex = 2
		Me.lblDocFormat.Text = "<&Vælg format>"
		'
		'lblTemplate
		'
		Me.lblTemplate.BackColor = System.Drawing.SystemColors.Control
		Me.lblTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTemplate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTemplate.Location = New System.Drawing.Point(15, 53)
		Me.lblTemplate.Name = "lblTemplate"
		Me.lblTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTemplate.Size = New System.Drawing.Size(81, 17)
		Me.lblTemplate.TabIndex = 4
		Me.lblTemplate.Text = "<Stil (skablon)>"
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.ctlMessage)
		Me.TabPage2.Location = New System.Drawing.Point(4, 23)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage2.Size = New System.Drawing.Size(418, 363)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "TabPage2"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'ctlMessage
		'
		Me.ctlMessage.Border = False
		Me.ctlMessage.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ctlMessage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlMessage.Location = New System.Drawing.Point(3, 3)
		Me.ctlMessage.Name = "ctlMessage"
		Me.ctlMessage.Size = New System.Drawing.Size(412, 357)
		Me.ctlMessage.TabIndex = 22
		'
		'TabPage3
		'
		Me.TabPage3.Controls.Add(Me.ctlDocument)
		Me.TabPage3.Location = New System.Drawing.Point(4, 23)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage3.Size = New System.Drawing.Size(418, 363)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Text = "TabPage3"
		Me.TabPage3.UseVisualStyleBackColor = True
		'
		'ctlDocument
		'
		Me.ctlDocument.AllowAutoEnumerate = False
		Me.ctlDocument.AutoUpdate = False
		Me.ctlDocument.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlDocument.ControlEnabled = True
		Me.ctlDocument.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ctlDocument.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlDocument.Location = New System.Drawing.Point(3, 3)
		Me.ctlDocument.Name = "ctlDocument"
		Me.ctlDocument.RoleType = "RL_DOCCHAPTER"
		Me.ctlDocument.RootItem = Nothing
		Me.ctlDocument.SelectedItem = Nothing
		Me.ctlDocument.ShowBorder = True
		Me.ctlDocument.ShowIcons = True
		Me.ctlDocument.ShowProgress = False
		Me.ctlDocument.ShowRoot = False
		Me.ctlDocument.ShowRootLines = True
		Me.ctlDocument.Size = New System.Drawing.Size(412, 357)
		Me.ctlDocument.TabIndex = 23
		Me.ctlDocument.UsedWithEditor = False
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Panel1.Controls.Add(Me.lblHeader)
		Me.Panel1.Controls.Add(Me.lblEntity)
		Me.Panel1.Controls.Add(Me.Image1)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(432, 70)
		Me.Panel1.TabIndex = 37
		'
		'frmPrint
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(432, 589)
		Me.ControlBox = False
		Me.Controls.Add(Me.tabMain)
		Me.Controls.Add(Me._ctlProgress_1)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me._ctlProgress_2)
		Me.Controls.Add(Me._lblProgress_2)
		Me.Controls.Add(Me.ctl3Dline1)
		Me.Controls.Add(Me._lblProgress_1)
		Me.Controls.Add(Me.Panel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmPrint"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "<Udskriv>"
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ctlProgress, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabMain.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage1.PerformLayout()
		Me.SplitDescrSettings.Panel1.ResumeLayout(False)
		Me.SplitDescrSettings.Panel1.PerformLayout()
		Me.SplitDescrSettings.Panel2.ResumeLayout(False)
		Me.SplitDescrSettings.Panel2.PerformLayout()
		Me.SplitDescrSettings.ResumeLayout(False)
		Me.PanelUserExp.ResumeLayout(False)
		Me.PanelUserExp.PerformLayout()
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage3.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tabMain As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents ctlMessage As ObvaFen.ctlSystemMessage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents ctlDrivers As ObvaFen.ctlCombo
	Public WithEvents ctlStyles As ObvaFen.ctlCombo
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents ctl3Dline2 As ObvaFen.ctl3Dline
	Public WithEvents lblDocFormat As System.Windows.Forms.Label
	Public WithEvents lblTemplate As System.Windows.Forms.Label
	Public WithEvents ctlDocument As ObvaFen.ctlTree
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents SplitDescrSettings As System.Windows.Forms.SplitContainer
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents ctl3Dline3 As ObvaFen.ctl3Dline
	Friend WithEvents PanelUserExp As System.Windows.Forms.Panel
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents cmbSecondColumn As System.Windows.Forms.ComboBox
	Friend WithEvents cmbFirstColumn As System.Windows.Forms.ComboBox
	Friend WithEvents cbIncludeUnNumberedHeadings As System.Windows.Forms.CheckBox
	Friend WithEvents chkChapterizedPageNumbering As System.Windows.Forms.CheckBox
	Public WithEvents chkUseHighlightComments As System.Windows.Forms.CheckBox
	Public WithEvents chkMarkedOnly As System.Windows.Forms.CheckBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents ctl3Dline4 As ObvaFen.ctl3Dline
	Friend WithEvents PanelXmlExp As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents IncludeEmptySubChapters As System.Windows.Forms.CheckBox
	Friend WithEvents IncludeEmptyBuildingparts As System.Windows.Forms.CheckBox
	Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Friend WithEvents ckbMedtagArb2 As System.Windows.Forms.CheckBox
#End Region
End Class
