<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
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
	Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents btnAbort As System.Windows.Forms.Button
	Public WithEvents btnRetry As System.Windows.Forms.Button
	Public WithEvents btnIgnore As System.Windows.Forms.Button
	Public WithEvents ctl3Dline1 As ctl3Dline
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessage))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnHelp = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
        Me.btnAbort = New System.Windows.Forms.Button
		Me.btnRetry = New System.Windows.Forms.Button
		Me.btnIgnore = New System.Windows.Forms.Button
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.ctl3Dline1 = New ctl3Dline
		Me.lblText = New System.Windows.Forms.RichTextBox
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.Enabled = False
		Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Location = New System.Drawing.Point(272, 116)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.Size = New System.Drawing.Size(81, 25)
		Me.btnHelp.TabIndex = 4
		Me.btnHelp.Text = "<&Hjælp>"
		Me.btnHelp.UseVisualStyleBackColor = False
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Location = New System.Drawing.Point(272, 116)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.Size = New System.Drawing.Size(81, 25)
		Me.btnOK.TabIndex = 3
		Me.btnOK.Text = "&OK"
		Me.btnOK.UseVisualStyleBackColor = False
		Me.btnAbort.BackColor = System.Drawing.SystemColors.Control
		Me.btnAbort.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnAbort.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAbort.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnAbort.Location = New System.Drawing.Point(184, 116)
		Me.btnAbort.Name = "btnAbort"
		Me.btnAbort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnAbort.Size = New System.Drawing.Size(81, 25)
		Me.btnAbort.TabIndex = 2
		Me.btnAbort.Text = "<&Luk>"
		Me.btnAbort.UseVisualStyleBackColor = False
		Me.btnRetry.BackColor = System.Drawing.SystemColors.Control
		Me.btnRetry.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnRetry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnRetry.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnRetry.Location = New System.Drawing.Point(96, 116)
		Me.btnRetry.Name = "btnRetry"
		Me.btnRetry.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnRetry.Size = New System.Drawing.Size(81, 25)
		Me.btnRetry.TabIndex = 1
		Me.btnRetry.Text = "<&Prøv igen>"
		Me.btnRetry.UseVisualStyleBackColor = False
		Me.btnRetry.Visible = False
		Me.btnIgnore.BackColor = System.Drawing.SystemColors.Control
		Me.btnIgnore.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnIgnore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnIgnore.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnIgnore.Location = New System.Drawing.Point(8, 116)
		Me.btnIgnore.Name = "btnIgnore"
		Me.btnIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnIgnore.Size = New System.Drawing.Size(81, 25)
		Me.btnIgnore.TabIndex = 0
		Me.btnIgnore.Text = "<&Ignorer>"
		Me.btnIgnore.UseVisualStyleBackColor = False
		Me.btnIgnore.Visible = False
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(8, 8)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.TabIndex = 7
		Me.Image1.TabStop = False
		Me.ctl3Dline1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctl3Dline1.Location = New System.Drawing.Point(0, 104)
		Me.ctl3Dline1.Name = "ctl3Dline1"
		Me.ctl3Dline1.Size = New System.Drawing.Size(369, 2)
		Me.ctl3Dline1.TabIndex = 5
		Me.lblText.Location = New System.Drawing.Point(55, 11)
		Me.lblText.Name = "lblText"
		Me.lblText.Size = New System.Drawing.Size(290, 81)
		Me.lblText.TabIndex = 8
		Me.lblText.Text = ""
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(369, 149)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.btnAbort)
		Me.Controls.Add(Me.btnRetry)
		Me.Controls.Add(Me.btnIgnore)
		Me.Controls.Add(Me.ctl3Dline1)
		Me.Controls.Add(Me.Image1)
		Me.Controls.Add(Me.lblText)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMessage"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "<Besked>"
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
    Friend WithEvents lblText As System.Windows.Forms.RichTextBox
#End Region 
End Class
