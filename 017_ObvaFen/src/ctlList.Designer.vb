<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlList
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
			DetachFromDeskTop()
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents lvList As System.Windows.Forms.ListView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lvList = New System.Windows.Forms.ListView
		Me.SuspendLayout()
		Me.lvList.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lvList.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lvList.FullRowSelect = True
		Me.lvList.HideSelection = False
		Me.lvList.LabelEdit = False
		Me.lvList.ShowItemToolTips = True
		Me.lvList.View = System.Windows.Forms.View.Details
		Me.lvList.Name = "lvList"
		Me.lvList.TabIndex = 0
		Me.BackColor = System.Drawing.SystemColors.ControlDark
		Me.ClientSize = New System.Drawing.Size(320, 200)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlList"
		Me.Controls.Add(lvList)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
