<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditDatabase
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		UserControl_Initialize()
        mTabPages = New List(Of TabPage)
        For Each MyTabPage As TabPage In tabMain.TabPages
            mTabPages.Add(MyTabPage)
        Next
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtVersion = New ObvaFen.ctlTextBox
        Me.btnCodes = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.ctlPicture1 = New ObvaFen.ctlPicture
        Me.btnUpgrade = New System.Windows.Forms.Button
        Me.Shape1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblDiagram = New System.Windows.Forms.Label
        Me.lblMaintanence = New System.Windows.Forms.Label
        Me.lblDBVersion = New System.Windows.Forms.Label
        Me.ctl3Dline2 = New ObvaFen.ctl3Dline
        Me.ctl3Dline3 = New ObvaFen.ctl3Dline
        Me.ctl3Dline1 = New ObvaFen.ctl3Dline
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ctlEditDocument = New ObvaFen.ctlEditDocument
        Me.tabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(716, 429)
        Me.tabMain.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.txtVersion)
        Me.TabPage1.Controls.Add(Me.btnCodes)
        Me.TabPage1.Controls.Add(Me.btnSelect)
        Me.TabPage1.Controls.Add(Me.btnDelete)
        Me.TabPage1.Controls.Add(Me.ctlPicture1)
        Me.TabPage1.Controls.Add(Me.btnUpgrade)
        Me.TabPage1.Controls.Add(Me.Shape1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.lblDiagram)
        Me.TabPage1.Controls.Add(Me.lblMaintanence)
        Me.TabPage1.Controls.Add(Me.lblDBVersion)
        Me.TabPage1.Controls.Add(Me.ctl3Dline2)
        Me.TabPage1.Controls.Add(Me.ctl3Dline3)
        Me.TabPage1.Controls.Add(Me.ctl3Dline1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(708, 402)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'txtVersion
        '
        Me.txtVersion.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVersion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVersion.Location = New System.Drawing.Point(296, 40)
        Me.txtVersion.MaxLength = 0
        Me.txtVersion.MultiLine = 0
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtVersion.ShowBorder = False
        Me.txtVersion.Size = New System.Drawing.Size(201, 18)
        Me.txtVersion.TabIndex = 3
        Me.txtVersion.ViewOnly = False
        '
        'btnCodes
        '
        Me.btnCodes.BackColor = System.Drawing.SystemColors.Window
        Me.btnCodes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCodes.Enabled = False
        Me.btnCodes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCodes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCodes.Location = New System.Drawing.Point(296, 104)
        Me.btnCodes.Name = "btnCodes"
        Me.btnCodes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCodes.Size = New System.Drawing.Size(107, 27)
        Me.btnCodes.TabIndex = 6
        Me.btnCodes.Text = "<&Register...>"
        Me.btnCodes.UseVisualStyleBackColor = False
        '
        'btnSelect
        '
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Window
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelect.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelect.Location = New System.Drawing.Point(296, 184)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelect.Size = New System.Drawing.Size(107, 27)
        Me.btnSelect.TabIndex = 8
        Me.btnSelect.Text = "<&Importér billede...>"
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Window
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelete.Location = New System.Drawing.Point(296, 216)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelete.Size = New System.Drawing.Size(107, 27)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "<Slet &billede...>"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'ctlPicture1
        '
        Me.ctlPicture1.BackColor = System.Drawing.Color.White
        Me.ctlPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ctlPicture1.FileName = Nothing
        Me.ctlPicture1.FilenamePNGhRes = Nothing
        Me.ctlPicture1.FilenamePNGlRes = Nothing
        Me.ctlPicture1.FilenamePNGthumb = Nothing
        Me.ctlPicture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlPicture1.hdc = CType(591088, Long)
        Me.ctlPicture1.Location = New System.Drawing.Point(8, 24)
        Me.ctlPicture1.Name = "ctlPicture1"
        Me.ctlPicture1.Picture = Nothing
        Me.ctlPicture1.PictureDWG = Nothing
        Me.ctlPicture1.PicturePNGhRes = Nothing
        Me.ctlPicture1.PicturePNGlRes = Nothing
        Me.ctlPicture1.PicturePNGthumb = Nothing
        Me.ctlPicture1.PictureType = ObvaFen.ctlPicture.enmPicType.PNGthumb
        Me.ctlPicture1.PictureTypeSource = ObvaFen.ctlPicture.enmPicTypeSource.Unknown
        Me.ctlPicture1.Size = New System.Drawing.Size(250, 350)
        Me.ctlPicture1.TabIndex = 10
        '
        'btnUpgrade
        '
        Me.btnUpgrade.BackColor = System.Drawing.SystemColors.Window
        Me.btnUpgrade.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUpgrade.Enabled = False
        Me.btnUpgrade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpgrade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUpgrade.Location = New System.Drawing.Point(511, 36)
        Me.btnUpgrade.Name = "btnUpgrade"
        Me.btnUpgrade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUpgrade.Size = New System.Drawing.Size(107, 27)
        Me.btnUpgrade.TabIndex = 4
        Me.btnUpgrade.Text = "<Ny version...>"
        Me.btnUpgrade.UseVisualStyleBackColor = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.Color.Transparent
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Location = New System.Drawing.Point(7, 23)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(252, 352)
        Me.Shape1.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(209, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Organisationskort"
        '
        'lblDiagram
        '
        Me.lblDiagram.AutoSize = True
        Me.lblDiagram.BackColor = System.Drawing.SystemColors.Control
        Me.lblDiagram.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDiagram.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagram.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiagram.Location = New System.Drawing.Point(280, 160)
        Me.lblDiagram.Name = "lblDiagram"
        Me.lblDiagram.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiagram.Size = New System.Drawing.Size(133, 13)
        Me.lblDiagram.TabIndex = 7
        Me.lblDiagram.Text = "< Organisations diagram>"
        '
        'lblMaintanence
        '
        Me.lblMaintanence.AutoSize = True
        Me.lblMaintanence.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaintanence.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaintanence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaintanence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaintanence.Location = New System.Drawing.Point(280, 80)
        Me.lblMaintanence.Name = "lblMaintanence"
        Me.lblMaintanence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaintanence.Size = New System.Drawing.Size(80, 13)
        Me.lblMaintanence.TabIndex = 5
        Me.lblMaintanence.Text = "< Vedligehold>"
        '
        'lblDBVersion
        '
        Me.lblDBVersion.AutoSize = True
        Me.lblDBVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblDBVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDBVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDBVersion.Location = New System.Drawing.Point(280, 18)
        Me.lblDBVersion.Name = "lblDBVersion"
        Me.lblDBVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDBVersion.Size = New System.Drawing.Size(110, 13)
        Me.lblDBVersion.TabIndex = 2
        Me.lblDBVersion.Text = "< Database version>"
        '
        'ctl3Dline2
        '
        Me.ctl3Dline2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctl3Dline2.Location = New System.Drawing.Point(272, 165)
        Me.ctl3Dline2.Name = "ctl3Dline2"
        Me.ctl3Dline2.Size = New System.Drawing.Size(361, 2)
        Me.ctl3Dline2.TabIndex = 12
        '
        'ctl3Dline3
        '
        Me.ctl3Dline3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctl3Dline3.Location = New System.Drawing.Point(272, 24)
        Me.ctl3Dline3.Name = "ctl3Dline3"
        Me.ctl3Dline3.Size = New System.Drawing.Size(361, 2)
        Me.ctl3Dline3.TabIndex = 13
        '
        'ctl3Dline1
        '
        Me.ctl3Dline1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctl3Dline1.Location = New System.Drawing.Point(272, 85)
        Me.ctl3Dline1.Name = "ctl3Dline1"
        Me.ctl3Dline1.Size = New System.Drawing.Size(358, 2)
        Me.ctl3Dline1.TabIndex = 14
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.ctlEditDocument)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(708, 402)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.BackColor = System.Drawing.SystemColors.Control
        Me.ctlEditDocument.ControlEnabled = True
        Me.ctlEditDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEditDocument.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditDocument.Location = New System.Drawing.Point(3, 3)
        Me.ctlEditDocument.Name = "ctlEditDocument"
        Me.ctlEditDocument.RoleType = "RL_DOCCHAPTER"
        Me.ctlEditDocument.Size = New System.Drawing.Size(702, 396)
        Me.ctlEditDocument.TabIndex = 12
        '
        'ctlEditDatabase
        '
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditDatabase"
        Me.Size = New System.Drawing.Size(716, 429)
        Me.tabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtVersion As ObvaFen.ctlTextBox
    Friend WithEvents btnCodes As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents ctlPicture1 As ObvaFen.ctlPicture
    Friend WithEvents btnUpgrade As System.Windows.Forms.Button
    Friend WithEvents Shape1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDiagram As System.Windows.Forms.Label
    Friend WithEvents lblMaintanence As System.Windows.Forms.Label
    Friend WithEvents lblDBVersion As System.Windows.Forms.Label
    Friend WithEvents ctl3Dline2 As ObvaFen.ctl3Dline
    Friend WithEvents ctl3Dline3 As ObvaFen.ctl3Dline
    Friend WithEvents ctl3Dline1 As ObvaFen.ctl3Dline
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditDocument As ObvaFen.ctlEditDocument
#End Region
End Class
