<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolderSelect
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
	Public WithEvents btnCreate As System.Windows.Forms.Button
	Public WithEvents txtNewFolder As System.Windows.Forms.TextBox
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents drv As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents folders As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents ctl3Dline1 As ctl3Dline
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFolderSelect))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.btnCreate = New System.Windows.Forms.Button
        Me.txtNewFolder = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.drv = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.folders = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.ctl3Dline1 = New ctl3Dline
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Vælg folder"
        Me.ClientSize = New System.Drawing.Size(289, 434)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Icon = CType(resources.GetObject("frmFolderSelect.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmFolderSelect"
        Me.btnCreate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCreate.Text = "&Opret"
        Me.btnCreate.Size = New System.Drawing.Size(81, 26)
        Me.btnCreate.Location = New System.Drawing.Point(200, 335)
        Me.btnCreate.TabIndex = 6
        Me.btnCreate.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreate.BackColor = System.Drawing.SystemColors.Control
        Me.btnCreate.CausesValidation = True
        Me.btnCreate.Enabled = True
        Me.btnCreate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCreate.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCreate.TabStop = True
        Me.btnCreate.Name = "btnCreate"
        Me.txtNewFolder.AutoSize = False
        Me.txtNewFolder.Size = New System.Drawing.Size(185, 21)
        Me.txtNewFolder.Location = New System.Drawing.Point(8, 336)
        Me.txtNewFolder.TabIndex = 5
        Me.txtNewFolder.Text = "Ny folder"
        Me.txtNewFolder.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewFolder.AcceptsReturn = True
        Me.txtNewFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNewFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtNewFolder.CausesValidation = True
        Me.txtNewFolder.Enabled = True
        Me.txtNewFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNewFolder.HideSelection = True
        Me.txtNewFolder.ReadOnly = False
        Me.txtNewFolder.MaxLength = 0
        Me.txtNewFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNewFolder.MultiLine = False
        Me.txtNewFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNewFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtNewFolder.TabStop = True
        Me.txtNewFolder.Visible = True
        Me.txtNewFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNewFolder.Name = "txtNewFolder"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.Text = "..."
        Me.AcceptButton = Me.btnOK
        Me.btnOK.Size = New System.Drawing.Size(81, 26)
        Me.btnOK.Location = New System.Drawing.Point(8, 392)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.CausesValidation = True
        Me.btnOK.Enabled = True
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.TabStop = True
        Me.btnOK.Name = "btnOK"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.btnCancel
        Me.btnCancel.Text = "..."
        Me.btnCancel.Size = New System.Drawing.Size(81, 26)
        Me.btnCancel.Location = New System.Drawing.Point(104, 392)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.CausesValidation = True
        Me.btnCancel.Enabled = True
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.TabStop = True
        Me.btnCancel.Name = "btnCancel"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelp.Text = "..."
        Me.btnHelp.Enabled = False
        Me.btnHelp.Size = New System.Drawing.Size(81, 26)
        Me.btnHelp.Location = New System.Drawing.Point(200, 392)
        Me.btnHelp.TabIndex = 9
        Me.btnHelp.Visible = False
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.CausesValidation = True
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.TabStop = True
        Me.btnHelp.Name = "btnHelp"
        Me.drv.Size = New System.Drawing.Size(273, 21)
        Me.drv.Location = New System.Drawing.Point(8, 288)
        Me.drv.TabIndex = 3
        Me.drv.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drv.BackColor = System.Drawing.SystemColors.Window
        Me.drv.CausesValidation = True
        Me.drv.Enabled = True
        Me.drv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.drv.Cursor = System.Windows.Forms.Cursors.Default
        Me.drv.TabStop = True
        Me.drv.Visible = True
        Me.drv.Name = "drv"
        Me.folders.Size = New System.Drawing.Size(273, 231)
        Me.folders.Location = New System.Drawing.Point(8, 32)
        Me.folders.TabIndex = 1
        Me.folders.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folders.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.folders.BackColor = System.Drawing.SystemColors.Window
        Me.folders.CausesValidation = True
        Me.folders.Enabled = True
        Me.folders.ForeColor = System.Drawing.SystemColors.WindowText
        Me.folders.Cursor = System.Windows.Forms.Cursors.Default
        Me.folders.TabStop = True
        Me.folders.Visible = True
        Me.folders.Name = "folders"
        Me.ctl3Dline1.Size = New System.Drawing.Size(289, 2)
        Me.ctl3Dline1.Location = New System.Drawing.Point(0, 376)
        Me.ctl3Dline1.Name = "ctl3Dline1"
        Me.Label3.Text = "&Ny folder"
        Me.Label3.Size = New System.Drawing.Size(137, 17)
        Me.Label3.Location = New System.Drawing.Point(8, 316)
        Me.Label3.TabIndex = 4
        Me.Label3.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Enabled = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.UseMnemonic = True
        Me.Label3.Visible = True
        Me.Label3.AutoSize = False
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label3.Name = "Label3"
        Me.Label2.Text = "Vælg &drev"
        Me.Label2.Size = New System.Drawing.Size(161, 17)
        Me.Label2.Location = New System.Drawing.Point(8, 268)
        Me.Label2.TabIndex = 2
        Me.Label2.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        Me.Label1.Text = "Vælg &folder"
        Me.Label1.Size = New System.Drawing.Size(161, 17)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.TabIndex = 0
        Me.Label1.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.Controls.Add(btnCreate)
        Me.Controls.Add(txtNewFolder)
        Me.Controls.Add(btnOK)
        Me.Controls.Add(btnCancel)
        Me.Controls.Add(btnHelp)
        Me.Controls.Add(drv)
        Me.Controls.Add(folders)
        Me.Controls.Add(ctl3Dline1)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
