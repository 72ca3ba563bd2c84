<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditPrice
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		UserControl_Initialize()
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
	Friend WithEvents ctlUnit As ObvaFen.ctlCombo
	Friend WithEvents btnVSPrice As System.Windows.Forms.Button
	Friend WithEvents ctlExpPrice1Desc As ObvaFen.ctlMultiTextBox
	Friend WithEvents ctlQuantity As ObvaFen.ctlTextBox
	Friend WithEvents ctlUnitPrice As ObvaFen.ctlTextBox
	Friend WithEvents ctlExpPrice1 As ObvaFen.ctlTextBox
	Friend WithEvents ctlExpPrice2 As ObvaFen.ctlTextBox
	Friend WithEvents ctlVSPrice As ObvaFen.ctlTextBox
	Friend WithEvents ctlExpPrice2Desc As ObvaFen.ctlMultiTextBox
	Friend WithEvents ctlVSPriceDesc As ObvaFen.ctlTextBox
	Friend WithEvents ctlVSPriceID As ObvaFen.ctlTextBox
	Friend WithEvents ctlExpPercentage1 As ObvaFen.ctlTextBox
    Friend WithEvents ctlExpPercentage2 As ObvaFen.ctlTextBox
    Friend WithEvents lblExpPercentage2 As System.Windows.Forms.Label
    Friend WithEvents lblAs2 As System.Windows.Forms.Label
    Friend WithEvents lblExpPercentage1 As System.Windows.Forms.Label
    Friend WithEvents lblAs As System.Windows.Forms.Label
    Friend WithEvents lblVSPriceDesc As System.Windows.Forms.Label
    Friend WithEvents lblExpPrice2Desc As System.Windows.Forms.Label
    Friend WithEvents lblExpPrice1Desc As System.Windows.Forms.Label
    Friend WithEvents lblVSPrice As System.Windows.Forms.Label
    Friend WithEvents lblExpPrice2 As System.Windows.Forms.Label
    Friend WithEvents lblExpPrice1 As System.Windows.Forms.Label
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents lblUnitPrice As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents lblCaption As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnVSPrice = New System.Windows.Forms.Button()
		Me.lblExpPercentage2 = New System.Windows.Forms.Label()
		Me.lblAs2 = New System.Windows.Forms.Label()
		Me.lblExpPercentage1 = New System.Windows.Forms.Label()
		Me.lblAs = New System.Windows.Forms.Label()
		Me.lblVSPriceDesc = New System.Windows.Forms.Label()
		Me.lblExpPrice2Desc = New System.Windows.Forms.Label()
		Me.lblExpPrice1Desc = New System.Windows.Forms.Label()
		Me.lblVSPrice = New System.Windows.Forms.Label()
		Me.lblExpPrice2 = New System.Windows.Forms.Label()
		Me.lblExpPrice1 = New System.Windows.Forms.Label()
		Me.lblQuantity = New System.Windows.Forms.Label()
		Me.lblUnitPrice = New System.Windows.Forms.Label()
		Me.Line1 = New System.Windows.Forms.Label()
		Me.lblCaption = New System.Windows.Forms.Label()
		Me.ctlUnit = New ObvaFen.ctlCombo()
		Me.ctlExpPrice1Desc = New ObvaFen.ctlMultiTextBox()
		Me.ctlQuantity = New ObvaFen.ctlTextBox()
		Me.ctlUnitPrice = New ObvaFen.ctlTextBox()
		Me.ctlExpPrice1 = New ObvaFen.ctlTextBox()
		Me.ctlExpPrice2 = New ObvaFen.ctlTextBox()
		Me.ctlVSPrice = New ObvaFen.ctlTextBox()
		Me.ctlExpPrice2Desc = New ObvaFen.ctlMultiTextBox()
		Me.ctlVSPriceDesc = New ObvaFen.ctlTextBox()
		Me.ctlVSPriceID = New ObvaFen.ctlTextBox()
		Me.ctlExpPercentage1 = New ObvaFen.ctlTextBox()
		Me.ctlExpPercentage2 = New ObvaFen.ctlTextBox()
		Me.SuspendLayout()
		'
		'btnVSPrice
		'
		Me.btnVSPrice.BackColor = System.Drawing.SystemColors.Window
		Me.btnVSPrice.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnVSPrice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnVSPrice.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnVSPrice.Location = New System.Drawing.Point(232, 71)
		Me.btnVSPrice.Name = "btnVSPrice"
		Me.btnVSPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnVSPrice.Size = New System.Drawing.Size(89, 21)
		Me.btnVSPrice.TabIndex = 17
		Me.btnVSPrice.Text = "Find V&&S Pris..."
		Me.btnVSPrice.UseVisualStyleBackColor = False
		'
		'lblExpPercentage2
		'
		Me.lblExpPercentage2.BackColor = System.Drawing.SystemColors.Control
		Me.lblExpPercentage2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExpPercentage2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExpPercentage2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblExpPercentage2.Location = New System.Drawing.Point(298, 202)
		Me.lblExpPercentage2.Name = "lblExpPercentage2"
		Me.lblExpPercentage2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExpPercentage2.Size = New System.Drawing.Size(105, 17)
		Me.lblExpPercentage2.TabIndex = 24
		Me.lblExpPercentage2.Text = "% af enhedspris"
		'
		'lblAs2
		'
		Me.lblAs2.BackColor = System.Drawing.SystemColors.Control
		Me.lblAs2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAs2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAs2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAs2.Location = New System.Drawing.Point(232, 202)
		Me.lblAs2.Name = "lblAs2"
		Me.lblAs2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAs2.Size = New System.Drawing.Size(33, 25)
		Me.lblAs2.TabIndex = 23
		Me.lblAs2.Text = "Som"
		'
		'lblExpPercentage1
		'
		Me.lblExpPercentage1.BackColor = System.Drawing.SystemColors.Control
		Me.lblExpPercentage1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExpPercentage1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExpPercentage1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblExpPercentage1.Location = New System.Drawing.Point(298, 122)
		Me.lblExpPercentage1.Name = "lblExpPercentage1"
		Me.lblExpPercentage1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExpPercentage1.Size = New System.Drawing.Size(105, 17)
		Me.lblExpPercentage1.TabIndex = 22
		Me.lblExpPercentage1.Text = "% af enhedspris"
		'
		'lblAs
		'
		Me.lblAs.BackColor = System.Drawing.SystemColors.Control
		Me.lblAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAs.Location = New System.Drawing.Point(232, 122)
		Me.lblAs.Name = "lblAs"
		Me.lblAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAs.Size = New System.Drawing.Size(33, 25)
		Me.lblAs.TabIndex = 21
		Me.lblAs.Text = "Som"
		'
		'lblVSPriceDesc
		'
		Me.lblVSPriceDesc.BackColor = System.Drawing.SystemColors.Control
		Me.lblVSPriceDesc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblVSPriceDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVSPriceDesc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblVSPriceDesc.Location = New System.Drawing.Point(13, 98)
		Me.lblVSPriceDesc.Name = "lblVSPriceDesc"
		Me.lblVSPriceDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblVSPriceDesc.Size = New System.Drawing.Size(81, 17)
		Me.lblVSPriceDesc.TabIndex = 19
		Me.lblVSPriceDesc.Text = "V&&S Beskrivelse:"
		'
		'lblExpPrice2Desc
		'
		Me.lblExpPrice2Desc.BackColor = System.Drawing.SystemColors.Control
		Me.lblExpPrice2Desc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExpPrice2Desc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExpPrice2Desc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblExpPrice2Desc.Location = New System.Drawing.Point(13, 226)
		Me.lblExpPrice2Desc.Name = "lblExpPrice2Desc"
		Me.lblExpPrice2Desc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExpPrice2Desc.Size = New System.Drawing.Size(81, 17)
		Me.lblExpPrice2Desc.TabIndex = 16
		Me.lblExpPrice2Desc.Text = "Beskrivelse:"
		'
		'lblExpPrice1Desc
		'
		Me.lblExpPrice1Desc.BackColor = System.Drawing.SystemColors.Control
		Me.lblExpPrice1Desc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExpPrice1Desc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExpPrice1Desc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblExpPrice1Desc.Location = New System.Drawing.Point(13, 146)
		Me.lblExpPrice1Desc.Name = "lblExpPrice1Desc"
		Me.lblExpPrice1Desc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExpPrice1Desc.Size = New System.Drawing.Size(81, 17)
		Me.lblExpPrice1Desc.TabIndex = 15
		Me.lblExpPrice1Desc.Text = "Beskrivelse:"
		'
		'lblVSPrice
		'
		Me.lblVSPrice.BackColor = System.Drawing.SystemColors.Control
		Me.lblVSPrice.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblVSPrice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVSPrice.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblVSPrice.Location = New System.Drawing.Point(13, 74)
		Me.lblVSPrice.Name = "lblVSPrice"
		Me.lblVSPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblVSPrice.Size = New System.Drawing.Size(105, 17)
		Me.lblVSPrice.TabIndex = 14
		Me.lblVSPrice.Text = "V&&S Pris:"
		'
		'lblExpPrice2
		'
		Me.lblExpPrice2.BackColor = System.Drawing.SystemColors.Control
		Me.lblExpPrice2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExpPrice2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExpPrice2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblExpPrice2.Location = New System.Drawing.Point(13, 202)
		Me.lblExpPrice2.Name = "lblExpPrice2"
		Me.lblExpPrice2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExpPrice2.Size = New System.Drawing.Size(105, 17)
		Me.lblExpPrice2.TabIndex = 13
		Me.lblExpPrice2.Text = "Erfaringspris 2:"
		'
		'lblExpPrice1
		'
		Me.lblExpPrice1.BackColor = System.Drawing.SystemColors.Control
		Me.lblExpPrice1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExpPrice1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExpPrice1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblExpPrice1.Location = New System.Drawing.Point(13, 122)
		Me.lblExpPrice1.Name = "lblExpPrice1"
		Me.lblExpPrice1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExpPrice1.Size = New System.Drawing.Size(105, 17)
		Me.lblExpPrice1.TabIndex = 12
		Me.lblExpPrice1.Text = "Erfaringspris 1:"
		'
		'lblQuantity
		'
		Me.lblQuantity.BackColor = System.Drawing.SystemColors.Control
		Me.lblQuantity.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblQuantity.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblQuantity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblQuantity.Location = New System.Drawing.Point(13, 26)
		Me.lblQuantity.Name = "lblQuantity"
		Me.lblQuantity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblQuantity.Size = New System.Drawing.Size(105, 17)
		Me.lblQuantity.TabIndex = 11
		Me.lblQuantity.Text = "Mængde:"
		'
		'lblUnitPrice
		'
		Me.lblUnitPrice.BackColor = System.Drawing.SystemColors.Control
		Me.lblUnitPrice.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUnitPrice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUnitPrice.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUnitPrice.Location = New System.Drawing.Point(13, 50)
		Me.lblUnitPrice.Name = "lblUnitPrice"
		Me.lblUnitPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUnitPrice.Size = New System.Drawing.Size(105, 17)
		Me.lblUnitPrice.TabIndex = 10
		Me.lblUnitPrice.Text = "Enhedspris:"
		'
		'Line1
		'
		Me.Line1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Line1.Location = New System.Drawing.Point(8, 17)
		Me.Line1.Name = "Line1"
		Me.Line1.Size = New System.Drawing.Size(426, 1)
		Me.Line1.TabIndex = 26
		'
		'lblCaption
		'
		Me.lblCaption.BackColor = System.Drawing.SystemColors.Control
		Me.lblCaption.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCaption.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCaption.Location = New System.Drawing.Point(8, 2)
		Me.lblCaption.Name = "lblCaption"
		Me.lblCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCaption.Size = New System.Drawing.Size(425, 17)
		Me.lblCaption.TabIndex = 0
		Me.lblCaption.Text = "Pris og mængde"
		'
		'ctlUnit
		'
		Me.ctlUnit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlUnit.Location = New System.Drawing.Point(232, 24)
		Me.ctlUnit.Name = "ctlUnit"
		Me.ctlUnit.SelectedItem = Nothing
		Me.ctlUnit.Size = New System.Drawing.Size(89, 21)
		Me.ctlUnit.TabIndex = 25
		'
		'ctlExpPrice1Desc
		'
		Me.ctlExpPrice1Desc.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlExpPrice1Desc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlExpPrice1Desc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlExpPrice1Desc.Location = New System.Drawing.Point(120, 144)
		Me.ctlExpPrice1Desc.MaxLength = 0
		Me.ctlExpPrice1Desc.MultiLine = -1
		Me.ctlExpPrice1Desc.Name = "ctlExpPrice1Desc"
		Me.ctlExpPrice1Desc.PasswordChar = ChrW(0)
		Me.ctlExpPrice1Desc.ShowBorder = True
		Me.ctlExpPrice1Desc.Size = New System.Drawing.Size(253, 49)
		Me.ctlExpPrice1Desc.TabIndex = 6
		Me.ctlExpPrice1Desc.ViewOnly = False
		'
		'ctlQuantity
		'
		Me.ctlQuantity.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlQuantity.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlQuantity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlQuantity.Location = New System.Drawing.Point(120, 24)
		Me.ctlQuantity.MaxLength = 0
		Me.ctlQuantity.MultiLine = 0
		Me.ctlQuantity.Name = "ctlQuantity"
		Me.ctlQuantity.PasswordChar = ChrW(0)
		Me.ctlQuantity.ShowBorder = True
		Me.ctlQuantity.Size = New System.Drawing.Size(107, 18)
		Me.ctlQuantity.TabIndex = 1
		Me.ctlQuantity.ViewOnly = False
		'
		'ctlUnitPrice
		'
		Me.ctlUnitPrice.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlUnitPrice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlUnitPrice.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlUnitPrice.Location = New System.Drawing.Point(120, 48)
		Me.ctlUnitPrice.MaxLength = 0
		Me.ctlUnitPrice.MultiLine = 0
		Me.ctlUnitPrice.Name = "ctlUnitPrice"
		Me.ctlUnitPrice.PasswordChar = ChrW(0)
		Me.ctlUnitPrice.ShowBorder = True
		Me.ctlUnitPrice.Size = New System.Drawing.Size(107, 18)
		Me.ctlUnitPrice.TabIndex = 2
		Me.ctlUnitPrice.ViewOnly = False
		'
		'ctlExpPrice1
		'
		Me.ctlExpPrice1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlExpPrice1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlExpPrice1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlExpPrice1.Location = New System.Drawing.Point(120, 120)
		Me.ctlExpPrice1.MaxLength = 0
		Me.ctlExpPrice1.MultiLine = 0
		Me.ctlExpPrice1.Name = "ctlExpPrice1"
		Me.ctlExpPrice1.PasswordChar = ChrW(0)
		Me.ctlExpPrice1.ShowBorder = True
		Me.ctlExpPrice1.Size = New System.Drawing.Size(107, 18)
		Me.ctlExpPrice1.TabIndex = 4
		Me.ctlExpPrice1.ViewOnly = False
		'
		'ctlExpPrice2
		'
		Me.ctlExpPrice2.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlExpPrice2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlExpPrice2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlExpPrice2.Location = New System.Drawing.Point(120, 200)
		Me.ctlExpPrice2.MaxLength = 0
		Me.ctlExpPrice2.MultiLine = 0
		Me.ctlExpPrice2.Name = "ctlExpPrice2"
		Me.ctlExpPrice2.PasswordChar = ChrW(0)
		Me.ctlExpPrice2.ShowBorder = True
		Me.ctlExpPrice2.Size = New System.Drawing.Size(107, 18)
		Me.ctlExpPrice2.TabIndex = 7
		Me.ctlExpPrice2.ViewOnly = False
		'
		'ctlVSPrice
		'
		Me.ctlVSPrice.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlVSPrice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlVSPrice.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlVSPrice.Location = New System.Drawing.Point(120, 72)
		Me.ctlVSPrice.MaxLength = 0
		Me.ctlVSPrice.MultiLine = 0
		Me.ctlVSPrice.Name = "ctlVSPrice"
		Me.ctlVSPrice.PasswordChar = ChrW(0)
		Me.ctlVSPrice.ShowBorder = True
		Me.ctlVSPrice.Size = New System.Drawing.Size(107, 18)
		Me.ctlVSPrice.TabIndex = 3
		Me.ctlVSPrice.ViewOnly = False
		'
		'ctlExpPrice2Desc
		'
		Me.ctlExpPrice2Desc.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlExpPrice2Desc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlExpPrice2Desc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlExpPrice2Desc.Location = New System.Drawing.Point(120, 224)
		Me.ctlExpPrice2Desc.MaxLength = 0
		Me.ctlExpPrice2Desc.MultiLine = -1
		Me.ctlExpPrice2Desc.Name = "ctlExpPrice2Desc"
		Me.ctlExpPrice2Desc.PasswordChar = ChrW(0)
		Me.ctlExpPrice2Desc.ShowBorder = True
		Me.ctlExpPrice2Desc.Size = New System.Drawing.Size(253, 49)
		Me.ctlExpPrice2Desc.TabIndex = 9
		Me.ctlExpPrice2Desc.ViewOnly = False
		'
		'ctlVSPriceDesc
		'
		Me.ctlVSPriceDesc.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlVSPriceDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlVSPriceDesc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlVSPriceDesc.Location = New System.Drawing.Point(120, 96)
		Me.ctlVSPriceDesc.MaxLength = 0
		Me.ctlVSPriceDesc.MultiLine = 0
		Me.ctlVSPriceDesc.Name = "ctlVSPriceDesc"
		Me.ctlVSPriceDesc.PasswordChar = ChrW(0)
		Me.ctlVSPriceDesc.ShowBorder = True
		Me.ctlVSPriceDesc.Size = New System.Drawing.Size(315, 18)
		Me.ctlVSPriceDesc.TabIndex = 18
		Me.ctlVSPriceDesc.ViewOnly = False
		'
		'ctlVSPriceID
		'
		Me.ctlVSPriceID.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlVSPriceID.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlVSPriceID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlVSPriceID.Location = New System.Drawing.Point(344, 72)
		Me.ctlVSPriceID.MaxLength = 0
		Me.ctlVSPriceID.MultiLine = 0
		Me.ctlVSPriceID.Name = "ctlVSPriceID"
		Me.ctlVSPriceID.PasswordChar = ChrW(0)
		Me.ctlVSPriceID.ShowBorder = True
		Me.ctlVSPriceID.Size = New System.Drawing.Size(107, 18)
		Me.ctlVSPriceID.TabIndex = 20
		Me.ctlVSPriceID.ViewOnly = False
		Me.ctlVSPriceID.Visible = False
		'
		'ctlExpPercentage1
		'
		Me.ctlExpPercentage1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlExpPercentage1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlExpPercentage1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlExpPercentage1.Location = New System.Drawing.Point(259, 120)
		Me.ctlExpPercentage1.MaxLength = 0
		Me.ctlExpPercentage1.MultiLine = 0
		Me.ctlExpPercentage1.Name = "ctlExpPercentage1"
		Me.ctlExpPercentage1.PasswordChar = ChrW(0)
		Me.ctlExpPercentage1.ShowBorder = True
		Me.ctlExpPercentage1.Size = New System.Drawing.Size(34, 18)
		Me.ctlExpPercentage1.TabIndex = 5
		Me.ctlExpPercentage1.ViewOnly = False
		'
		'ctlExpPercentage2
		'
		Me.ctlExpPercentage2.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ctlExpPercentage2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlExpPercentage2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctlExpPercentage2.Location = New System.Drawing.Point(259, 200)
		Me.ctlExpPercentage2.MaxLength = 0
		Me.ctlExpPercentage2.MultiLine = 0
		Me.ctlExpPercentage2.Name = "ctlExpPercentage2"
		Me.ctlExpPercentage2.PasswordChar = ChrW(0)
		Me.ctlExpPercentage2.ShowBorder = True
		Me.ctlExpPercentage2.Size = New System.Drawing.Size(34, 18)
		Me.ctlExpPercentage2.TabIndex = 8
		Me.ctlExpPercentage2.ViewOnly = False
		'
		'ctlEditPrice
		'
		Me.Controls.Add(Me.ctlUnit)
		Me.Controls.Add(Me.btnVSPrice)
		Me.Controls.Add(Me.ctlExpPrice1Desc)
		Me.Controls.Add(Me.ctlQuantity)
		Me.Controls.Add(Me.ctlUnitPrice)
		Me.Controls.Add(Me.ctlExpPrice1)
		Me.Controls.Add(Me.ctlExpPrice2)
		Me.Controls.Add(Me.ctlVSPrice)
		Me.Controls.Add(Me.ctlExpPrice2Desc)
		Me.Controls.Add(Me.ctlVSPriceDesc)
		Me.Controls.Add(Me.ctlVSPriceID)
		Me.Controls.Add(Me.ctlExpPercentage1)
		Me.Controls.Add(Me.ctlExpPercentage2)
		Me.Controls.Add(Me.lblExpPercentage2)
		Me.Controls.Add(Me.lblAs2)
		Me.Controls.Add(Me.lblExpPercentage1)
		Me.Controls.Add(Me.lblAs)
		Me.Controls.Add(Me.lblVSPriceDesc)
		Me.Controls.Add(Me.lblExpPrice2Desc)
		Me.Controls.Add(Me.lblExpPrice1Desc)
		Me.Controls.Add(Me.lblVSPrice)
		Me.Controls.Add(Me.lblExpPrice2)
		Me.Controls.Add(Me.lblExpPrice1)
		Me.Controls.Add(Me.lblQuantity)
		Me.Controls.Add(Me.lblUnitPrice)
		Me.Controls.Add(Me.Line1)
		Me.Controls.Add(Me.lblCaption)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlEditPrice"
		Me.Size = New System.Drawing.Size(508, 277)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
