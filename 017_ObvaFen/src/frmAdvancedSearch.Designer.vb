<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAdvancedSearch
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
	Public WithEvents ctlSplitterVer1 As ObvaFen.ctlSplitterVer
	Public WithEvents ctlSearchPanel As ObvaFen.ctlSearchPanel
	Public WithEvents ctlResult As ObvaFen.ctlResult
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents btnClose As System.Windows.Forms.Button
	Public WithEvents btnAdd As System.Windows.Forms.Button
	Public WithEvents frameButtons As System.Windows.Forms.Panel
	Public WithEvents ctl3Dline As ObvaFen.ctl3Dline
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdvancedSearch))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ctlSplitterVer1 = New ObvaFen.ctlSplitterVer
		Me.ctlSearchPanel = New ObvaFen.ctlSearchPanel
		Me.ctlResult = New ObvaFen.ctlResult
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.frameButtons = New System.Windows.Forms.Panel
		Me.btnHelp = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.btnAdd = New System.Windows.Forms.Button
		Me.ctl3Dline = New ObvaFen.ctl3Dline
		Me.StatusBar1.SuspendLayout()
		Me.frameButtons.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.Text = "<Tilføj til liste>"
		Me.ClientSize = New System.Drawing.Size(679, 612)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Icon = CType(resources.GetObject("frmAdvancedSearch.Icon"), System.Drawing.Icon)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmAdvancedSearch"
		Me.ctlSplitterVer1.Size = New System.Drawing.Size(6, 433)
		Me.ctlSplitterVer1.Location = New System.Drawing.Point(229, - 3)
		Me.ctlSplitterVer1.Name = "ctlSplitterVer1"
		Me.ctlSearchPanel.Size = New System.Drawing.Size(229, 427)
		Me.ctlSearchPanel.Location = New System.Drawing.Point(0, 0)
		Me.ctlSearchPanel.TabIndex = 0
		Me.ctlSearchPanel.Name = "ctlSearchPanel"
		Me.ctlResult.Size = New System.Drawing.Size(390, 428)
		Me.ctlResult.Location = New System.Drawing.Point(235, 0)
		Me.ctlResult.TabIndex = 1
		Me.ctlResult.Name = "ctlResult"
		Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.StatusBar1.Size = New System.Drawing.Size(679, 18)
		Me.StatusBar1.Location = New System.Drawing.Point(0, 594)
		Me.StatusBar1.TabIndex = 6
		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Name = "StatusBar1"
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 18)
		Me._StatusBar1_Panel1.AutoSize = False
		Me.frameButtons.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.frameButtons.Size = New System.Drawing.Size(267, 31)
		Me.frameButtons.Location = New System.Drawing.Point(360, 440)
		Me.frameButtons.TabIndex = 5
		Me.frameButtons.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameButtons.BackColor = System.Drawing.SystemColors.Control
		Me.frameButtons.Enabled = True
		Me.frameButtons.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameButtons.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameButtons.Visible = True
		Me.frameButtons.Name = "frameButtons"
		Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnHelp.Text = "<&Hjælp>"
		Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHelp.Size = New System.Drawing.Size(81, 26)
		Me.btnHelp.Location = New System.Drawing.Point(184, 0)
		Me.btnHelp.TabIndex = 4
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.CausesValidation = True
		Me.btnHelp.Enabled = True
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.TabStop = True
		Me.btnHelp.Name = "btnHelp"
		Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.btnClose
		Me.btnClose.Text = "<&Luk>"
		Me.btnClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.Size = New System.Drawing.Size(81, 26)
		Me.btnClose.Location = New System.Drawing.Point(96, 0)
		Me.btnClose.TabIndex = 3
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.CausesValidation = True
		Me.btnClose.Enabled = True
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.TabStop = True
		Me.btnClose.Name = "btnClose"
		Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnAdd.Text = "<&Tilføj >>>"
		Me.AcceptButton = Me.btnAdd
		Me.btnAdd.Enabled = False
		Me.btnAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAdd.Size = New System.Drawing.Size(89, 26)
		Me.btnAdd.Location = New System.Drawing.Point(0, 0)
		Me.btnAdd.TabIndex = 2
		Me.btnAdd.BackColor = System.Drawing.SystemColors.Control
		Me.btnAdd.CausesValidation = True
		Me.btnAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnAdd.TabStop = True
		Me.btnAdd.Name = "btnAdd"
		Me.ctl3Dline.Size = New System.Drawing.Size(625, 2)
		Me.ctl3Dline.Location = New System.Drawing.Point(0, 432)
		Me.ctl3Dline.Name = "ctl3Dline"
		Me.Controls.Add(ctlSplitterVer1)
		Me.Controls.Add(ctlSearchPanel)
		Me.Controls.Add(ctlResult)
		Me.Controls.Add(StatusBar1)
		Me.Controls.Add(frameButtons)
		Me.Controls.Add(ctl3Dline)
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.frameButtons.Controls.Add(btnHelp)
        Me.frameButtons.Controls.Add(btnClose)
        Me.frameButtons.Controls.Add(btnAdd)
        Me.StatusBar1.ResumeLayout(False)
        Me.frameButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region 
End Class
