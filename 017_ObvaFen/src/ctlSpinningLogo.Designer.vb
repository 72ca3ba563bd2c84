<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSpinningLogo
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
	Friend WithEvents tmrSpin As System.Windows.Forms.Timer
	Friend WithEvents picLogo As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.tmrSpin = New System.Windows.Forms.Timer(components)
		Me.picLogo = New System.Windows.Forms.PictureBox
		Me.SuspendLayout()
		Me.tmrSpin.Enabled = False
		Me.tmrSpin.Interval = 80
		Me.picLogo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		Me.picLogo.Name = "picLogo"
		Me.picLogo.TabStop = False
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(40, 40)
		Me.Name = "ctlSpinningLogo"
		Me.Controls.Add(picLogo)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
