<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TreeTester
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents CtlTree1 As ctlTree
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.CtlTree1 = New ObvaFen.ctlTree
		Me.SuspendLayout()
		'
		'CtlTree1
		'
		Me.CtlTree1.AllowAutoEnumerate = False
		Me.CtlTree1.AutoUpdate = False
		Me.CtlTree1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.CtlTree1.ControlEnabled = True
		Me.CtlTree1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.CtlTree1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CtlTree1.Location = New System.Drawing.Point(0, 0)
		Me.CtlTree1.Name = "CtlTree1"
		Me.CtlTree1.RoleType = "RL_DOCCHAPTER"
		Me.CtlTree1.RootItem = Nothing
		Me.CtlTree1.SelectedItem = Nothing
		Me.CtlTree1.ShowBorder = True
		Me.CtlTree1.ShowIcons = True
		Me.CtlTree1.ShowRoot = False
		Me.CtlTree1.ShowRootLines = True
		Me.CtlTree1.Size = New System.Drawing.Size(292, 266)
		Me.CtlTree1.TabIndex = 0
		Me.CtlTree1.UsedWithEditor = False
		'
		'TreeTester
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(292, 266)
		Me.Controls.Add(Me.CtlTree1)
		Me.Name = "TreeTester"
		Me.Text = "TreeTester"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
