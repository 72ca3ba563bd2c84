<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeriousCheck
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
	Public WithEvents txtOOPS As ctlTextBox
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lblWarning As System.Windows.Forms.Label
	Public WithEvents lblMessage As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSeriousCheck))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtOOPS = New ObvaFen.ctlTextBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmSeriousCheck
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "<Verificer sletning>"
        Me.ClientSize = New System.Drawing.Size(305, 210)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmSeriousCheck"
        '
        'txtOOPS
        '
        Me.txtOOPS.Size = New System.Drawing.Size(105, 18)
        Me.txtOOPS.Location = New System.Drawing.Point(56, 128)
        Me.txtOOPS.TabIndex = 2
        Me.txtOOPS.Name = "txtOOPS"
        '
        'btnHelp
        '
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelp.Text = "<&Hjælp>"
        Me.btnHelp.Enabled = False
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Size = New System.Drawing.Size(73, 25)
        Me.btnHelp.Location = New System.Drawing.Point(216, 168)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.Visible = False
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.CausesValidation = True
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.TabStop = True
        Me.btnHelp.Name = "btnHelp"
        '
        'btnCancel
        '
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.btnCancel
        Me.btnCancel.Text = "<&Annuller>"
        Me.AcceptButton = Me.btnCancel
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Size = New System.Drawing.Size(73, 25)
        Me.btnCancel.Location = New System.Drawing.Point(136, 168)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.CausesValidation = True
        Me.btnCancel.Enabled = True
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.TabStop = True
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.Text = "<&OK>"
        Me.btnOK.Enabled = False
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Size = New System.Drawing.Size(73, 25)
        Me.btnOK.Location = New System.Drawing.Point(56, 168)
        Me.btnOK.TabIndex = 3
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.CausesValidation = True
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.TabStop = True
        Me.btnOK.Name = "btnOK"
        '
        'Image1
        '
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.Location = New System.Drawing.Point(8, 16)
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Enabled = True
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.Image1.Visible = True
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Image1.Name = "Image1"
        '
        'lblWarning
        '
        Me.lblWarning.Text = "<Verificér sletning af projekt ved at skrive ""OOPS"" i tekstboksen nedenunder. Al" & _
            "le data i projektet vil blive slettet !>"
        Me.lblWarning.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.Size = New System.Drawing.Size(225, 57)
        Me.lblWarning.Location = New System.Drawing.Point(56, 56)
        Me.lblWarning.TabIndex = 1
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblWarning.BackColor = System.Drawing.SystemColors.Control
        Me.lblWarning.Enabled = True
        Me.lblWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWarning.UseMnemonic = True
        Me.lblWarning.Visible = True
        Me.lblWarning.AutoSize = False
        Me.lblWarning.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblWarning.Name = "lblWarning"
        '
        'lblMessage
        '
        Me.lblMessage.Text = "Label1"
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Size = New System.Drawing.Size(225, 33)
        Me.lblMessage.Location = New System.Drawing.Point(56, 16)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.Enabled = True
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMessage.UseMnemonic = True
        Me.lblMessage.Visible = True
        Me.lblMessage.AutoSize = False
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblMessage.Name = "lblMessage"
        Me.Controls.Add(txtOOPS)
        Me.Controls.Add(btnHelp)
        Me.Controls.Add(btnCancel)
        Me.Controls.Add(btnOK)
        Me.Controls.Add(Image1)
        Me.Controls.Add(lblWarning)
        Me.Controls.Add(lblMessage)
        Me.ResumeLayout(False)
        Me.PerformLayout()
	End Sub
#End Region
End Class
