<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCombo
	Inherits System.Windows.Forms.UserControl
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents cmbNodes As DeleteCombobox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmbNodes = New DeleteCombobox
		Me.SuspendLayout()
		'
		'cmbNodes
		'
		Me.cmbNodes.BackColor = System.Drawing.SystemColors.Window
		Me.cmbNodes.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbNodes.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cmbNodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbNodes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbNodes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbNodes.Location = New System.Drawing.Point(0, 0)
		Me.cmbNodes.Name = "cmbNodes"
		Me.cmbNodes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbNodes.Size = New System.Drawing.Size(345, 21)
		Me.cmbNodes.TabIndex = 0
		'
		'ctlCombo
		'
		Me.Controls.Add(Me.cmbNodes)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlCombo"
		Me.Size = New System.Drawing.Size(345, 77)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
