<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNew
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
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents frameButtons As System.Windows.Forms.Panel
	Public WithEvents lstNew As ObvaFen.ctlNewList
	Public WithEvents lblStatusBar As System.Windows.Forms.Label
	Public WithEvents lblName As System.Windows.Forms.Label
	Public WithEvents lblDescription As System.Windows.Forms.Label
	Public WithEvents shpBkg As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.frameButtons = New System.Windows.Forms.Panel
    Me.btnOK = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.btnHelp = New System.Windows.Forms.Button
    Me.lstNew = New ObvaFen.ctlNewList
    Me.lblStatusBar = New System.Windows.Forms.Label
    Me.lblName = New System.Windows.Forms.Label
    Me.lblDescription = New System.Windows.Forms.Label
    Me.shpBkg = New System.Windows.Forms.Label
    Me.frameButtons.SuspendLayout()
    Me.SuspendLayout()
    '
    'frameButtons
    '
    Me.frameButtons.BackColor = System.Drawing.SystemColors.Control
    Me.frameButtons.Controls.Add(Me.btnOK)
    Me.frameButtons.Controls.Add(Me.btnCancel)
    Me.frameButtons.Controls.Add(Me.btnHelp)
    Me.frameButtons.Cursor = System.Windows.Forms.Cursors.Default
    Me.frameButtons.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.frameButtons.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frameButtons.Location = New System.Drawing.Point(456, 8)
    Me.frameButtons.Name = "frameButtons"
    Me.frameButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.frameButtons.Size = New System.Drawing.Size(96, 121)
    Me.frameButtons.TabIndex = 1
    Me.frameButtons.Text = "frameButtons"
    '
    'btnOK
    '
    Me.btnOK.BackColor = System.Drawing.SystemColors.Control
    Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnOK.Enabled = False
    Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnOK.Location = New System.Drawing.Point(1, 0)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnOK.Size = New System.Drawing.Size(73, 27)
    Me.btnOK.TabIndex = 2
    Me.btnOK.Text = "<&Opret>"
    Me.btnOK.UseVisualStyleBackColor = False
    '
    'btnCancel
    '
    Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
    Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnCancel.Location = New System.Drawing.Point(1, 32)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnCancel.Size = New System.Drawing.Size(73, 27)
    Me.btnCancel.TabIndex = 3
    Me.btnCancel.Text = "<&Luk>"
    Me.btnCancel.UseVisualStyleBackColor = False
    '
    'btnHelp
    '
    Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
    Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnHelp.Location = New System.Drawing.Point(1, 87)
    Me.btnHelp.Name = "btnHelp"
    Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnHelp.Size = New System.Drawing.Size(73, 27)
    Me.btnHelp.TabIndex = 4
    Me.btnHelp.Text = "<&Hjælp>"
    Me.btnHelp.UseVisualStyleBackColor = False
    '
    'lstNew
    '
    Me.lstNew.BackColor = System.Drawing.SystemColors.ControlDark
    Me.lstNew.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lstNew.Location = New System.Drawing.Point(160, 8)
    Me.lstNew.Name = "lstNew"
    Me.lstNew.Size = New System.Drawing.Size(281, 217)
    Me.lstNew.TabIndex = 0
    '
    'lblStatusBar
    '
    Me.lblStatusBar.BackColor = System.Drawing.SystemColors.Control
    Me.lblStatusBar.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblStatusBar.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblStatusBar.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblStatusBar.Location = New System.Drawing.Point(8, 336)
    Me.lblStatusBar.Name = "lblStatusBar"
    Me.lblStatusBar.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblStatusBar.Size = New System.Drawing.Size(497, 17)
    Me.lblStatusBar.TabIndex = 7
    Me.lblStatusBar.Text = "Label1"
    '
    'lblName
    '
    Me.lblName.BackColor = System.Drawing.SystemColors.ControlDark
    Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblName.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.lblName.Location = New System.Drawing.Point(16, 16)
    Me.lblName.Name = "lblName"
    Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblName.Size = New System.Drawing.Size(137, 33)
    Me.lblName.TabIndex = 6
    Me.lblName.Text = "Dette er en test for at se hvad det "
    '
    'lblDescription
    '
    Me.lblDescription.BackColor = System.Drawing.SystemColors.ControlDark
    Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDescription.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.lblDescription.Location = New System.Drawing.Point(16, 56)
    Me.lblDescription.Name = "lblDescription"
    Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblDescription.Size = New System.Drawing.Size(137, 235)
    Me.lblDescription.TabIndex = 5
    Me.lblDescription.Text = "Her kommer det så en beskrivelse af det hele i en tekst som det visstnok skal va" & _
        "re lidt styr over..."
    '
    'shpBkg
    '
    Me.shpBkg.BackColor = System.Drawing.SystemColors.ControlDark
    Me.shpBkg.Location = New System.Drawing.Point(8, 8)
    Me.shpBkg.Name = "shpBkg"
    Me.shpBkg.Size = New System.Drawing.Size(153, 289)
    Me.shpBkg.TabIndex = 8
    '
    'frmNew
    '
    Me.AcceptButton = Me.btnOK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(554, 355)
    Me.ControlBox = False
    Me.Controls.Add(Me.frameButtons)
    Me.Controls.Add(Me.lstNew)
    Me.Controls.Add(Me.lblStatusBar)
    Me.Controls.Add(Me.lblName)
    Me.Controls.Add(Me.lblDescription)
    Me.Controls.Add(Me.shpBkg)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Location = New System.Drawing.Point(4, 23)
    Me.Name = "frmNew"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "<Ny>"
    Me.frameButtons.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
#End Region 
End Class
