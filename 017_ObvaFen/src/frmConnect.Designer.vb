<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnect
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents txtPassword As ctlTextBox
    Public WithEvents txtUsername As ctlTextBox
    Public WithEvents chkGuest As System.Windows.Forms.CheckBox
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents txtLocation As System.Windows.Forms.TextBox
    Public WithEvents txtProjectName As System.Windows.Forms.TextBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents ctlColorScroll1 As ctlColorScroll
    Public WithEvents lblDemoDescr As System.Windows.Forms.Label
    Public WithEvents lblLocation As System.Windows.Forms.Label
    Public WithEvents lblType As System.Windows.Forms.Label
    Public WithEvents lblPassword As System.Windows.Forms.Label
    Public WithEvents lblUsername As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lblHeader As System.Windows.Forms.Label
    Public WithEvents Shape1 As System.Windows.Forms.Label
    Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnect))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkGuest = New System.Windows.Forms.CheckBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.txtProjectName = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblDemoDescr = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUsername = New System.Windows.Forms.Label
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Shape1 = New System.Windows.Forms.Label
        Me.txtPassword = New ctlTextBox
        Me.txtUsername = New ctlTextBox
        Me.ctlColorScroll1 = New ctlColorScroll
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkGuest
        '
        Me.chkGuest.BackColor = System.Drawing.SystemColors.Control
        Me.chkGuest.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGuest.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGuest.Location = New System.Drawing.Point(16, 232)
        Me.chkGuest.Name = "chkGuest"
        Me.chkGuest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGuest.Size = New System.Drawing.Size(148, 17)
        Me.chkGuest.TabIndex = 3
        Me.chkGuest.Text = "..."
        Me.chkGuest.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(272, 192)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(73, 26)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "..."
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'txtLocation
        '
        Me.txtLocation.AcceptsReturn = True
        Me.txtLocation.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLocation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.txtLocation.Location = New System.Drawing.Point(120, 69)
        Me.txtLocation.MaxLength = 0
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLocation.Size = New System.Drawing.Size(217, 13)
        Me.txtLocation.TabIndex = 12
        Me.txtLocation.TabStop = False
        Me.txtLocation.Text = "..."
        '
        'txtProjectName
        '
        Me.txtProjectName.AcceptsReturn = True
        Me.txtProjectName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtProjectName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtProjectName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjectName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProjectName.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.txtProjectName.Location = New System.Drawing.Point(120, 47)
        Me.txtProjectName.MaxLength = 0
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.ReadOnly = True
        Me.txtProjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProjectName.Size = New System.Drawing.Size(217, 13)
        Me.txtProjectName.TabIndex = 10
        Me.txtProjectName.TabStop = False
        Me.txtProjectName.Text = "..."
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(192, 192)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(73, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "..."
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(112, 192)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(73, 26)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "..."
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblDemoDescr
        '
        Me.lblDemoDescr.BackColor = System.Drawing.SystemColors.Control
        Me.lblDemoDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDemoDescr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemoDescr.ForeColor = System.Drawing.Color.Red
        Me.lblDemoDescr.Location = New System.Drawing.Point(168, 230)
        Me.lblDemoDescr.Name = "lblDemoDescr"
        Me.lblDemoDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDemoDescr.Size = New System.Drawing.Size(187, 27)
        Me.lblDemoDescr.TabIndex = 13
        Me.lblDemoDescr.TabStop = False
        Me.lblDemoDescr.Text = "I demoversion er kun ""Guest"" tilgængelig ved eksterne databaser."
        Me.lblDemoDescr.Visible = False
        '
        'lblLocation
        '
        Me.lblLocation.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLocation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblLocation.Location = New System.Drawing.Point(24, 70)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLocation.Size = New System.Drawing.Size(89, 17)
        Me.lblLocation.TabIndex = 9
        Me.lblLocation.TabStop = False
        Me.lblLocation.Text = "..."
        '
        'lblType
        '
        Me.lblType.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblType.Location = New System.Drawing.Point(24, 48)
        Me.lblType.Name = "lblType"
        Me.lblType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblType.Size = New System.Drawing.Size(89, 17)
        Me.lblType.TabIndex = 11
        Me.lblType.TabStop = False
        Me.lblType.Text = "..."
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.SystemColors.Control
        Me.lblPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPassword.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPassword.Location = New System.Drawing.Point(13, 161)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPassword.Size = New System.Drawing.Size(93, 17)
        Me.lblPassword.TabIndex = 16
        Me.lblPassword.TabStop = False
        Me.lblPassword.Text = "..."
        '
        'lblUsername
        '
        Me.lblUsername.BackColor = System.Drawing.SystemColors.Control
        Me.lblUsername.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUsername.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsername.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsername.Location = New System.Drawing.Point(13, 132)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUsername.Size = New System.Drawing.Size(93, 17)
        Me.lblUsername.TabIndex = 17
        Me.lblUsername.TabStop = False
        Me.lblUsername.Text = "..."
        '
        'Image1
        '
        Me.Image1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(16, 12)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 14
        Me.Image1.TabStop = False
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblHeader.Location = New System.Drawing.Point(80, 13)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeader.Size = New System.Drawing.Size(275, 25)
        Me.lblHeader.TabIndex = 8
        Me.lblHeader.TabStop = False
        Me.lblHeader.Text = "..."
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.Location = New System.Drawing.Point(0, 0)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(361, 97)
        Me.Shape1.TabIndex = 15
        Me.Shape1.TabStop = False
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(112, 161)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.MultiLine = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.ShowBorder = False
        Me.txtPassword.Size = New System.Drawing.Size(233, 18)
        Me.txtPassword.TabIndex = 5
        Me.txtPassword.ViewOnly = False
        '
        'txtUsername
        '
        Me.txtUsername.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtUsername.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUsername.Location = New System.Drawing.Point(112, 132)
        Me.txtUsername.MaxLength = 0
        Me.txtUsername.MultiLine = 0
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUsername.ShowBorder = False
        Me.txtUsername.Size = New System.Drawing.Size(233, 18)
        Me.txtUsername.TabIndex = 4
        Me.txtUsername.ViewOnly = False
        '
        'ctlColorScroll1
        '
        Me.ctlColorScroll1.Animate = True
        Me.ctlColorScroll1.Appearance = ctlColorScroll.enumAppearance.Flat
        Me.ctlColorScroll1.BorderColor = System.Drawing.Color.Black
        Me.ctlColorScroll1.BorderStyle = ctlColorScroll.enumBorderStyle.None
        Me.ctlColorScroll1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlColorScroll1.HiColor = System.Drawing.Color.DarkGray
        Me.ctlColorScroll1.Location = New System.Drawing.Point(0, 96)
        Me.ctlColorScroll1.LoColor = System.Drawing.Color.White
        Me.ctlColorScroll1.Name = "ctlColorScroll1"
        Me.ctlColorScroll1.Reversed = False
        Me.ctlColorScroll1.ShowBorder = False
        Me.ctlColorScroll1.Size = New System.Drawing.Size(585, 13)
        Me.ctlColorScroll1.SpecialEffect = False
        Me.ctlColorScroll1.TabIndex = 13
        Me.ctlColorScroll1.TabStop = False
        '
        'frmConnect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(358, 262)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.chkGuest)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.txtProjectName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ctlColorScroll1)
        Me.Controls.Add(Me.lblDemoDescr)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUsername)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.Shape1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnect"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Etabler forbindelse>"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
