<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectBackup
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
	Public WithEvents _ctlPercent_0 As System.Windows.Forms.ProgressBar
	Public WithEvents btnStart As System.Windows.Forms.Button
	Public WithEvents chkAutocad As System.Windows.Forms.CheckBox
	Public WithEvents cmbDestProjects As ctlNodeCombo
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents btnClose As System.Windows.Forms.Button
	Public WithEvents _ctlPercent_1 As System.Windows.Forms.ProgressBar
	Public WithEvents imgSearch As System.Windows.Forms.PictureBox
	Public WithEvents _lblStatusText_1 As System.Windows.Forms.Label
	Public WithEvents _lblStatusText_0 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblOrgProject As System.Windows.Forms.Label
	Public WithEvents lblHeader As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents ctlPercent As Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray
	Public WithEvents lblStatusText As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectBackup))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._ctlPercent_0 = New System.Windows.Forms.ProgressBar
        Me.btnStart = New System.Windows.Forms.Button
        Me.chkAutocad = New System.Windows.Forms.CheckBox
        Me.cmbDestProjects = New ObvaFen.ctlNodeCombo
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me._ctlPercent_1 = New System.Windows.Forms.ProgressBar
        Me.imgSearch = New System.Windows.Forms.PictureBox
        Me._lblStatusText_1 = New System.Windows.Forms.Label
        Me._lblStatusText_0 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblOrgProject = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.ctlPercent = New Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray(Me.components)
        Me.lblStatusText = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.imgSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStatusText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPercent
        '
        Me.ctlPercent.SetIndex(Me._ctlPercent_0, CType(0, Short))
        Me._ctlPercent_0.Location = New System.Drawing.Point(16, 192)
        Me._ctlPercent_0.Name = "_ctlPercent_0"
        Me._ctlPercent_0.Size = New System.Drawing.Size(428, 14)
        Me._ctlPercent_0.TabIndex = 11
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.SystemColors.Control
        Me.btnStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStart.Location = New System.Drawing.Point(188, 256)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStart.Size = New System.Drawing.Size(81, 25)
        Me.btnStart.TabIndex = 5
        Me.btnStart.Text = "&Start"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'chkAutocad
        '
        Me.chkAutocad.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutocad.Checked = True
        Me.chkAutocad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutocad.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutocad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutocad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutocad.Location = New System.Drawing.Point(16, 120)
        Me.chkAutocad.Name = "chkAutocad"
        Me.chkAutocad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutocad.Size = New System.Drawing.Size(277, 17)
        Me.chkAutocad.TabIndex = 2
        Me.chkAutocad.Text = "<&Medtag Autocad tegning ved kopiering>"
        Me.chkAutocad.UseVisualStyleBackColor = False
        '
        'cmbDestProjects
        '
        Me.cmbDestProjects.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDestProjects.Location = New System.Drawing.Point(13, 92)
        Me.cmbDestProjects.Name = "cmbDestProjects"
        Me.cmbDestProjects.ReadOnly_Renamed = True
        Me.cmbDestProjects.SelectedNode = Nothing
        Me.cmbDestProjects.Size = New System.Drawing.Size(432, 22)
        Me.cmbDestProjects.TabIndex = 1
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(364, 256)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(81, 25)
        Me.btnHelp.TabIndex = 7
        Me.btnHelp.Text = "&Hjælp"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(276, 256)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(81, 25)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Luk"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        '_ctlPercent_1
        '
        Me.ctlPercent.SetIndex(Me._ctlPercent_1, CType(1, Short))
        Me._ctlPercent_1.Location = New System.Drawing.Point(16, 224)
        Me._ctlPercent_1.Name = "_ctlPercent_1"
        Me._ctlPercent_1.Size = New System.Drawing.Size(428, 14)
        Me._ctlPercent_1.TabIndex = 12
        '
        'imgSearch
        '
        Me.imgSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgSearch.Image = CType(resources.GetObject("imgSearch.Image"), System.Drawing.Image)
        Me.imgSearch.Location = New System.Drawing.Point(165, 155)
        Me.imgSearch.Name = "imgSearch"
        Me.imgSearch.Size = New System.Drawing.Size(16, 16)
        Me.imgSearch.TabIndex = 13
        Me.imgSearch.TabStop = False
        Me.imgSearch.Visible = False
        '
        '_lblStatusText_1
        '
        Me._lblStatusText_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblStatusText_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblStatusText_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblStatusText_1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblStatusText.SetIndex(Me._lblStatusText_1, CType(1, Short))
        Me._lblStatusText_1.Location = New System.Drawing.Point(16, 208)
        Me._lblStatusText_1.Name = "_lblStatusText_1"
        Me._lblStatusText_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblStatusText_1.Size = New System.Drawing.Size(313, 17)
        Me._lblStatusText_1.TabIndex = 10
        '
        '_lblStatusText_0
        '
        Me._lblStatusText_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblStatusText_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblStatusText_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblStatusText_0.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblStatusText.SetIndex(Me._lblStatusText_0, CType(0, Short))
        Me._lblStatusText_0.Location = New System.Drawing.Point(16, 176)
        Me._lblStatusText_0.Name = "_lblStatusText_0"
        Me._lblStatusText_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblStatusText_0.Size = New System.Drawing.Size(289, 17)
        Me._lblStatusText_0.TabIndex = 4
        Me._lblStatusText_0.Text = "<Klik Start eller Luk>"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(137, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Status"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(145, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "<&Kopier data til>"
        '
        'lblOrgProject
        '
        Me.lblOrgProject.BackColor = System.Drawing.Color.Transparent
        Me.lblOrgProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOrgProject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgProject.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblOrgProject.Location = New System.Drawing.Point(54, 26)
        Me.lblOrgProject.Name = "lblOrgProject"
        Me.lblOrgProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrgProject.Size = New System.Drawing.Size(265, 20)
        Me.lblOrgProject.TabIndex = 8
        Me.lblOrgProject.Text = "Projekt"
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblHeader.Location = New System.Drawing.Point(53, 11)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeader.Size = New System.Drawing.Size(265, 15)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Backup"
        '
        'Image1
        '
        Me.Image1.BackColor = System.Drawing.Color.Transparent
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(16, 17)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(20, 20)
        Me.Image1.TabIndex = 14
        Me.Image1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Image1)
        Me.Panel1.Controls.Add(Me.lblHeader)
        Me.Panel1.Controls.Add(Me.lblOrgProject)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 60)
        Me.Panel1.TabIndex = 15
        '
        'frmProjectBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(460, 302)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me._ctlPercent_0)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.chkAutocad)
        Me.Controls.Add(Me.cmbDestProjects)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me._ctlPercent_1)
        Me.Controls.Add(Me.imgSearch)
        Me.Controls.Add(Me._lblStatusText_1)
        Me.Controls.Add(Me._lblStatusText_0)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjectBackup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup"
        CType(Me.imgSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStatusText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region 
End Class
