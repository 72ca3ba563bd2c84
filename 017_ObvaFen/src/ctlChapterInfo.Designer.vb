<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlChapterInfo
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
	Friend WithEvents lblAutoTexts As System.Windows.Forms.Label
	Friend WithEvents lstAutoTexts As ctlList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblAutoTexts = New System.Windows.Forms.Label
		Me.lstAutoTexts = New ctlList
		Me.SuspendLayout()
		Me.lblAutoTexts.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblAutoTexts.Size = New System.Drawing.Size(337, 17)
		Me.lblAutoTexts.Name = "lblAutoTexts"
		Me.lblAutoTexts.Text = "Autotekst"
		Me.lstAutoTexts.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lstAutoTexts.HideHeader = True
		Me.lstAutoTexts.MultiSelect = False
		Me.lstAutoTexts.Name = "lstAutoTexts"
		Me.lstAutoTexts.TabIndex = 0
		Me.ClientSize = New System.Drawing.Size(337, 248)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlChapterInfo"
		Me.Controls.Add(lstAutoTexts)
		Me.Controls.Add(lblAutoTexts)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
