<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectAdmin

#Region " DESIGNER "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents barMain As System.Windows.Forms.StatusStrip
	Public WithEvents vSplit As ctlSplitterVer
	Public WithEvents btnAdd As System.Windows.Forms.Button
	Public WithEvents lstDatabaseUsers As System.Windows.Forms.ListView
	Public WithEvents btnRemove As System.Windows.Forms.Button
	Public WithEvents btnSave As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents cmbLevel As System.Windows.Forms.ComboBox
	Public WithEvents lblSecurityLevel As System.Windows.Forms.Label
	Public WithEvents frameButtons As System.Windows.Forms.Panel
	Public WithEvents lstProjectUsers As System.Windows.Forms.ListView
	Public WithEvents shpProject As System.Windows.Forms.Label
	Public WithEvents shpDatabase As System.Windows.Forms.Label
	Public WithEvents lblProjectUsers As System.Windows.Forms.Label
	Public WithEvents imgTarget As System.Windows.Forms.PictureBox
	Public WithEvents lblTarget As System.Windows.Forms.Label
	Public WithEvents lblDBUsers As System.Windows.Forms.Label
	Public WithEvents Shape1 As System.Windows.Forms.Panel

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProjectAdmin))
		components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.barMain = New System.Windows.Forms.StatusStrip
		Me.vSplit = New ObvaFen.ctlSplitterVer
		Me.btnAdd = New System.Windows.Forms.Button
		Me.lstDatabaseUsers = New System.Windows.Forms.ListView
		Me.frameButtons = New System.Windows.Forms.Panel
		Me.btnRemove = New System.Windows.Forms.Button
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnHelp = New System.Windows.Forms.Button
		Me.cmbLevel = New System.Windows.Forms.ComboBox
		Me.lblSecurityLevel = New System.Windows.Forms.Label
		Me.lstProjectUsers = New System.Windows.Forms.ListView
		Me.shpProject = New System.Windows.Forms.Label
		Me.shpDatabase = New System.Windows.Forms.Label
		Me.lblProjectUsers = New System.Windows.Forms.Label
		Me.imgTarget = New System.Windows.Forms.PictureBox
		Me.lblTarget = New System.Windows.Forms.Label
		Me.lblDBUsers = New System.Windows.Forms.Label
		Me.Shape1 = New System.Windows.Forms.Panel
		Me.frameButtons.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.Active = True
		'
		'Me
		'
		Me.Text = "<Admin - Project>"
		Me.ClientSize = New System.Drawing.Size(660, 455)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("frmProjectAdmin.Icon"), System.Drawing.Icon)
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MaximizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmProjectAdmin"
		'
		'barMain
		'
		Me.barMain.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.barMain.Size = New System.Drawing.Size(660, 18)
		Me.barMain.Location = New System.Drawing.Point(0, 437)
		Me.barMain.TabIndex = 10
		Me.barMain.Text = "Projekt administration"
		Me.barMain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.barMain.Name = "barMain"
		'
		'vSplit
		'
		Me.vSplit.Size = New System.Drawing.Size(5, 359)
		Me.vSplit.Location = New System.Drawing.Point(260, 64)
		Me.vSplit.Name = "vSplit"
		'
		'btnAdd
		'
		Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnAdd.Text = "<&Tilføj >>>"
		Me.btnAdd.Size = New System.Drawing.Size(79, 25)
		Me.btnAdd.Location = New System.Drawing.Point(179, 400)
		Me.btnAdd.TabIndex = 13
		Me.btnAdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAdd.BackColor = System.Drawing.SystemColors.Control
		Me.btnAdd.CausesValidation = True
		Me.btnAdd.Enabled = True
		Me.btnAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnAdd.TabStop = True
		Me.btnAdd.Name = "btnAdd"
		'
		'lstDatabaseUsers
		'
		Me.lstDatabaseUsers.Size = New System.Drawing.Size(251, 324)
		Me.lstDatabaseUsers.Location = New System.Drawing.Point(8, 64)
		Me.lstDatabaseUsers.TabIndex = 1
		Me.lstDatabaseUsers.View = System.Windows.Forms.View.Details
		Me.lstDatabaseUsers.LabelEdit = False
		Me.lstDatabaseUsers.MultiSelect = True
		Me.lstDatabaseUsers.LabelWrap = True
		Me.lstDatabaseUsers.HideSelection = False
		Me.lstDatabaseUsers.FullRowSelect = True
		Me.lstDatabaseUsers.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstDatabaseUsers.BackColor = System.Drawing.SystemColors.Window
		Me.lstDatabaseUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstDatabaseUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lstDatabaseUsers.Name = "lstDatabaseUsers"
		'
		'frameButtons
		'
		Me.frameButtons.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.frameButtons.Text = "Frame1"
		Me.frameButtons.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameButtons.Size = New System.Drawing.Size(374, 59)
		Me.frameButtons.Location = New System.Drawing.Point(272, 368)
		Me.frameButtons.TabIndex = 4
		Me.frameButtons.BackColor = System.Drawing.SystemColors.Control
		Me.frameButtons.Enabled = True
		Me.frameButtons.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameButtons.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameButtons.Visible = True
		Me.frameButtons.Name = "frameButtons"
		'
		'btnRemove
		'
		Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnRemove.Text = "<<< &Fjern>"
		Me.btnRemove.Size = New System.Drawing.Size(87, 25)
		Me.btnRemove.Location = New System.Drawing.Point(0, 32)
		Me.btnRemove.TabIndex = 12
		Me.btnRemove.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnRemove.BackColor = System.Drawing.SystemColors.Control
		Me.btnRemove.CausesValidation = True
		Me.btnRemove.Enabled = True
		Me.btnRemove.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnRemove.TabStop = True
		Me.btnRemove.Name = "btnRemove"
		'
		'btnSave
		'
		Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnSave.Text = "<&Gem>"

		Me.AcceptButton = Me.btnSave
		Me.btnSave.Size = New System.Drawing.Size(78, 25)
		Me.btnSave.Location = New System.Drawing.Point(120, 32)
		Me.btnSave.TabIndex = 6
		Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.CausesValidation = True
		Me.btnSave.Enabled = True
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSave.TabStop = True
		Me.btnSave.Name = "btnSave"
		'
		'btnCancel
		'
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter

		Me.CancelButton = Me.btnCancel
		Me.btnCancel.Text = "<&Annuller>"
		Me.btnCancel.Size = New System.Drawing.Size(78, 25)
		Me.btnCancel.Location = New System.Drawing.Point(208, 32)
		Me.btnCancel.TabIndex = 7
		Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.CausesValidation = True
		Me.btnCancel.Enabled = True
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.TabStop = True
		Me.btnCancel.Name = "btnCancel"
		'
		'btnHelp
		'
		Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnHelp.Text = "<&Hjælp>"
		Me.btnHelp.Size = New System.Drawing.Size(78, 25)
		Me.btnHelp.Location = New System.Drawing.Point(296, 32)
		Me.btnHelp.TabIndex = 8
		Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.CausesValidation = True
		Me.btnHelp.Enabled = True
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.TabStop = True
		Me.btnHelp.Name = "btnHelp"
		'
		'cmbLevel
		'
		Me.cmbLevel.Enabled = False
		Me.cmbLevel.Size = New System.Drawing.Size(253, 21)
		Me.cmbLevel.Location = New System.Drawing.Point(120, 0)
		Me.cmbLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLevel.TabIndex = 5
		Me.cmbLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLevel.BackColor = System.Drawing.SystemColors.Window
		Me.cmbLevel.CausesValidation = True
		Me.cmbLevel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbLevel.IntegralHeight = True
		Me.cmbLevel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbLevel.Sorted = False
		Me.cmbLevel.TabStop = True
		Me.cmbLevel.Visible = True
		Me.cmbLevel.Name = "cmbLevel"
		'
		'lblSecurityLevel
		'
		Me.lblSecurityLevel.Text = "<&Sikkerhedsniveau>"
		Me.lblSecurityLevel.Size = New System.Drawing.Size(126, 17)
		Me.lblSecurityLevel.Location = New System.Drawing.Point(1, 4)
		Me.lblSecurityLevel.TabIndex = 11
		Me.lblSecurityLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSecurityLevel.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblSecurityLevel.BackColor = System.Drawing.SystemColors.Control
		Me.lblSecurityLevel.Enabled = True
		Me.lblSecurityLevel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSecurityLevel.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSecurityLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSecurityLevel.UseMnemonic = True
		Me.lblSecurityLevel.Visible = True
		Me.lblSecurityLevel.AutoSize = False
		Me.lblSecurityLevel.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblSecurityLevel.Name = "lblSecurityLevel"
		'
		'lstProjectUsers
		'
		Me.lstProjectUsers.Size = New System.Drawing.Size(387, 300)
		Me.lstProjectUsers.Location = New System.Drawing.Point(266, 64)
		Me.lstProjectUsers.TabIndex = 3
		Me.lstProjectUsers.View = System.Windows.Forms.View.Details
		Me.lstProjectUsers.LabelEdit = False
		Me.lstProjectUsers.MultiSelect = True
		Me.lstProjectUsers.LabelWrap = True
		Me.lstProjectUsers.HideSelection = False
		Me.lstProjectUsers.FullRowSelect = True
		Me.lstProjectUsers.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstProjectUsers.BackColor = System.Drawing.SystemColors.Window
		Me.lstProjectUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstProjectUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lstProjectUsers.Name = "lstProjectUsers"
		'
		'shpProject
		'
		Me.shpProject.Size = New System.Drawing.Size(389, 302)
		Me.shpProject.Location = New System.Drawing.Point(265, 63)
		Me.shpProject.BackColor = System.Drawing.Color.Transparent
		Me.shpProject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.shpProject.Visible = True
		Me.shpProject.Name = "shpProject"
		'
		'shpDatabase
		'
		Me.shpDatabase.Size = New System.Drawing.Size(253, 326)
		Me.shpDatabase.Location = New System.Drawing.Point(7, 63)
		Me.shpDatabase.BackColor = System.Drawing.Color.Transparent
		Me.shpDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.shpDatabase.Visible = True
		Me.shpDatabase.Name = "shpDatabase"
		'
		'lblProjectUsers
		'
		Me.lblProjectUsers.Text = "<Tilmeldte brugere>"
		Me.lblProjectUsers.Size = New System.Drawing.Size(145, 16)
		Me.lblProjectUsers.Location = New System.Drawing.Point(263, 46)
		Me.lblProjectUsers.TabIndex = 2
		Me.lblProjectUsers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProjectUsers.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblProjectUsers.BackColor = System.Drawing.SystemColors.Control
		Me.lblProjectUsers.Enabled = True
		Me.lblProjectUsers.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProjectUsers.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProjectUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProjectUsers.UseMnemonic = True
		Me.lblProjectUsers.Visible = True
		Me.lblProjectUsers.AutoSize = False
		Me.lblProjectUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblProjectUsers.Name = "lblProjectUsers"
		'
		'imgTarget
		'
		Me.imgTarget.Size = New System.Drawing.Size(32, 32)
		Me.imgTarget.Location = New System.Drawing.Point(8, 5)
		Me.imgTarget.Enabled = True
		Me.imgTarget.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgTarget.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.imgTarget.Visible = True
		Me.imgTarget.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.imgTarget.Name = "imgTarget"
		'
		'lblTarget
		'
		Me.lblTarget.Text = "..."
		Me.lblTarget.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTarget.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblTarget.Size = New System.Drawing.Size(569, 24)
		Me.lblTarget.Location = New System.Drawing.Point(58, 14)
		Me.lblTarget.TabIndex = 9
		Me.lblTarget.UseMnemonic = False
		Me.lblTarget.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblTarget.BackColor = System.Drawing.Color.Transparent
		Me.lblTarget.Enabled = True
		Me.lblTarget.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTarget.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTarget.Visible = True
		Me.lblTarget.AutoSize = False
		Me.lblTarget.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblTarget.Name = "lblTarget"
		'
		'lblDBUsers
		'
		Me.lblDBUsers.Text = "<&Tilgængelige brugere>"
		Me.lblDBUsers.Size = New System.Drawing.Size(193, 17)
		Me.lblDBUsers.Location = New System.Drawing.Point(8, 46)
		Me.lblDBUsers.TabIndex = 0
		Me.lblDBUsers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDBUsers.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblDBUsers.BackColor = System.Drawing.SystemColors.Control
		Me.lblDBUsers.Enabled = True
		Me.lblDBUsers.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDBUsers.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDBUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDBUsers.UseMnemonic = True
		Me.lblDBUsers.Visible = True
		Me.lblDBUsers.AutoSize = False
		Me.lblDBUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblDBUsers.Name = "lblDBUsers"
		'
		'Shape1
		'
		Me.Shape1.Controls.Add(Me.imgTarget)
		Me.Shape1.Controls.Add(Me.lblTarget)
		Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Shape1.Size = New System.Drawing.Size(665, 47)
		Me.Shape1.Location = New System.Drawing.Point(-3, -2)
		Me.Shape1.Visible = True
		Me.Shape1.Name = "Shape1"
		'
		'frmProjectAdmin
		'
		Me.Controls.Add(Me.barMain)
		Me.Controls.Add(Me.vSplit)
		Me.Controls.Add(Me.btnAdd)
		Me.Controls.Add(Me.lstDatabaseUsers)
		Me.Controls.Add(Me.frameButtons)
		Me.Controls.Add(Me.lstProjectUsers)
		Me.Controls.Add(Me.shpProject)
		Me.Controls.Add(Me.shpDatabase)
		Me.Controls.Add(Me.lblProjectUsers)
		Me.Controls.Add(Me.lblDBUsers)
		Me.Controls.Add(Me.Shape1)
		Me.frameButtons.Controls.Add(Me.btnRemove)
		Me.frameButtons.Controls.Add(Me.btnSave)
		Me.frameButtons.Controls.Add(Me.btnCancel)
		Me.frameButtons.Controls.Add(Me.btnHelp)
		Me.frameButtons.Controls.Add(Me.cmbLevel)
		Me.frameButtons.Controls.Add(Me.lblSecurityLevel)
		Me.frameButtons.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region

End Class
