<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlExternalReferences
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'UserControl overrides dispose to clean up the component list.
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
	Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ctlMainView As ObvaFen.ctlView
    Friend WithEvents ctlTreeView As ObvaFen.ctlTreeView
	Friend WithEvents btnCreateReference As System.Windows.Forms.Button
	Friend WithEvents imgCAD As System.Windows.Forms.ImageList
	Friend WithEvents _lvCADElements_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents _lvCADElements_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents _lvCADElements_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents _lvCADElements_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents lvCADElements As System.Windows.Forms.ListView
	Friend WithEvents optProject As System.Windows.Forms.RadioButton
	Friend WithEvents optProductBank As System.Windows.Forms.RadioButton
	Friend WithEvents optManual As System.Windows.Forms.RadioButton
	Friend WithEvents cbProjectBP As System.Windows.Forms.ComboBox
	Friend WithEvents cbProductbankBP As System.Windows.Forms.ComboBox
	Friend WithEvents lblCopyToProject2 As System.Windows.Forms.Label
	Friend WithEvents lblCopyToProject As System.Windows.Forms.Label
	Friend WithEvents lblCADCaption As System.Windows.Forms.Label
	Friend WithEvents lblVelvotroCaption As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblProject As System.Windows.Forms.Label
	Friend WithEvents lblProduktBankLabel As System.Windows.Forms.Label
	Friend WithEvents lblBPLabel As System.Windows.Forms.Label
	Friend WithEvents lblProductBank As System.Windows.Forms.Label
	Friend WithEvents lblWhatWillYouDo As System.Windows.Forms.Label
	Friend WithEvents lblBPName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlExternalReferences))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdClose = New System.Windows.Forms.Button
        Me.ctlMainView = New ObvaFen.ctlView
        Me.ctlTreeView = New ObvaFen.ctlTreeView
        Me.btnCreateReference = New System.Windows.Forms.Button
        Me.imgCAD = New System.Windows.Forms.ImageList
        Me.lvCADElements = New System.Windows.Forms.ListView
        Me._lvCADElements_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._lvCADElements_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._lvCADElements_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._lvCADElements_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me.optProject = New System.Windows.Forms.RadioButton
        Me.optProductBank = New System.Windows.Forms.RadioButton
        Me.optManual = New System.Windows.Forms.RadioButton
        Me.cbProjectBP = New System.Windows.Forms.ComboBox
        Me.cbProductbankBP = New System.Windows.Forms.ComboBox
        Me.lblCopyToProject2 = New System.Windows.Forms.Label
        Me.lblCopyToProject = New System.Windows.Forms.Label
        Me.lblCADCaption = New System.Windows.Forms.Label
        Me.lblVelvotroCaption = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblProject = New System.Windows.Forms.Label
        Me.lblProduktBankLabel = New System.Windows.Forms.Label
        Me.lblBPLabel = New System.Windows.Forms.Label
        Me.lblProductBank = New System.Windows.Forms.Label
        Me.lblWhatWillYouDo = New System.Windows.Forms.Label
        Me.lblBPName = New System.Windows.Forms.Label
        Me.lvCADElements.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'ctlExternalReferences
        '
        Me.ClientSize = New System.Drawing.Size(912, 560)
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlExternalReferences"
        '
        'cmdClose
        '
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdClose.Text = "Luk"
        Me.cmdClose.Size = New System.Drawing.Size(89, 21)
        Me.cmdClose.Location = New System.Drawing.Point(816, 528)
        Me.cmdClose.TabIndex = 20
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.CausesValidation = True
        Me.cmdClose.Enabled = True
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.TabStop = True
        Me.cmdClose.Name = "cmdClose"
        '
        'ctlMainView
        '
        Me.ctlMainView.Size = New System.Drawing.Size(361, 321)
        Me.ctlMainView.Location = New System.Drawing.Point(544, 200)
        Me.ctlMainView.TabIndex = 18
        Me.ctlMainView.Name = "ctlMainView"
        '
        'ctlTreeView
        '
        Me.ctlTreeView.Size = New System.Drawing.Size(273, 321)
        Me.ctlTreeView.Location = New System.Drawing.Point(264, 200)
        Me.ctlTreeView.TabIndex = 16
        Me.ctlTreeView.Name = "ctlTreeView"
        '
        'btnCreateReference
        '
        Me.btnCreateReference.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCreateReference.Text = "&Opret reference"
        Me.btnCreateReference.Size = New System.Drawing.Size(89, 21)
        Me.btnCreateReference.Location = New System.Drawing.Point(720, 528)
        Me.btnCreateReference.TabIndex = 15
        Me.btnCreateReference.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateReference.BackColor = System.Drawing.SystemColors.Control
        Me.btnCreateReference.CausesValidation = True
        Me.btnCreateReference.Enabled = True
        Me.btnCreateReference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCreateReference.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCreateReference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCreateReference.TabStop = True
        Me.btnCreateReference.Name = "btnCreateReference"
        '
        'imgCAD
        '
        Me.imgCAD.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgCAD.TransparentColor = System.Drawing.Color.White
        Me.imgCAD.ImageStream = CType(resources.GetObject("imgCAD.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgCAD.Images.SetKeyName(0, "")
        Me.imgCAD.Images.SetKeyName(1, "")
        '
        'lvCADElements
        '
        Me.lvCADElements.Size = New System.Drawing.Size(249, 489)
        Me.lvCADElements.Location = New System.Drawing.Point(8, 32)
        Me.lvCADElements.TabIndex = 14
        Me.lvCADElements.View = System.Windows.Forms.View.List
        Me.lvCADElements.LabelWrap = True
        Me.lvCADElements.HideSelection = False
        Me.lvCADElements.LargeImageList = Me.imgCAD
        Me.lvCADElements.SmallImageList = Me.imgCAD
        Me.lvCADElements.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvCADElements.BackColor = System.Drawing.SystemColors.Window
        Me.lvCADElements.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvCADElements.LabelEdit = True
        Me.lvCADElements.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvCADElements.Name = "lvCADElements"
        Me._lvCADElements_ColumnHeader_1.Text = "FriendlyName"
        Me._lvCADElements_ColumnHeader_1.Width = 170
        Me._lvCADElements_ColumnHeader_2.Text = "ExternalXMLLocation"
        Me._lvCADElements_ColumnHeader_2.Width = 0
        Me._lvCADElements_ColumnHeader_3.Text = "ExternalLocation"
        Me._lvCADElements_ColumnHeader_3.Width = 0
        Me._lvCADElements_ColumnHeader_4.Width = 170
        '
        'optProject
        '
        Me.optProject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optProject.Text = "Tilknyt til foreslået bygningsdel i projekt:"
        Me.optProject.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optProject.Size = New System.Drawing.Size(257, 25)
        Me.optProject.Location = New System.Drawing.Point(264, 56)
        Me.optProject.TabIndex = 4
        Me.optProject.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optProject.BackColor = System.Drawing.SystemColors.Control
        Me.optProject.CausesValidation = True
        Me.optProject.Enabled = True
        Me.optProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.optProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optProject.Appearance = System.Windows.Forms.Appearance.Normal
        Me.optProject.TabStop = True
        Me.optProject.Checked = False
        Me.optProject.Visible = True
        Me.optProject.Name = "optProject"
        '
        'optProductBank
        '
        Me.optProductBank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optProductBank.Text = "Tilknyt til foreslået bygningsdel kopieret fra produktbank til:"
        Me.optProductBank.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optProductBank.Size = New System.Drawing.Size(361, 25)
        Me.optProductBank.Location = New System.Drawing.Point(264, 104)
        Me.optProductBank.TabIndex = 3
        Me.optProductBank.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optProductBank.BackColor = System.Drawing.SystemColors.Control
        Me.optProductBank.CausesValidation = True
        Me.optProductBank.Enabled = True
        Me.optProductBank.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optProductBank.Cursor = System.Windows.Forms.Cursors.Default
        Me.optProductBank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optProductBank.Appearance = System.Windows.Forms.Appearance.Normal
        Me.optProductBank.TabStop = True
        Me.optProductBank.Checked = False
        Me.optProductBank.Visible = True
        Me.optProductBank.Name = "optProductBank"
        '
        'optManual
        '
        Me.optManual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optManual.Text = "Tilknyt til anden bygningsdel, som kopieres til:"
        Me.optManual.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optManual.Size = New System.Drawing.Size(289, 25)
        Me.optManual.Location = New System.Drawing.Point(264, 168)
        Me.optManual.TabIndex = 2
        Me.optManual.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optManual.BackColor = System.Drawing.SystemColors.Control
        Me.optManual.CausesValidation = True
        Me.optManual.Enabled = True
        Me.optManual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optManual.Cursor = System.Windows.Forms.Cursors.Default
        Me.optManual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optManual.Appearance = System.Windows.Forms.Appearance.Normal
        Me.optManual.TabStop = True
        Me.optManual.Checked = False
        Me.optManual.Visible = True
        Me.optManual.Name = "optManual"
        '
        'cbProjectBP
        '
        Me.cbProjectBP.Size = New System.Drawing.Size(353, 21)
        Me.cbProjectBP.Location = New System.Drawing.Point(368, 80)
        Me.cbProjectBP.Items.AddRange(New Object() {"(2).006 Vægge - Indervæg af uarmeret beton"})
        Me.cbProjectBP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProjectBP.TabIndex = 1
        Me.cbProjectBP.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbProjectBP.BackColor = System.Drawing.SystemColors.Window
        Me.cbProjectBP.CausesValidation = True
        Me.cbProjectBP.Enabled = True
        Me.cbProjectBP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbProjectBP.IntegralHeight = True
        Me.cbProjectBP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbProjectBP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbProjectBP.Sorted = False
        Me.cbProjectBP.TabStop = True
        Me.cbProjectBP.Visible = True
        Me.cbProjectBP.Name = "cbProjectBP"
        '
        'cbProductbankBP
        '
        Me.cbProductbankBP.Size = New System.Drawing.Size(353, 21)
        Me.cbProductbankBP.Location = New System.Drawing.Point(368, 144)
        Me.cbProductbankBP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProductbankBP.TabIndex = 0
        Me.cbProductbankBP.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbProductbankBP.BackColor = System.Drawing.SystemColors.Window
        Me.cbProductbankBP.CausesValidation = True
        Me.cbProductbankBP.Enabled = True
        Me.cbProductbankBP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbProductbankBP.IntegralHeight = True
        Me.cbProductbankBP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbProductbankBP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbProductbankBP.Sorted = False
        Me.cbProductbankBP.TabStop = True
        Me.cbProductbankBP.Visible = True
        Me.cbProductbankBP.Name = "cbProductbankBP"
        '
        'lblCopyToProject2
        '
        Me.lblCopyToProject2.Text = "<Intet aktuelt projekt>"
        Me.lblCopyToProject2.Size = New System.Drawing.Size(353, 25)
        Me.lblCopyToProject2.Location = New System.Drawing.Point(552, 173)
        Me.lblCopyToProject2.TabIndex = 19
        Me.lblCopyToProject2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyToProject2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblCopyToProject2.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyToProject2.Enabled = True
        Me.lblCopyToProject2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyToProject2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyToProject2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyToProject2.UseMnemonic = True
        Me.lblCopyToProject2.Visible = True
        Me.lblCopyToProject2.AutoSize = False
        Me.lblCopyToProject2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCopyToProject2.Name = "lblCopyToProject2"
        '
        'lblCopyToProject
        '
        Me.lblCopyToProject.Text = "<Intet aktuelt projekt>"
        Me.lblCopyToProject.Size = New System.Drawing.Size(281, 25)
        Me.lblCopyToProject.Location = New System.Drawing.Point(624, 109)
        Me.lblCopyToProject.TabIndex = 17
        Me.lblCopyToProject.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyToProject.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblCopyToProject.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyToProject.Enabled = True
        Me.lblCopyToProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyToProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyToProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyToProject.UseMnemonic = True
        Me.lblCopyToProject.Visible = True
        Me.lblCopyToProject.AutoSize = False
        Me.lblCopyToProject.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCopyToProject.Name = "lblCopyToProject"
        '
        'lblCADCaption
        '
        Me.lblCADCaption.Text = "CAD bygningsdele"
        Me.lblCADCaption.Size = New System.Drawing.Size(225, 25)
        Me.lblCADCaption.Location = New System.Drawing.Point(8, 8)
        Me.lblCADCaption.TabIndex = 13
        Me.lblCADCaption.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCADCaption.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblCADCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblCADCaption.Enabled = True
        Me.lblCADCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCADCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCADCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCADCaption.UseMnemonic = True
        Me.lblCADCaption.Visible = True
        Me.lblCADCaption.AutoSize = False
        Me.lblCADCaption.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCADCaption.Name = "lblCADCaption"
        '
        'lblVelvotroCaption
        '
        Me.lblVelvotroCaption.Text = "Velvotro bygningsdele"
        Me.lblVelvotroCaption.Size = New System.Drawing.Size(225, 17)
        Me.lblVelvotroCaption.Location = New System.Drawing.Point(264, 8)
        Me.lblVelvotroCaption.TabIndex = 12
        Me.lblVelvotroCaption.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVelvotroCaption.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblVelvotroCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblVelvotroCaption.Enabled = True
        Me.lblVelvotroCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVelvotroCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVelvotroCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVelvotroCaption.UseMnemonic = True
        Me.lblVelvotroCaption.Visible = True
        Me.lblVelvotroCaption.AutoSize = False
        Me.lblVelvotroCaption.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVelvotroCaption.Name = "lblVelvotroCaption"
        '
        'Label4
        '
        Me.Label4.Text = "Bygningsdel:"
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.Location = New System.Drawing.Point(285, 83)
        Me.Label4.TabIndex = 11
        Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Enabled = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.UseMnemonic = True
        Me.Label4.Visible = True
        Me.Label4.AutoSize = False
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label4.Name = "Label4"
        '
        'lblProject
        '
        Me.lblProject.Text = "<Intet aktuelt projekt>"
        Me.lblProject.Size = New System.Drawing.Size(385, 17)
        Me.lblProject.Location = New System.Drawing.Point(520, 61)
        Me.lblProject.TabIndex = 10
        Me.lblProject.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProject.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblProject.BackColor = System.Drawing.SystemColors.Control
        Me.lblProject.Enabled = True
        Me.lblProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProject.UseMnemonic = True
        Me.lblProject.Visible = True
        Me.lblProject.AutoSize = False
        Me.lblProject.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblProject.Name = "lblProject"
        '
        'lblProduktBankLabel
        '
        Me.lblProduktBankLabel.Text = "Produktbank:"
        Me.lblProduktBankLabel.Size = New System.Drawing.Size(73, 17)
        Me.lblProduktBankLabel.Location = New System.Drawing.Point(285, 128)
        Me.lblProduktBankLabel.TabIndex = 9
        Me.lblProduktBankLabel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduktBankLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblProduktBankLabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblProduktBankLabel.Enabled = True
        Me.lblProduktBankLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProduktBankLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProduktBankLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProduktBankLabel.UseMnemonic = True
        Me.lblProduktBankLabel.Visible = True
        Me.lblProduktBankLabel.AutoSize = False
        Me.lblProduktBankLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblProduktBankLabel.Name = "lblProduktBankLabel"
        '
        'lblBPLabel
        '
        Me.lblBPLabel.Text = "Bygningsdel:        "
        Me.lblBPLabel.Size = New System.Drawing.Size(337, 17)
        Me.lblBPLabel.Location = New System.Drawing.Point(285, 147)
        Me.lblBPLabel.TabIndex = 8
        Me.lblBPLabel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBPLabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblBPLabel.Enabled = True
        Me.lblBPLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBPLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBPLabel.UseMnemonic = True
        Me.lblBPLabel.Visible = True
        Me.lblBPLabel.AutoSize = False
        Me.lblBPLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblBPLabel.Name = "lblBPLabel"
        '
        'lblProductBank
        '
        Me.lblProductBank.Text = "<Ingen aktuel produktbank>"
        Me.lblProductBank.Size = New System.Drawing.Size(457, 17)
        Me.lblProductBank.Location = New System.Drawing.Point(368, 128)
        Me.lblProductBank.TabIndex = 7
        Me.lblProductBank.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductBank.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblProductBank.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductBank.Enabled = True
        Me.lblProductBank.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProductBank.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductBank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductBank.UseMnemonic = True
        Me.lblProductBank.Visible = True
        Me.lblProductBank.AutoSize = False
        Me.lblProductBank.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblProductBank.Name = "lblProductBank"
        '
        'lblWhatWillYouDo
        '
        Me.lblWhatWillYouDo.Text = "Hvad vil du gøre med CAD bygningsdelen:"
        Me.lblWhatWillYouDo.Size = New System.Drawing.Size(209, 17)
        Me.lblWhatWillYouDo.Location = New System.Drawing.Point(264, 32)
        Me.lblWhatWillYouDo.TabIndex = 6
        Me.lblWhatWillYouDo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhatWillYouDo.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblWhatWillYouDo.BackColor = System.Drawing.SystemColors.Control
        Me.lblWhatWillYouDo.Enabled = True
        Me.lblWhatWillYouDo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWhatWillYouDo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWhatWillYouDo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWhatWillYouDo.UseMnemonic = True
        Me.lblWhatWillYouDo.Visible = True
        Me.lblWhatWillYouDo.AutoSize = False
        Me.lblWhatWillYouDo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblWhatWillYouDo.Name = "lblWhatWillYouDo"
        '
        'lblBPName
        '
        Me.lblBPName.Text = "<Ingen aktuel bygningsdel>"
        Me.lblBPName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPName.Size = New System.Drawing.Size(337, 17)
        Me.lblBPName.Location = New System.Drawing.Point(480, 32)
        Me.lblBPName.TabIndex = 5
        Me.lblBPName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBPName.BackColor = System.Drawing.SystemColors.Control
        Me.lblBPName.Enabled = True
        Me.lblBPName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBPName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBPName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBPName.UseMnemonic = True
        Me.lblBPName.Visible = True
        Me.lblBPName.AutoSize = False
        Me.lblBPName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblBPName.Name = "lblBPName"
        '
        'ctlExternalReferences
        '
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.ctlMainView)
        Me.Controls.Add(Me.ctlTreeView)
        Me.Controls.Add(Me.btnCreateReference)
        Me.Controls.Add(Me.lvCADElements)
        Me.Controls.Add(Me.optProject)
        Me.Controls.Add(Me.optProductBank)
        Me.Controls.Add(Me.optManual)
        Me.Controls.Add(Me.cbProjectBP)
        Me.Controls.Add(Me.cbProductbankBP)
        Me.Controls.Add(Me.lblCopyToProject2)
        Me.Controls.Add(Me.lblCopyToProject)
        Me.Controls.Add(Me.lblCADCaption)
        Me.Controls.Add(Me.lblVelvotroCaption)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblProject)
        Me.Controls.Add(Me.lblProduktBankLabel)
        Me.Controls.Add(Me.lblBPLabel)
        Me.Controls.Add(Me.lblProductBank)
        Me.Controls.Add(Me.lblWhatWillYouDo)
        Me.Controls.Add(Me.lblBPName)
        Me.lvCADElements.Columns.Add(Me._lvCADElements_ColumnHeader_1)
        Me.lvCADElements.Columns.Add(Me._lvCADElements_ColumnHeader_2)
        Me.lvCADElements.Columns.Add(Me._lvCADElements_ColumnHeader_3)
        Me.lvCADElements.Columns.Add(Me._lvCADElements_ColumnHeader_4)
        Me.lvCADElements.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
