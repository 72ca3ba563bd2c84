<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSystemMessage
#Region "Windows Form Designer generated code "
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
    Friend WithEvents lstProgress As ctlList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstProgress = New Global.ObvaFen.ctlList
        Me.SuspendLayout()
        '
        'lstProgress
        '
        Me.lstProgress.AllowDrop = True
        Me.lstProgress.AllowFileDrop = False
        Me.lstProgress.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.lstProgress.AutoUpdate = False
        Me.lstProgress.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lstProgress.ControlEnabled = True
        Me.lstProgress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProgress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProgress.HideHeader = True
        Me.lstProgress.Location = New System.Drawing.Point(0, 0)
        Me.lstProgress.MultiSelect = True
        Me.lstProgress.Name = "lstProgress"
        Me.lstProgress.ReadOnly_Renamed = False
        Me.lstProgress.SelectedItem = Nothing
        Me.lstProgress.ShowBorder = True
        Me.lstProgress.Size = New System.Drawing.Size(548, 503)
        Me.lstProgress.TabIndex = 0
        '
        'ctlSystemMessage
        '
        Me.Controls.Add(Me.lstProgress)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlSystemMessage"
        Me.Size = New System.Drawing.Size(548, 503)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
