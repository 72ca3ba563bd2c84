<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDatabaseAdmin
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
	Public WithEvents lblTarget As System.Windows.Forms.Label
	Public WithEvents imgTarget As System.Windows.Forms.PictureBox
	Public WithEvents Shape1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseAdmin))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTarget = New System.Windows.Forms.Label
        Me.imgTarget = New System.Windows.Forms.PictureBox
        Me.Shape1 = New System.Windows.Forms.Label
        Me.lstUsers = New System.Windows.Forms.ListView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.frameFront = New System.Windows.Forms.Panel
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnImportUsers = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnNewUser = New System.Windows.Forms.Button
        Me.chkActive = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.btnProjectAccess = New System.Windows.Forms.Button
        Me.lstProjects = New ObvaFen.ctlList
        CType(Me.imgTarget, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.frameFront.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTarget
        '
        Me.lblTarget.BackColor = System.Drawing.Color.Transparent
        Me.lblTarget.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTarget.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarget.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblTarget.Location = New System.Drawing.Point(56, 11)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTarget.Size = New System.Drawing.Size(473, 24)
        Me.lblTarget.TabIndex = 13
        Me.lblTarget.Text = "<projekt>"
        '
        'imgTarget
        '
        Me.imgTarget.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgTarget.Location = New System.Drawing.Point(6, 4)
        Me.imgTarget.Name = "imgTarget"
        Me.imgTarget.Size = New System.Drawing.Size(32, 32)
        Me.imgTarget.TabIndex = 17
        Me.imgTarget.TabStop = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Shape1.Location = New System.Drawing.Point(0, 0)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(615, 43)
        Me.Shape1.TabIndex = 18
        '
        'lstUsers
        '
        Me.lstUsers.BackColor = System.Drawing.SystemColors.Window
        Me.lstUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstUsers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstUsers.FullRowSelect = True
        Me.lstUsers.HideSelection = False
        Me.lstUsers.Location = New System.Drawing.Point(3, 3)
        Me.lstUsers.Margin = New System.Windows.Forms.Padding(3, 3, 3, 50)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(601, 276)
        Me.lstUsers.TabIndex = 0
        Me.lstUsers.UseCompatibleStateImageBehavior = False
        Me.lstUsers.View = System.Windows.Forms.View.Details
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel1.Controls.Add(Me.StatusBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 378)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(615, 53)
        Me.Panel1.TabIndex = 23
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.btnHelp)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnClose)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(615, 31)
        Me.FlowLayoutPanel1.TabIndex = 27
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(531, 3)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(81, 25)
        Me.btnHelp.TabIndex = 7
        Me.btnHelp.Text = "<&Hjælp>"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(444, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(81, 25)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "<&Luk>"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(0, 31)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(615, 22)
        Me.StatusBar1.TabIndex = 26
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 43)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(615, 335)
        Me.tabMain.TabIndex = 24
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lstUsers)
        Me.TabPage1.Controls.Add(Me.frameFront)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(607, 308)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'frameFront
        '
        Me.frameFront.BackColor = System.Drawing.SystemColors.Control
        Me.frameFront.Controls.Add(Me.btnDelete)
        Me.frameFront.Controls.Add(Me.btnImportUsers)
        Me.frameFront.Controls.Add(Me.btnEdit)
        Me.frameFront.Controls.Add(Me.btnNewUser)
        Me.frameFront.Controls.Add(Me.chkActive)
        Me.frameFront.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameFront.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.frameFront.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameFront.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameFront.Location = New System.Drawing.Point(3, 279)
        Me.frameFront.Name = "frameFront"
        Me.frameFront.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameFront.Size = New System.Drawing.Size(601, 26)
        Me.frameFront.TabIndex = 19
        Me.frameFront.Text = "Frame1"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelete.Location = New System.Drawing.Point(240, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelete.Size = New System.Drawing.Size(73, 25)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "&Slet"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnImportUsers
        '
        Me.btnImportUsers.BackColor = System.Drawing.SystemColors.Control
        Me.btnImportUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnImportUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportUsers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImportUsers.Location = New System.Drawing.Point(160, 0)
        Me.btnImportUsers.Name = "btnImportUsers"
        Me.btnImportUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnImportUsers.Size = New System.Drawing.Size(73, 25)
        Me.btnImportUsers.TabIndex = 3
        Me.btnImportUsers.Text = "&Importer..."
        Me.btnImportUsers.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        Me.btnEdit.BackColor = System.Drawing.SystemColors.Control
        Me.btnEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEdit.Location = New System.Drawing.Point(80, 0)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEdit.Size = New System.Drawing.Size(73, 25)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "<&Rediger>"
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'btnNewUser
        '
        Me.btnNewUser.BackColor = System.Drawing.SystemColors.Control
        Me.btnNewUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNewUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNewUser.Location = New System.Drawing.Point(0, 0)
        Me.btnNewUser.Name = "btnNewUser"
        Me.btnNewUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNewUser.Size = New System.Drawing.Size(73, 25)
        Me.btnNewUser.TabIndex = 1
        Me.btnNewUser.Text = "<&Ny>"
        Me.btnNewUser.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.BackColor = System.Drawing.SystemColors.Control
        Me.chkActive.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkActive.Enabled = False
        Me.chkActive.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkActive.Location = New System.Drawing.Point(336, 8)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkActive.Size = New System.Drawing.Size(73, 13)
        Me.chkActive.TabIndex = 5
        Me.chkActive.Text = "<&Aktiv>"
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lstProjects)
        Me.TabPage2.Controls.Add(Me.FlowLayoutPanel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(607, 308)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.btnProjectAccess)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 274)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(601, 31)
        Me.FlowLayoutPanel2.TabIndex = 14
        '
        'btnProjectAccess
        '
        Me.btnProjectAccess.BackColor = System.Drawing.SystemColors.Control
        Me.btnProjectAccess.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnProjectAccess.Enabled = False
        Me.btnProjectAccess.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProjectAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnProjectAccess.Location = New System.Drawing.Point(3, 3)
        Me.btnProjectAccess.Name = "btnProjectAccess"
        Me.btnProjectAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnProjectAccess.Size = New System.Drawing.Size(81, 25)
        Me.btnProjectAccess.TabIndex = 11
        Me.btnProjectAccess.Text = "<&Rediger>"
        Me.btnProjectAccess.UseVisualStyleBackColor = False
        '
        'lstProjects
        '
        Me.lstProjects.AllowDrop = True
        Me.lstProjects.AllowFileDrop = False
        Me.lstProjects.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.lstProjects.AutoUpdate = False
        Me.lstProjects.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lstProjects.ControlEnabled = True
        Me.lstProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProjects.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProjects.Location = New System.Drawing.Point(3, 3)
        Me.lstProjects.MultiSelect = True
        Me.lstProjects.Name = "lstProjects"
        Me.lstProjects.ReadOnly_Renamed = False
        Me.lstProjects.SelectedItem = Nothing
        Me.lstProjects.ShowBorder = True
        Me.lstProjects.Size = New System.Drawing.Size(601, 271)
        Me.lstProjects.TabIndex = 15
        '
        'frmDatabaseAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(615, 431)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTarget)
        Me.Controls.Add(Me.imgTarget)
        Me.Controls.Add(Me.Shape1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseAdmin"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Admin - Sikkerhed>"
        CType(Me.imgTarget, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.frameFront.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lstUsers As System.Windows.Forms.ListView
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents btnClose As System.Windows.Forms.Button
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents frameFront As System.Windows.Forms.Panel
    Public WithEvents btnDelete As System.Windows.Forms.Button
    Public WithEvents btnImportUsers As System.Windows.Forms.Button
    Public WithEvents btnEdit As System.Windows.Forms.Button
    Public WithEvents btnNewUser As System.Windows.Forms.Button
    Public WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents lstProjects As ObvaFen.ctlList
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Public WithEvents btnProjectAccess As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region
End Class
