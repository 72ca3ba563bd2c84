<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlChildListlll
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents ctlChildEntities As ctlChildEntities
	Friend WithEvents ctlSplitterVer As ctlSplitterVer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlChildListlll))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlChildEntities = New ObvaFen.ctlChildEntities
        Me.ctlSplitterVer = New ObvaFen.ctlSplitterVer
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'ctlChildList
        '
        Me.ClientSize = New System.Drawing.Size(591, 429)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlChildList"
        '
        'ctlChildEntities
        '
        Me.ctlChildEntities.Dock = System.Windows.Forms.DockStyle.Left
        Me.ctlChildEntities.Size = New System.Drawing.Size(433, 429)
        Me.ctlChildEntities.Location = New System.Drawing.Point(134, 0)
        Me.ctlChildEntities.TabIndex = 1
        Me.ctlChildEntities.Name = "ctlChildEntities"
        '
        'ctlSplitterVer
        '
        Me.ctlSplitterVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.ctlSplitterVer.Size = New System.Drawing.Size(5, 429)
        Me.ctlSplitterVer.Location = New System.Drawing.Point(129, 0)
        Me.ctlSplitterVer.Name = "ctlSplitterVer"
        Me.Controls.Add(Me.ctlChildEntities)
        Me.Controls.Add(Me.ctlSplitterVer)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
