<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ctlTree
	Inherits System.Windows.Forms.UserControl
#Region "Windows Form Designer generated code "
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
	Friend WithEvents tmrOLEDrop As System.Windows.Forms.Timer
    Public WithEvents ctlTree_Renamed As System.Windows.Forms.TreeView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.tmrOLEDrop = New System.Windows.Forms.Timer(components)
		Me.ctlTree_Renamed = New System.Windows.Forms.TreeView
		Me.SuspendLayout()
		'
		'tmrOLEDrop
		'
		Me.tmrOLEDrop.Interval = 1
		'
		'ctlTree_Renamed
		'
		Me.ctlTree_Renamed.AllowDrop = True
		Me.ctlTree_Renamed.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.ctlTree_Renamed.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ctlTree_Renamed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlTree_Renamed.HideSelection = False
		Me.ctlTree_Renamed.Indent = 28
		Me.ctlTree_Renamed.Location = New System.Drawing.Point(0, 0)
		Me.ctlTree_Renamed.Name = "ctlTree_Renamed"
		Me.ctlTree_Renamed.Size = New System.Drawing.Size(347, 450)
		Me.ctlTree_Renamed.TabIndex = 0
		'
		'ctlTree
		'
		Me.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Controls.Add(Me.ctlTree_Renamed)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlTree"
		Me.Size = New System.Drawing.Size(347, 450)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
