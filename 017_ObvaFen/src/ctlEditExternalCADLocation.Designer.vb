<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditExternalCADLocation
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
	Friend WithEvents lblLocation As System.Windows.Forms.Label
	Friend WithEvents txtLocation As ctlTextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblLocation = New System.Windows.Forms.Label
		Me.txtLocation = New ctlTextBox
		Me.SuspendLayout()
		Me.lblLocation.Location = New System.Drawing.Point(0, 4)
		Me.lblLocation.Size = New System.Drawing.Size(100, 17)
		Me.lblLocation.Name = "lblLocation"
		Me.lblLocation.Text = "CAD placering"
		Me.txtLocation.Location = New System.Drawing.Point(104, 3)
		Me.txtLocation.Size = New System.Drawing.Size(445, 18)
		Me.txtLocation.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.txtLocation.Name = "txtLocation"
		Me.txtLocation.ViewOnly = True
		Me.ClientSize = New System.Drawing.Size(553, 25)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlEditExternalCADLocation"
		Me.Controls.Add(lblLocation)
		Me.Controls.Add(txtLocation)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
