<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEdit
	Inherits System.Windows.Forms.UserControl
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
	Friend WithEvents ctlHeader As ctlEditHeader
	Friend WithEvents pnlEditor As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ctlHeader = New ctlEditHeader
		Me.pnlEditor = New System.Windows.Forms.Panel
		Me.SuspendLayout()
		Me.ctlHeader.Dock = System.Windows.Forms.DockStyle.Top
		Me.ctlHeader.Size = New System.Drawing.Size(550, 53)
		Me.ctlHeader.Name = "ctlHeader"
		Me.ctlHeader.TabIndex = 0
		Me.pnlEditor.AutoScroll = True
		Me.pnlEditor.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlEditor.Name = "pnlEditor"
		Me.pnlEditor.TabIndex = 1
		Me.ClientSize = New System.Drawing.Size(550, 500)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlEdit"
		Me.Controls.Add(pnlEditor)
		Me.Controls.Add(ctlHeader)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
