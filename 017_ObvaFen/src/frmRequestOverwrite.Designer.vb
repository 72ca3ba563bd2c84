<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRequestOverwrite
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
  Public WithEvents btnHelp As System.Windows.Forms.Button
  Public WithEvents btnNo As System.Windows.Forms.Button
  Public WithEvents btnYes As System.Windows.Forms.Button
  Public WithEvents chkDontAsk As System.Windows.Forms.CheckBox
  Public WithEvents lblQuestion As System.Windows.Forms.Label
  Public WithEvents lblName As System.Windows.Forms.Label
  Public WithEvents lblChangedDate As System.Windows.Forms.Label
  Public WithEvents lblNameHeader As System.Windows.Forms.Label
  Public WithEvents lblChangedDateHeader As System.Windows.Forms.Label
  Public WithEvents Image1 As System.Windows.Forms.PictureBox
  'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRequestOverwrite))
    Me.components = New System.ComponentModel.Container()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
    Me.btnHelp = New System.Windows.Forms.Button
    Me.btnNo = New System.Windows.Forms.Button
    Me.btnYes = New System.Windows.Forms.Button
    Me.chkDontAsk = New System.Windows.Forms.CheckBox
    Me.lblQuestion = New System.Windows.Forms.Label
    Me.lblName = New System.Windows.Forms.Label
    Me.lblChangedDate = New System.Windows.Forms.Label
    Me.lblNameHeader = New System.Windows.Forms.Label
    Me.lblChangedDateHeader = New System.Windows.Forms.Label
    Me.Image1 = New System.Windows.Forms.PictureBox
    Me.SuspendLayout()
    Me.ToolTip1.Active = True
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Text = "<Overskrive?>"
    Me.ClientSize = New System.Drawing.Size(334, 207)
    Me.Location = New System.Drawing.Point(3, 22)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ControlBox = True
    Me.Enabled = True
    Me.KeyPreview = False
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.HelpButton = False
    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
    Me.Name = "frmRequestOverwrite"
    Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.btnHelp.Text = "<&Hjælp>"
    Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnHelp.Size = New System.Drawing.Size(81, 25)
    Me.btnHelp.Location = New System.Drawing.Point(237, 147)
    Me.btnHelp.TabIndex = 7
    Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
    Me.btnHelp.CausesValidation = True
    Me.btnHelp.Enabled = True
    Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnHelp.TabStop = True
    Me.btnHelp.Name = "btnHelp"
    Me.btnNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.CancelButton = Me.btnNo
    Me.btnNo.Text = "<&Nej>"
    Me.AcceptButton = Me.btnNo
    Me.btnNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnNo.Size = New System.Drawing.Size(81, 25)
    Me.btnNo.Location = New System.Drawing.Point(149, 147)
    Me.btnNo.TabIndex = 6
    Me.btnNo.BackColor = System.Drawing.SystemColors.Control
    Me.btnNo.CausesValidation = True
    Me.btnNo.Enabled = True
    Me.btnNo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnNo.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnNo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnNo.TabStop = True
    Me.btnNo.Name = "btnNo"
    Me.btnYes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.btnYes.Text = "<&Ja>"
    Me.btnYes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnYes.Size = New System.Drawing.Size(81, 25)
    Me.btnYes.Location = New System.Drawing.Point(61, 147)
    Me.btnYes.TabIndex = 5
    Me.btnYes.BackColor = System.Drawing.SystemColors.Control
    Me.btnYes.CausesValidation = True
    Me.btnYes.Enabled = True
    Me.btnYes.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnYes.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnYes.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnYes.TabStop = True
    Me.btnYes.Name = "btnYes"
    Me.chkDontAsk.Text = "<Brug samme svar på de øvrige>"
    Me.chkDontAsk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkDontAsk.Size = New System.Drawing.Size(266, 17)
    Me.chkDontAsk.Location = New System.Drawing.Point(63, 180)
    Me.chkDontAsk.TabIndex = 8
    Me.chkDontAsk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.chkDontAsk.FlatStyle = System.Windows.Forms.FlatStyle.Standard
    Me.chkDontAsk.BackColor = System.Drawing.SystemColors.Control
    Me.chkDontAsk.CausesValidation = True
    Me.chkDontAsk.Enabled = True
    Me.chkDontAsk.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkDontAsk.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkDontAsk.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkDontAsk.Appearance = System.Windows.Forms.Appearance.Normal
    Me.chkDontAsk.TabStop = True
    Me.chkDontAsk.CheckState = System.Windows.Forms.CheckState.Unchecked
    Me.chkDontAsk.Visible = True
    Me.chkDontAsk.Name = "chkDontAsk"
    Me.lblQuestion.Text = "<Ønsker du at overskrive denne?>"
    Me.lblQuestion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblQuestion.Size = New System.Drawing.Size(249, 19)
    Me.lblQuestion.Location = New System.Drawing.Point(63, 127)
    Me.lblQuestion.TabIndex = 4
    Me.lblQuestion.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.lblQuestion.BackColor = System.Drawing.SystemColors.Control
    Me.lblQuestion.Enabled = True
    Me.lblQuestion.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblQuestion.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblQuestion.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblQuestion.UseMnemonic = True
    Me.lblQuestion.Visible = True
    Me.lblQuestion.AutoSize = False
    Me.lblQuestion.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lblQuestion.Name = "lblQuestion"
    Me.lblName.Text = "<>"
    Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblName.ForeColor = System.Drawing.SystemColors.Highlight
    Me.lblName.Size = New System.Drawing.Size(267, 29)
    Me.lblName.Location = New System.Drawing.Point(64, 32)
    Me.lblName.TabIndex = 1
    Me.lblName.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.lblName.BackColor = System.Drawing.SystemColors.Control
    Me.lblName.Enabled = True
    Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblName.UseMnemonic = True
    Me.lblName.Visible = True
    Me.lblName.AutoSize = False
    Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lblName.Name = "lblName"
    Me.lblChangedDate.Text = "<>"
    Me.lblChangedDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblChangedDate.ForeColor = System.Drawing.SystemColors.Highlight
    Me.lblChangedDate.Size = New System.Drawing.Size(266, 44)
    Me.lblChangedDate.Location = New System.Drawing.Point(64, 78)
    Me.lblChangedDate.TabIndex = 3
    Me.lblChangedDate.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.lblChangedDate.BackColor = System.Drawing.SystemColors.Control
    Me.lblChangedDate.Enabled = True
    Me.lblChangedDate.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblChangedDate.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblChangedDate.UseMnemonic = True
    Me.lblChangedDate.Visible = True
    Me.lblChangedDate.AutoSize = False
    Me.lblChangedDate.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lblChangedDate.Name = "lblChangedDate"
    Me.lblNameHeader.Text = "<Navn>"
    Me.lblNameHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblNameHeader.Size = New System.Drawing.Size(241, 17)
    Me.lblNameHeader.Location = New System.Drawing.Point(64, 16)
    Me.lblNameHeader.TabIndex = 0
    Me.lblNameHeader.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.lblNameHeader.BackColor = System.Drawing.SystemColors.Control
    Me.lblNameHeader.Enabled = True
    Me.lblNameHeader.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblNameHeader.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblNameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblNameHeader.UseMnemonic = True
    Me.lblNameHeader.Visible = True
    Me.lblNameHeader.AutoSize = False
    Me.lblNameHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lblNameHeader.Name = "lblNameHeader"
    Me.lblChangedDateHeader.Text = "<Sidst ændret>"
    Me.lblChangedDateHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblChangedDateHeader.Size = New System.Drawing.Size(241, 17)
    Me.lblChangedDateHeader.Location = New System.Drawing.Point(64, 62)
    Me.lblChangedDateHeader.TabIndex = 2
    Me.lblChangedDateHeader.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.lblChangedDateHeader.BackColor = System.Drawing.SystemColors.Control
    Me.lblChangedDateHeader.Enabled = True
    Me.lblChangedDateHeader.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblChangedDateHeader.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblChangedDateHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblChangedDateHeader.UseMnemonic = True
    Me.lblChangedDateHeader.Visible = True
    Me.lblChangedDateHeader.AutoSize = False
    Me.lblChangedDateHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lblChangedDateHeader.Name = "lblChangedDateHeader"
    Me.Image1.Size = New System.Drawing.Size(32, 32)
    Me.Image1.Location = New System.Drawing.Point(11, 14)
    Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
    Me.Image1.Enabled = True
    Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
    Me.Image1.Visible = True
    Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Image1.Name = "Image1"
    Me.Controls.Add(btnHelp)
    Me.Controls.Add(btnNo)
    Me.Controls.Add(btnYes)
    Me.Controls.Add(chkDontAsk)
    Me.Controls.Add(lblQuestion)
    Me.Controls.Add(lblName)
    Me.Controls.Add(lblChangedDate)
    Me.Controls.Add(lblNameHeader)
    Me.Controls.Add(lblChangedDateHeader)
    Me.Controls.Add(Image1)
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region 
End Class
