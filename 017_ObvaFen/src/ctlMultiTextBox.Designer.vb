<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlMultiTextBox
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		UserControl_ReadProperties()
	End Sub
	'UserControl overrides dispose to clean up the component list.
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
	Friend WithEvents txtCtrl As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlMultiTextBox))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtCtrl = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		ToolTip1.Active = True
		Me.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ClientSize = New System.Drawing.Size(320, 18)
		Me.Location = New System.Drawing.Point(0, 0)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlMultiTextBox"
		Me.txtCtrl.AutoSize = False
		Me.txtCtrl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCtrl.Size = New System.Drawing.Size(105, 16)
		Me.txtCtrl.Location = New System.Drawing.Point(1, 1)
		Me.txtCtrl.Multiline = True
		Me.txtCtrl.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtCtrl.TabIndex = 0
		Me.txtCtrl.AcceptsReturn = True
		Me.txtCtrl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtCtrl.BackColor = System.Drawing.SystemColors.Window
		Me.txtCtrl.CausesValidation = True
		Me.txtCtrl.Enabled = True
		Me.txtCtrl.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCtrl.HideSelection = True
		Me.txtCtrl.ReadOnly = False
		Me.txtCtrl.MaxLength = 0
		Me.txtCtrl.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCtrl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCtrl.TabStop = True
		Me.txtCtrl.Visible = True
		Me.txtCtrl.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtCtrl.Name = "txtCtrl"
		Me.Controls.Add(txtCtrl)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
