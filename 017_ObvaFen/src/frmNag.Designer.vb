<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmNag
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
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Public WithEvents ctlColorScroll2 As ObvaFen.ctlColorScroll
	Public WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Public WithEvents ctlSpinningLogo1 As ObvaFen.ctlSpinningLogo
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents lblTimeout As System.Windows.Forms.Label
	Public WithEvents lblDaysLeft As System.Windows.Forms.Label
	Public WithEvents lblDaysRemain As System.Windows.Forms.Label
	Public WithEvents lblSignature2 As System.Windows.Forms.Label
	Public WithEvents lblSignature1 As System.Windows.Forms.Label
	Public WithEvents lblDescription As System.Windows.Forms.Label
	Public WithEvents lblDemo As System.Windows.Forms.Label
	Public WithEvents Shape1 As System.Windows.Forms.Label
	Public WithEvents Shape2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNag))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ctlColorScroll2 = New ObvaFen.ctlColorScroll()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.ctlSpinningLogo1 = New ObvaFen.ctlSpinningLogo()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.lblDaysLeft = New System.Windows.Forms.Label()
        Me.lblDaysRemain = New System.Windows.Forms.Label()
        Me.lblSignature2 = New System.Windows.Forms.Label()
        Me.lblSignature1 = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblDemo = New System.Windows.Forms.Label()
        Me.Shape1 = New System.Windows.Forms.Label()
        Me.Shape2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = False
        Me.Timer1.Interval = 80
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(256, -1)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(13, 361)
        Me.ProgressBar1.TabIndex = 1
        '
        'ctlColorScroll2
        '
        Me.ctlColorScroll2.Location = New System.Drawing.Point(13, 63)
        Me.ctlColorScroll2.Name = "ctlColorScroll2"
        Me.ctlColorScroll2.Size = New System.Drawing.Size(244, 13)
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(0, -1)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(13, 361)
        Me.ProgressBar2.TabIndex = 8
        '
        'ctlSpinningLogo1
        '
        Me.ctlSpinningLogo1.Location = New System.Drawing.Point(29, 153)
        Me.ctlSpinningLogo1.Name = "ctlSpinningLogo1"
        Me.ctlSpinningLogo1.Size = New System.Drawing.Size(41, 39)
        Me.ctlSpinningLogo1.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Enabled = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(80, 243)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(137, 17)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "e-mail info@eksempel.example"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label16.UseMnemonic = True
        Me.Label16.Visible = True
        Me.Label16.AutoSize = False
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Enabled = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(80, 227)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(121, 17)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "http://www.eksempel.example"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label15.UseMnemonic = True
        Me.Label15.Visible = True
        Me.Label15.AutoSize = False
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Enabled = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(80, 211)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(113, 17)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Tlf. +45 12 34 56 78"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label14.UseMnemonic = True
        Me.Label14.Visible = True
        Me.Label14.AutoSize = False
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Enabled = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(80, 184)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(113, 17)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "1234 EKSEMPELBY"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label13.UseMnemonic = True
        Me.Label13.Visible = True
        Me.Label13.AutoSize = False
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Enabled = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(80, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(105, 17)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Eksempelvej 1"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label12.UseMnemonic = True
        Me.Label12.Visible = True
        Me.Label12.AutoSize = False
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Enabled = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(80, 152)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(97, 17)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Eksempel A/S"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label11.UseMnemonic = True
        Me.Label11.Visible = True
        Me.Label11.AutoSize = False
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lblTimeout
        '
        Me.lblTimeout.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeout.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeout.Enabled = True
        Me.lblTimeout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeout.ForeColor = System.Drawing.Color.Red
        Me.lblTimeout.Location = New System.Drawing.Point(22, 312)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeout.Size = New System.Drawing.Size(231, 25)
        Me.lblTimeout.TabIndex = 7
        Me.lblTimeout.Text = "Demo perioden er udløbet. Bestil en fuld version i dag."
        Me.lblTimeout.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblTimeout.UseMnemonic = True
        Me.lblTimeout.Visible = False
        Me.lblTimeout.AutoSize = False
        Me.lblTimeout.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lblDaysLeft
        '
        Me.lblDaysLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblDaysLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDaysLeft.Enabled = True
        Me.lblDaysLeft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDaysLeft.Location = New System.Drawing.Point(160, 336)
        Me.lblDaysLeft.Name = "lblDaysLeft"
        Me.lblDaysLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDaysLeft.Size = New System.Drawing.Size(17, 17)
        Me.lblDaysLeft.TabIndex = 6
        Me.lblDaysLeft.Text = "30"
        Me.lblDaysLeft.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDaysLeft.UseMnemonic = True
        Me.lblDaysLeft.Visible = True
        Me.lblDaysLeft.AutoSize = False
        Me.lblDaysLeft.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lblDaysRemain
        '
        Me.lblDaysRemain.BackColor = System.Drawing.Color.Transparent
        Me.lblDaysRemain.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDaysRemain.Enabled = True
        Me.lblDaysRemain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysRemain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDaysRemain.Location = New System.Drawing.Point(184, 336)
        Me.lblDaysRemain.Name = "lblDaysRemain"
        Me.lblDaysRemain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDaysRemain.Size = New System.Drawing.Size(65, 20)
        Me.lblDaysRemain.TabIndex = 5
        Me.lblDaysRemain.Text = "dage tilbage"
        Me.lblDaysRemain.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDaysRemain.UseMnemonic = True
        Me.lblDaysRemain.Visible = True
        Me.lblDaysRemain.AutoSize = False
        Me.lblDaysRemain.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lblSignature2
        '
        Me.lblSignature2.BackColor = System.Drawing.Color.Transparent
        Me.lblSignature2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSignature2.Enabled = True
        Me.lblSignature2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSignature2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSignature2.Location = New System.Drawing.Point(22, 288)
        Me.lblSignature2.Name = "lblSignature2"
        Me.lblSignature2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSignature2.Size = New System.Drawing.Size(223, 17)
        Me.lblSignature2.TabIndex = 4
        Me.lblSignature2.Text = "Eksempel A/S"
        Me.lblSignature2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblSignature2.UseMnemonic = True
        Me.lblSignature2.Visible = True
        Me.lblSignature2.AutoSize = False
        Me.lblSignature2.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lblSignature1
        '
        Me.lblSignature1.BackColor = System.Drawing.Color.Transparent
        Me.lblSignature1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSignature1.Enabled = True
        Me.lblSignature1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSignature1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSignature1.Location = New System.Drawing.Point(22, 272)
        Me.lblSignature1.Name = "lblSignature1"
        Me.lblSignature1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSignature1.Size = New System.Drawing.Size(221, 17)
        Me.lblSignature1.TabIndex = 3
        Me.lblSignature1.Text = "Med venlig hilsen"
        Me.lblSignature1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblSignature1.UseMnemonic = True
        Me.lblSignature1.Visible = True
        Me.lblSignature1.AutoSize = False
        Me.lblSignature1.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Enabled = True
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(22, 87)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(225, 41)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Dette er en demo version af eksempel constructor. Opgrader din version til en regist" & _
            "reret version ved at kontakte "
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDescription.UseMnemonic = True
        Me.lblDescription.Visible = True
        Me.lblDescription.AutoSize = False
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lblDemo
        '
        Me.lblDemo.BackColor = System.Drawing.Color.Transparent
        Me.lblDemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDemo.Enabled = True
        Me.lblDemo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemo.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDemo.Location = New System.Drawing.Point(18, 20)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDemo.Size = New System.Drawing.Size(233, 21)
        Me.lblDemo.TabIndex = 0
        Me.lblDemo.Text = "DEMO version"
        Me.lblDemo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblDemo.UseMnemonic = True
        Me.lblDemo.Visible = True
        Me.lblDemo.AutoSize = False
        Me.lblDemo.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Shape1.Location = New System.Drawing.Point(12, 0)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(246, 64)
        Me.Shape1.Visible = True
        '
        'Shape2
        '
        Me.Shape2.BackColor = System.Drawing.Color.White
        Me.Shape2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape2.Location = New System.Drawing.Point(22, 144)
        Me.Shape2.Name = "Shape2"
        Me.Shape2.Size = New System.Drawing.Size(221, 121)
        Me.Shape2.Visible = True
        '
        'frmNag
        '
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(269, 360)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ctlColorScroll2)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.ctlSpinningLogo1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblTimeout)
        Me.Controls.Add(Me.lblDaysLeft)
        Me.Controls.Add(Me.lblDaysRemain)
        Me.Controls.Add(Me.lblSignature2)
        Me.Controls.Add(Me.lblSignature1)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblDemo)
        Me.Controls.Add(Me.Shape1)
        Me.Controls.Add(Me.Shape2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Location = New System.Drawing.Point(1, 1)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmNag"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
