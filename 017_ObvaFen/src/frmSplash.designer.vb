<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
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
	Public WithEvents pBar As PrinoDex.LDPanel
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents lblDemo As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pBar = New PrinoDex.LDPanel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblDemo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.pBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pBar
        '
        Me.pBar.BGColor = System.Drawing.Color.White
        Me.pBar.BorderColor = System.Drawing.Color.Empty
        Me.pBar.InitMode = False
        Me.pBar.Location = New System.Drawing.Point(0, 360)
        Me.pBar.MarginBottom = 0
        Me.pBar.MarginLeft = 0
        Me.pBar.MarginRight = 0
        Me.pBar.MarginTop = 0
        Me.pBar.Name = "pBar"
        Me.pBar.OcxState = Nothing
        Me.pBar.ProgressColor = System.Drawing.SystemColors.Highlight
        Me.pBar.ProgressMax = 100
        Me.pBar.ProgressMin = 0
        Me.pBar.ProgressValue = 0
        Me.pBar.ShowBorder = False
        Me.pBar.Size = New System.Drawing.Size(505, 17)
        Me.pBar.TabIndex = 2
        Me.pBar.TextColor = System.Drawing.SystemColors.Control
        Me.pBar.WordBreak = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 2500
        '
        'lblDemo
        '
        Me.lblDemo.BackColor = System.Drawing.SystemColors.Window
        Me.lblDemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDemo.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemo.ForeColor = System.Drawing.Color.Red
        Me.lblDemo.Location = New System.Drawing.Point(5, 2)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDemo.Size = New System.Drawing.Size(281, 22)
        Me.lblDemo.TabIndex = 1
        Me.lblDemo.Text = "<DEMO>"
        Me.lblDemo.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(442, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "<version>"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(510, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.lblDemo)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSplash"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
