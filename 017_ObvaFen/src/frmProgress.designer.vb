<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New(ByVal main As frmMain, ByVal desktop As Velvotro.Desktop)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        InitializeEventHandlers(desktop) 'LDSPROG
        LDPanel1.Text = Me.Text
        mParentWindow = main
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
	Public WithEvents btnClose As System.Windows.Forms.Button
	Public WithEvents LDPanel1 As PrinoDex.LDPanel
    Public WithEvents pBar As PrinoDex.LDPanel
    Public WithEvents lstMessages As ctlSystemMessage
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.LDPanel1 = New PrinoDex.LDPanel
        Me.pBar = New PrinoDex.LDPanel
        Me.lstMessages = New ObvaFen.ctlSystemMessage
        CType(Me.LDPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(342, 292)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(65, 21)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "&Luk"
        Me.btnClose.UseVisualStyleBackColor = False
        Me.btnClose.Visible = False
        '
        'LDPanel1
        '
        Me.LDPanel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LDPanel1.BGColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDPanel1.BorderColor = System.Drawing.Color.Empty
        Me.LDPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LDPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LDPanel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LDPanel1.InitMode = False
        Me.LDPanel1.Location = New System.Drawing.Point(0, 0)
        Me.LDPanel1.MarginBottom = 0
        Me.LDPanel1.MarginLeft = 0
        Me.LDPanel1.MarginRight = 0
        Me.LDPanel1.MarginTop = 0
        Me.LDPanel1.Name = "LDPanel1"
        Me.LDPanel1.OcxState = Nothing
        Me.LDPanel1.ProgressColor = System.Drawing.SystemColors.Highlight
        Me.LDPanel1.ProgressMax = 100
        Me.LDPanel1.ProgressMin = 0
        Me.LDPanel1.ProgressValue = 0
        Me.LDPanel1.ShowBorder = False
        Me.LDPanel1.Size = New System.Drawing.Size(409, 25)
        Me.LDPanel1.TabIndex = 2
        Me.LDPanel1.TextColor = System.Drawing.SystemColors.ControlText
        Me.LDPanel1.WordBreak = False
        '
        'pBar
        '
        Me.pBar.BackColor = System.Drawing.SystemColors.Control
        Me.pBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pBar.BGColor = System.Drawing.SystemColors.Control
        Me.pBar.BorderColor = System.Drawing.Color.Empty
        Me.pBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pBar.InitMode = False
        Me.pBar.Location = New System.Drawing.Point(0, 290)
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
        Me.pBar.Size = New System.Drawing.Size(409, 26)
        Me.pBar.TabIndex = 1
        Me.pBar.TextColor = System.Drawing.SystemColors.ControlText
        Me.pBar.WordBreak = False
        '
        'lstMessages
        '
        Me.lstMessages.Border = True
        Me.lstMessages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstMessages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMessages.Location = New System.Drawing.Point(0, 24)
        Me.lstMessages.Name = "lstMessages"
        Me.lstMessages.Size = New System.Drawing.Size(409, 265)
        Me.lstMessages.TabIndex = 0
        Me.lstMessages.TabStop = False
        '
        'frmProgress
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(409, 316)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.LDPanel1)
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.lstMessages)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProgress"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aktivitet"
        CType(Me.LDPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
