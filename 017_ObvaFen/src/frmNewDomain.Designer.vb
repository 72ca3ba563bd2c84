<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNewDomain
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
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents txtDomain As System.Windows.Forms.TextBox
	Public WithEvents lblDomainName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewDomain))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
		Me.txtDomain = New System.Windows.Forms.TextBox
		Me.lblDomainName = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Nyt domæne"
		Me.ClientSize = New System.Drawing.Size(297, 107)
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
		Me.Name = "frmNewDomain"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.btnCancel
		Me.btnCancel.Text = "Annuller"
		Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.Size = New System.Drawing.Size(73, 25)
		Me.btnCancel.Location = New System.Drawing.Point(208, 64)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.CausesValidation = True
		Me.btnCancel.Enabled = True
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.TabStop = True
		Me.btnCancel.Name = "btnCancel"
		Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnOK.Text = "OK"
		Me.AcceptButton = Me.btnOK
		Me.btnOK.Enabled = False
		Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.Size = New System.Drawing.Size(73, 25)
		Me.btnOK.Location = New System.Drawing.Point(128, 64)
		Me.btnOK.TabIndex = 2
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.CausesValidation = True
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.TabStop = True
		Me.btnOK.Name = "btnOK"
		Me.txtDomain.AutoSize = False
		Me.txtDomain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDomain.Size = New System.Drawing.Size(265, 21)
		Me.txtDomain.Location = New System.Drawing.Point(14, 28)
		Me.txtDomain.TabIndex = 1
		Me.txtDomain.AcceptsReturn = True
		Me.txtDomain.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtDomain.BackColor = System.Drawing.SystemColors.Window
		Me.txtDomain.CausesValidation = True
		Me.txtDomain.Enabled = True
		Me.txtDomain.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDomain.HideSelection = True
		Me.txtDomain.ReadOnly = False
		Me.txtDomain.MaxLength = 0
		Me.txtDomain.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDomain.Multiline = False
		Me.txtDomain.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDomain.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtDomain.TabStop = True
		Me.txtDomain.Visible = True
		Me.txtDomain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtDomain.Name = "txtDomain"
		Me.lblDomainName.Text = "Domæne navn"
		Me.lblDomainName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDomainName.Size = New System.Drawing.Size(129, 17)
		Me.lblDomainName.Location = New System.Drawing.Point(14, 12)
		Me.lblDomainName.TabIndex = 0
		Me.lblDomainName.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblDomainName.BackColor = System.Drawing.SystemColors.Control
		Me.lblDomainName.Enabled = True
		Me.lblDomainName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDomainName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDomainName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDomainName.UseMnemonic = True
		Me.lblDomainName.Visible = True
		Me.lblDomainName.AutoSize = False
		Me.lblDomainName.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblDomainName.Name = "lblDomainName"
		Me.Controls.Add(btnCancel)
		Me.Controls.Add(btnOK)
		Me.Controls.Add(txtDomain)
		Me.Controls.Add(lblDomainName)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
