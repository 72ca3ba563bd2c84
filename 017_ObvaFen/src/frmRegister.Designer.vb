<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
	Inherits System.Windows.Forms.Form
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
	Public WithEvents txtCompanyPassword As System.Windows.Forms.TextBox
	Public WithEvents cmdActivateKey As System.Windows.Forms.Button
	Public WithEvents txtModuleActivationKey As System.Windows.Forms.TextBox
	Public WithEvents cmdActivateModule As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents ctlColorScroll2 As ctlColorScroll
	Public WithEvents lblKeyActivation As System.Windows.Forms.Label
	Public WithEvents lblRemainingActivations As System.Windows.Forms.Label
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents lblVelvotroDongle As System.Windows.Forms.Label
	Public WithEvents lblDongles As System.Windows.Forms.Label
	Public WithEvents lblActivateNewModule As System.Windows.Forms.Label
	Public WithEvents _lblModuleStatus_4 As System.Windows.Forms.Label
	Public WithEvents _lblModuleStatus_3 As System.Windows.Forms.Label
	Public WithEvents _lblModuleStatus_2 As System.Windows.Forms.Label
	Public WithEvents _lblModuleStatus_1 As System.Windows.Forms.Label
	Public WithEvents _lblModuleStatus_0 As System.Windows.Forms.Label
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents _lblModule_4 As System.Windows.Forms.Label
	Public WithEvents _lblModule_3 As System.Windows.Forms.Label
	Public WithEvents _lblModule_2 As System.Windows.Forms.Label
	Public WithEvents _lblModule_1 As System.Windows.Forms.Label
	Public WithEvents _lblModule_0 As System.Windows.Forms.Label
	Public WithEvents lblEdition As System.Windows.Forms.Label
	Public WithEvents lblModules As System.Windows.Forms.Label
	Public WithEvents lblAboutHeader As System.Windows.Forms.Label
	Public WithEvents Shape1 As System.Windows.Forms.Label
	Public WithEvents lblProductName As System.Windows.Forms.Label
	Public WithEvents ctl3Dline1 As ctl3Dline
	Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents lblModule As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblModuleStatus As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRegister))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.txtCompanyPassword = New System.Windows.Forms.TextBox
        Me.cmdActivateKey = New System.Windows.Forms.Button
        Me.txtModuleActivationKey = New System.Windows.Forms.TextBox
        Me.cmdActivateModule = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.ctlColorScroll2 = New ctlColorScroll
        Me.lblKeyActivation = New System.Windows.Forms.Label
        Me.lblRemainingActivations = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.lblVelvotroDongle = New System.Windows.Forms.Label
        Me.lblDongles = New System.Windows.Forms.Label
        Me.lblActivateNewModule = New System.Windows.Forms.Label
        Me._lblModuleStatus_4 = New System.Windows.Forms.Label
        Me._lblModuleStatus_3 = New System.Windows.Forms.Label
        Me._lblModuleStatus_2 = New System.Windows.Forms.Label
        Me._lblModuleStatus_1 = New System.Windows.Forms.Label
        Me._lblModuleStatus_0 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me._lblModule_4 = New System.Windows.Forms.Label
        Me._lblModule_3 = New System.Windows.Forms.Label
        Me._lblModule_2 = New System.Windows.Forms.Label
        Me._lblModule_1 = New System.Windows.Forms.Label
        Me._lblModule_0 = New System.Windows.Forms.Label
        Me.lblEdition = New System.Windows.Forms.Label
        Me.lblModules = New System.Windows.Forms.Label
        Me.lblAboutHeader = New System.Windows.Forms.Label
        Me.Shape1 = New System.Windows.Forms.Label
        Me.lblProductName = New System.Windows.Forms.Label
        Me.ctl3Dline1 = New ctl3Dline
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblModule = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblModuleStatus = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.lblModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblModuleStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'frmRegister
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Produktaktivering"
        Me.ClientSize = New System.Drawing.Size(490, 441)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Icon = CType(resources.GetObject("frmRegister.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmRegister"
        '
        'txtCompanyPassword
        '
        Me.txtCompanyPassword.AutoSize = False
        Me.txtCompanyPassword.Size = New System.Drawing.Size(225, 19)
        Me.txtCompanyPassword.Location = New System.Drawing.Point(32, 208)
        Me.txtCompanyPassword.TabIndex = 0
        Me.txtCompanyPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyPassword.AcceptsReturn = True
        Me.txtCompanyPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCompanyPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtCompanyPassword.CausesValidation = True
        Me.txtCompanyPassword.Enabled = True
        Me.txtCompanyPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCompanyPassword.HideSelection = True
        Me.txtCompanyPassword.ReadOnly = False
        Me.txtCompanyPassword.Maxlength = 0
        Me.txtCompanyPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCompanyPassword.MultiLine = False
        Me.txtCompanyPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCompanyPassword.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtCompanyPassword.TabStop = True
        Me.txtCompanyPassword.Visible = True
        Me.txtCompanyPassword.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCompanyPassword.Name = "txtCompanyPassword"
        '
        'cmdActivateKey
        '
        Me.cmdActivateKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdActivateKey.Text = "Activate Key"
        Me.cmdActivateKey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivateKey.Size = New System.Drawing.Size(89, 21)
        Me.cmdActivateKey.Location = New System.Drawing.Point(272, 208)
        Me.cmdActivateKey.TabIndex = 1
        Me.cmdActivateKey.BackColor = System.Drawing.SystemColors.Control
        Me.cmdActivateKey.CausesValidation = True
        Me.cmdActivateKey.Enabled = True
        Me.cmdActivateKey.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdActivateKey.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdActivateKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdActivateKey.TabStop = True
        Me.cmdActivateKey.Name = "cmdActivateKey"
        '
        'txtModuleActivationKey
        '
        Me.txtModuleActivationKey.AutoSize = False
        Me.txtModuleActivationKey.Size = New System.Drawing.Size(225, 19)
        Me.txtModuleActivationKey.Location = New System.Drawing.Point(32, 408)
        Me.txtModuleActivationKey.TabIndex = 2
        Me.txtModuleActivationKey.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModuleActivationKey.AcceptsReturn = True
        Me.txtModuleActivationKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtModuleActivationKey.BackColor = System.Drawing.SystemColors.Window
        Me.txtModuleActivationKey.CausesValidation = True
        Me.txtModuleActivationKey.Enabled = True
        Me.txtModuleActivationKey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtModuleActivationKey.HideSelection = True
        Me.txtModuleActivationKey.ReadOnly = False
        Me.txtModuleActivationKey.Maxlength = 0
        Me.txtModuleActivationKey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtModuleActivationKey.MultiLine = False
        Me.txtModuleActivationKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtModuleActivationKey.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtModuleActivationKey.TabStop = True
        Me.txtModuleActivationKey.Visible = True
        Me.txtModuleActivationKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtModuleActivationKey.Name = "txtModuleActivationKey"
        '
        'cmdActivateModule
        '
        Me.cmdActivateModule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdActivateModule.Text = "Activate Module"
        Me.cmdActivateModule.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivateModule.Size = New System.Drawing.Size(89, 21)
        Me.cmdActivateModule.Location = New System.Drawing.Point(272, 408)
        Me.cmdActivateModule.TabIndex = 3
        Me.cmdActivateModule.BackColor = System.Drawing.SystemColors.Control
        Me.cmdActivateModule.CausesValidation = True
        Me.cmdActivateModule.Enabled = True
        Me.cmdActivateModule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdActivateModule.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdActivateModule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdActivateModule.TabStop = True
        Me.cmdActivateModule.Name = "cmdActivateModule"
        '
        'btnOK
        '
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.btnOK
        Me.btnOK.Text = "<OK>"
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Size = New System.Drawing.Size(73, 26)
        Me.btnOK.Location = New System.Drawing.Point(408, 403)
        Me.btnOK.TabIndex = 5
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.CausesValidation = True
        Me.btnOK.Enabled = True
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.TabStop = True
        Me.btnOK.Name = "btnOK"
        '
        'ctlColorScroll2
        '
        Me.ctlColorScroll2.Size = New System.Drawing.Size(585, 13)
        Me.ctlColorScroll2.Location = New System.Drawing.Point(0, 63)
        Me.ctlColorScroll2.Name = "ctlColorScroll2"
        '
        'lblKeyActivation
        '
        Me.lblKeyActivation.Text = "<Dongle activation>"
        Me.lblKeyActivation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyActivation.Size = New System.Drawing.Size(329, 17)
        Me.lblKeyActivation.Location = New System.Drawing.Point(8, 184)
        Me.lblKeyActivation.TabIndex = 24
        Me.lblKeyActivation.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblKeyActivation.BackColor = System.Drawing.SystemColors.Control
        Me.lblKeyActivation.Enabled = True
        Me.lblKeyActivation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKeyActivation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKeyActivation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKeyActivation.UseMnemonic = True
        Me.lblKeyActivation.Visible = True
        Me.lblKeyActivation.AutoSize = False
        Me.lblKeyActivation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblKeyActivation.Name = "lblKeyActivation"
        '
        'lblRemainingActivations
        '
        Me.lblRemainingActivations.Text = "Remaining activations"
        Me.lblRemainingActivations.Size = New System.Drawing.Size(217, 17)
        Me.lblRemainingActivations.Location = New System.Drawing.Point(272, 160)
        Me.lblRemainingActivations.TabIndex = 23
        Me.lblRemainingActivations.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemainingActivations.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblRemainingActivations.BackColor = System.Drawing.SystemColors.Control
        Me.lblRemainingActivations.Enabled = True
        Me.lblRemainingActivations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingActivations.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRemainingActivations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRemainingActivations.UseMnemonic = True
        Me.lblRemainingActivations.Visible = True
        Me.lblRemainingActivations.AutoSize = False
        Me.lblRemainingActivations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblRemainingActivations.Name = "lblRemainingActivations"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Visible = True
        Me.Line2.Location = New System.Drawing.Point(264, 160)
        Me.Line2.Size = New System.Drawing.Size(1, 16)
        Me.Line2.Name = "Line2"
        '
        'lblVelvotroDongle
        '
        Me.lblVelvotroDongle.Text = "Dongle status"
        Me.lblVelvotroDongle.Size = New System.Drawing.Size(249, 17)
        Me.lblVelvotroDongle.Location = New System.Drawing.Point(32, 160)
        Me.lblVelvotroDongle.TabIndex = 22
        Me.lblVelvotroDongle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVelvotroDongle.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblVelvotroDongle.BackColor = System.Drawing.SystemColors.Control
        Me.lblVelvotroDongle.Enabled = True
        Me.lblVelvotroDongle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVelvotroDongle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVelvotroDongle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVelvotroDongle.UseMnemonic = True
        Me.lblVelvotroDongle.Visible = True
        Me.lblVelvotroDongle.AutoSize = False
        Me.lblVelvotroDongle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVelvotroDongle.Name = "lblVelvotroDongle"
        '
        'lblDongles
        '
        Me.lblDongles.Text = "<Dongle>"
        Me.lblDongles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDongles.Size = New System.Drawing.Size(329, 17)
        Me.lblDongles.Location = New System.Drawing.Point(8, 136)
        Me.lblDongles.TabIndex = 21
        Me.lblDongles.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDongles.BackColor = System.Drawing.SystemColors.Control
        Me.lblDongles.Enabled = True
        Me.lblDongles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDongles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDongles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDongles.UseMnemonic = True
        Me.lblDongles.Visible = True
        Me.lblDongles.AutoSize = False
        Me.lblDongles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDongles.Name = "lblDongles"
        '
        'lblActivateNewModule
        '
        Me.lblActivateNewModule.Text = "<Module activation>"
        Me.lblActivateNewModule.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivateNewModule.Size = New System.Drawing.Size(329, 17)
        Me.lblActivateNewModule.Location = New System.Drawing.Point(8, 384)
        Me.lblActivateNewModule.TabIndex = 20
        Me.lblActivateNewModule.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblActivateNewModule.BackColor = System.Drawing.SystemColors.Control
        Me.lblActivateNewModule.Enabled = True
        Me.lblActivateNewModule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblActivateNewModule.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblActivateNewModule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblActivateNewModule.UseMnemonic = True
        Me.lblActivateNewModule.Visible = True
        Me.lblActivateNewModule.AutoSize = False
        Me.lblActivateNewModule.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblActivateNewModule.Name = "lblActivateNewModule"
        '
        '_lblModuleStatus_4
        '
        Me._lblModuleStatus_4.Text = "<ModuleStatus>"
        Me._lblModuleStatus_4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModuleStatus_4.Size = New System.Drawing.Size(217, 17)
        Me._lblModuleStatus_4.Location = New System.Drawing.Point(272, 360)
        Me._lblModuleStatus_4.TabIndex = 19
        Me._lblModuleStatus_4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModuleStatus_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblModuleStatus_4.Enabled = True
        Me._lblModuleStatus_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModuleStatus_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModuleStatus_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModuleStatus_4.UseMnemonic = True
        Me._lblModuleStatus_4.Visible = True
        Me._lblModuleStatus_4.AutoSize = False
        Me._lblModuleStatus_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModuleStatus_4.Name = "_lblModuleStatus_4"
        '
        '_lblModuleStatus_3
        '
        Me._lblModuleStatus_3.Text = "<ModuleStatus>"
        Me._lblModuleStatus_3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModuleStatus_3.Size = New System.Drawing.Size(217, 17)
        Me._lblModuleStatus_3.Location = New System.Drawing.Point(272, 336)
        Me._lblModuleStatus_3.TabIndex = 18
        Me._lblModuleStatus_3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModuleStatus_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblModuleStatus_3.Enabled = True
        Me._lblModuleStatus_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModuleStatus_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModuleStatus_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModuleStatus_3.UseMnemonic = True
        Me._lblModuleStatus_3.Visible = True
        Me._lblModuleStatus_3.AutoSize = False
        Me._lblModuleStatus_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModuleStatus_3.Name = "_lblModuleStatus_3"
        '
        '_lblModuleStatus_2
        '
        Me._lblModuleStatus_2.Text = "<ModuleStatus>"
        Me._lblModuleStatus_2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModuleStatus_2.Size = New System.Drawing.Size(217, 17)
        Me._lblModuleStatus_2.Location = New System.Drawing.Point(272, 312)
        Me._lblModuleStatus_2.TabIndex = 17
        Me._lblModuleStatus_2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModuleStatus_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblModuleStatus_2.Enabled = True
        Me._lblModuleStatus_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModuleStatus_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModuleStatus_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModuleStatus_2.UseMnemonic = True
        Me._lblModuleStatus_2.Visible = True
        Me._lblModuleStatus_2.AutoSize = False
        Me._lblModuleStatus_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModuleStatus_2.Name = "_lblModuleStatus_2"
        '
        '_lblModuleStatus_1
        '
        Me._lblModuleStatus_1.Text = "<ModuleStatus>"
        Me._lblModuleStatus_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModuleStatus_1.Size = New System.Drawing.Size(217, 17)
        Me._lblModuleStatus_1.Location = New System.Drawing.Point(272, 288)
        Me._lblModuleStatus_1.TabIndex = 16
        Me._lblModuleStatus_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModuleStatus_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblModuleStatus_1.Enabled = True
        Me._lblModuleStatus_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModuleStatus_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModuleStatus_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModuleStatus_1.UseMnemonic = True
        Me._lblModuleStatus_1.Visible = True
        Me._lblModuleStatus_1.AutoSize = False
        Me._lblModuleStatus_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModuleStatus_1.Name = "_lblModuleStatus_1"
        '
        '_lblModuleStatus_0
        '
        Me._lblModuleStatus_0.Text = "<ModuleStatus>"
        Me._lblModuleStatus_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModuleStatus_0.Size = New System.Drawing.Size(217, 17)
        Me._lblModuleStatus_0.Location = New System.Drawing.Point(272, 264)
        Me._lblModuleStatus_0.TabIndex = 15
        Me._lblModuleStatus_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModuleStatus_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblModuleStatus_0.Enabled = True
        Me._lblModuleStatus_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModuleStatus_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModuleStatus_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModuleStatus_0.UseMnemonic = True
        Me._lblModuleStatus_0.Visible = True
        Me._lblModuleStatus_0.AutoSize = False
        Me._lblModuleStatus_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModuleStatus_0.Name = "_lblModuleStatus_0"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Visible = True
        Me.Line1.Location = New System.Drawing.Point(264, 264)
        Me.Line1.Size = New System.Drawing.Size(1, 112)
        Me.Line1.Name = "Line1"
        '
        '_lblModule_4
        '
        Me._lblModule_4.Text = "<Module>"
        Me._lblModule_4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModule_4.Size = New System.Drawing.Size(225, 17)
        Me._lblModule_4.Location = New System.Drawing.Point(32, 360)
        Me._lblModule_4.TabIndex = 14
        Me._lblModule_4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModule_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblModule_4.Enabled = True
        Me._lblModule_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModule_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModule_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModule_4.UseMnemonic = True
        Me._lblModule_4.Visible = True
        Me._lblModule_4.AutoSize = False
        Me._lblModule_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModule_4.Name = "_lblModule_4"
        '
        '_lblModule_3
        '
        Me._lblModule_3.Text = "<Module>"
        Me._lblModule_3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModule_3.Size = New System.Drawing.Size(225, 17)
        Me._lblModule_3.Location = New System.Drawing.Point(32, 336)
        Me._lblModule_3.TabIndex = 13
        Me._lblModule_3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModule_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblModule_3.Enabled = True
        Me._lblModule_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModule_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModule_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModule_3.UseMnemonic = True
        Me._lblModule_3.Visible = True
        Me._lblModule_3.AutoSize = False
        Me._lblModule_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModule_3.Name = "_lblModule_3"
        '
        '_lblModule_2
        '
        Me._lblModule_2.Text = "<Module>"
        Me._lblModule_2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModule_2.Size = New System.Drawing.Size(225, 17)
        Me._lblModule_2.Location = New System.Drawing.Point(32, 312)
        Me._lblModule_2.TabIndex = 12
        Me._lblModule_2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModule_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblModule_2.Enabled = True
        Me._lblModule_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModule_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModule_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModule_2.UseMnemonic = True
        Me._lblModule_2.Visible = True
        Me._lblModule_2.AutoSize = False
        Me._lblModule_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModule_2.Name = "_lblModule_2"
        '
        '_lblModule_1
        '
        Me._lblModule_1.Text = "<Module>"
        Me._lblModule_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModule_1.Size = New System.Drawing.Size(225, 17)
        Me._lblModule_1.Location = New System.Drawing.Point(32, 288)
        Me._lblModule_1.TabIndex = 11
        Me._lblModule_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModule_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblModule_1.Enabled = True
        Me._lblModule_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModule_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModule_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModule_1.UseMnemonic = True
        Me._lblModule_1.Visible = True
        Me._lblModule_1.AutoSize = False
        Me._lblModule_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModule_1.Name = "_lblModule_1"
        '
        '_lblModule_0
        '
        Me._lblModule_0.Text = "<Module>"
        Me._lblModule_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblModule_0.Size = New System.Drawing.Size(225, 17)
        Me._lblModule_0.Location = New System.Drawing.Point(32, 264)
        Me._lblModule_0.TabIndex = 10
        Me._lblModule_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lblModule_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblModule_0.Enabled = True
        Me._lblModule_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblModule_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblModule_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblModule_0.UseMnemonic = True
        Me._lblModule_0.Visible = True
        Me._lblModule_0.AutoSize = False
        Me._lblModule_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblModule_0.Name = "_lblModule_0"
        '
        'lblEdition
        '
        Me.lblEdition.Text = "<Edition>"
        Me.lblEdition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEdition.Size = New System.Drawing.Size(329, 17)
        Me.lblEdition.Location = New System.Drawing.Point(8, 104)
        Me.lblEdition.TabIndex = 9
        Me.lblEdition.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblEdition.BackColor = System.Drawing.SystemColors.Control
        Me.lblEdition.Enabled = True
        Me.lblEdition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEdition.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEdition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEdition.UseMnemonic = True
        Me.lblEdition.Visible = True
        Me.lblEdition.AutoSize = False
        Me.lblEdition.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblEdition.Name = "lblEdition"
        '
        'lblModules
        '
        Me.lblModules.Text = "<Modules>"
        Me.lblModules.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModules.Size = New System.Drawing.Size(329, 17)
        Me.lblModules.Location = New System.Drawing.Point(8, 240)
        Me.lblModules.TabIndex = 8
        Me.lblModules.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblModules.BackColor = System.Drawing.SystemColors.Control
        Me.lblModules.Enabled = True
        Me.lblModules.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblModules.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblModules.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblModules.UseMnemonic = True
        Me.lblModules.Visible = True
        Me.lblModules.AutoSize = False
        Me.lblModules.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblModules.Name = "lblModules"
        '
        'lblAboutHeader
        '
        Me.lblAboutHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblAboutHeader.Text = "Produktaktivering"
        Me.lblAboutHeader.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboutHeader.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblAboutHeader.Size = New System.Drawing.Size(489, 48)
        Me.lblAboutHeader.Location = New System.Drawing.Point(0, 8)
        Me.lblAboutHeader.TabIndex = 7
        Me.lblAboutHeader.UseMnemonic = False
        Me.lblAboutHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblAboutHeader.Enabled = True
        Me.lblAboutHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAboutHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAboutHeader.Visible = True
        Me.lblAboutHeader.AutoSize = False
        Me.lblAboutHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblAboutHeader.Name = "lblAboutHeader"
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Shape1.Size = New System.Drawing.Size(505, 64)
        Me.Shape1.Location = New System.Drawing.Point(0, 0)
        Me.Shape1.Visible = True
        Me.Shape1.Name = "Shape1"
        '
        'lblProductName
        '
        Me.lblProductName.Text = "<Product name and version>"
        Me.lblProductName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.Size = New System.Drawing.Size(329, 17)
        Me.lblProductName.Location = New System.Drawing.Point(8, 84)
        Me.lblProductName.TabIndex = 6
        Me.lblProductName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblProductName.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductName.Enabled = True
        Me.lblProductName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProductName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductName.UseMnemonic = True
        Me.lblProductName.Visible = True
        Me.lblProductName.AutoSize = False
        Me.lblProductName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblProductName.Name = "lblProductName"
        '
        'ctl3Dline1
        '
        Me.ctl3Dline1.Size = New System.Drawing.Size(473, 2)
        Me.ctl3Dline1.Location = New System.Drawing.Point(8, 128)
        Me.ctl3Dline1.Name = "ctl3Dline1"
        '
        'lblVersion
        '
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblVersion.Text = " <version> "
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblVersion.Size = New System.Drawing.Size(54, 14)
        Me.lblVersion.Location = New System.Drawing.Point(163, 34)
        Me.lblVersion.TabIndex = 4
        Me.lblVersion.Enabled = True
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.UseMnemonic = True
        Me.lblVersion.Visible = True
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVersion.Name = "lblVersion"
        '
        'lblModule
        '
        '
        'lblModuleStatus
        '
        Me.Controls.Add(txtCompanyPassword)
        Me.Controls.Add(cmdActivateKey)
        Me.Controls.Add(txtModuleActivationKey)
        Me.Controls.Add(cmdActivateModule)
        Me.Controls.Add(btnOK)
        Me.Controls.Add(ctlColorScroll2)
        Me.Controls.Add(lblKeyActivation)
        Me.Controls.Add(lblRemainingActivations)
        Me.Controls.Add(Line2)
        Me.Controls.Add(lblVelvotroDongle)
        Me.Controls.Add(lblDongles)
        Me.Controls.Add(lblActivateNewModule)
        Me.Controls.Add(_lblModuleStatus_4)
        Me.Controls.Add(_lblModuleStatus_3)
        Me.Controls.Add(_lblModuleStatus_2)
        Me.Controls.Add(_lblModuleStatus_1)
        Me.Controls.Add(_lblModuleStatus_0)
        Me.Controls.Add(Line1)
        Me.Controls.Add(_lblModule_4)
        Me.Controls.Add(_lblModule_3)
        Me.Controls.Add(_lblModule_2)
        Me.Controls.Add(_lblModule_1)
        Me.Controls.Add(_lblModule_0)
        Me.Controls.Add(lblEdition)
        Me.Controls.Add(lblModules)
        Me.Controls.Add(lblAboutHeader)
        Me.Controls.Add(Shape1)
        Me.Controls.Add(lblProductName)
        Me.Controls.Add(ctl3Dline1)
        Me.Controls.Add(lblVersion)
        Me.lblModule.SetIndex(_lblModule_4, CType(4, Short))
        Me.lblModule.SetIndex(_lblModule_3, CType(3, Short))
        Me.lblModule.SetIndex(_lblModule_2, CType(2, Short))
        Me.lblModule.SetIndex(_lblModule_1, CType(1, Short))
        Me.lblModule.SetIndex(_lblModule_0, CType(0, Short))
        Me.lblModuleStatus.SetIndex(_lblModuleStatus_4, CType(4, Short))
        Me.lblModuleStatus.SetIndex(_lblModuleStatus_3, CType(3, Short))
        Me.lblModuleStatus.SetIndex(_lblModuleStatus_2, CType(2, Short))
        Me.lblModuleStatus.SetIndex(_lblModuleStatus_1, CType(1, Short))
        Me.lblModuleStatus.SetIndex(_lblModuleStatus_0, CType(0, Short))
        CType(Me.lblModuleStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblModule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
