<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlChildHeader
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
	Friend WithEvents ctlRefresh As ctlButton
	Friend WithEvents lblName As PrinoDex.LDPanel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlRefresh = New ObvaFen.ctlButton
        Me.lblName = New PrinoDex.LDPanel
        CType(Me.lblName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlRefresh
        '
        Me.ctlRefresh.ButtonStyle = ObvaFen.ctlButton.ctlButtonStyles.Normal_Button
        Me.ctlRefresh.Caption = "Opdater"
        Me.ctlRefresh.Checked = False
        Me.ctlRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.ctlRefresh.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlRefresh.Location = New System.Drawing.Point(271, 0)
        Me.ctlRefresh.Name = "ctlRefresh"
        Me.ctlRefresh.Size = New System.Drawing.Size(57, 231)
        Me.ctlRefresh.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.BGColor = System.Drawing.SystemColors.ControlDark
        Me.lblName.BorderColor = System.Drawing.Color.Empty
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.InitMode = False
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.MarginBottom = 0
        Me.lblName.MarginLeft = 0
        Me.lblName.MarginRight = 0
        Me.lblName.MarginTop = 0
        Me.lblName.Name = "lblName"
        Me.lblName.OcxState = Nothing
        Me.lblName.ProgressColor = System.Drawing.Color.Empty
        Me.lblName.ProgressMax = 0
        Me.lblName.ProgressMin = 0
        Me.lblName.ProgressValue = 0
        Me.lblName.ShowBorder = False
        Me.lblName.Size = New System.Drawing.Size(328, 231)
        Me.lblName.TabIndex = 1
        Me.lblName.TextColor = System.Drawing.SystemColors.ControlText
        Me.lblName.WordBreak = False
        '
        'ctlChildHeader
        '
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Controls.Add(Me.ctlRefresh)
        Me.Controls.Add(Me.lblName)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlChildHeader"
        Me.Size = New System.Drawing.Size(328, 231)
        CType(Me.lblName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
