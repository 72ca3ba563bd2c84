<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlResult
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		UserControl_ReadProperties()
		mDesktop = Velvotro.Desktop.DefaultInstance
		'Add any initialization after the InitializeComponent() call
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
	Friend WithEvents ctlPageSelect1 As ctlPageSelect
	Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstResult As ctlList
    Friend WithEvents ctlEdit As ctlEdit
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblDescription = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.lstResult = New ObvaFen.ctlList
        Me.ctlEdit = New ObvaFen.ctlEdit
        Me.ctlPageSelect1 = New ObvaFen.ctlPageSelect
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(16, 5)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(521, 15)
        Me.lblDescription.TabIndex = 3
        Me.lblDescription.Text = "Label1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstResult)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctlEdit)
        Me.SplitContainer1.Size = New System.Drawing.Size(550, 438)
        Me.SplitContainer1.SplitterDistance = 183
        Me.SplitContainer1.TabIndex = 4
        '
        'lstResult
        '
        Me.lstResult.AllowDrop = True
        Me.lstResult.AllowFileDrop = True
        Me.lstResult.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.lstResult.AutoUpdate = True
        Me.lstResult.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lstResult.ControlEnabled = True
        Me.lstResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResult.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstResult.Location = New System.Drawing.Point(0, 0)
        Me.lstResult.MultiSelect = True
        Me.lstResult.Name = "lstResult"
        Me.lstResult.ReadOnly_Renamed = False
        Me.lstResult.SelectedItem = Nothing
        Me.lstResult.ShowBorder = True
        Me.lstResult.Size = New System.Drawing.Size(550, 183)
        Me.lstResult.TabIndex = 1
        '
        'ctlEdit
        '
        Me.ctlEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEdit.AutoUpdate = False
        Me.ctlEdit.BackColor = System.Drawing.SystemColors.Control
        Me.ctlEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEdit.Location = New System.Drawing.Point(0, 0)
        Me.ctlEdit.Name = "ctlEdit"
        Me.ctlEdit.ReadOnly_Renamed = True
        Me.ctlEdit.Size = New System.Drawing.Size(550, 500)
        Me.ctlEdit.TabIndex = 2
        '
        'ctlPageSelect1
        '
        Me.ctlPageSelect1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctlPageSelect1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlPageSelect1.Location = New System.Drawing.Point(0, 0)
        Me.ctlPageSelect1.Name = "ctlPageSelect1"
        Me.ctlPageSelect1.PreviewMode = False
        Me.ctlPageSelect1.Size = New System.Drawing.Size(550, 25)
        Me.ctlPageSelect1.TabIndex = 2
        Me.ctlPageSelect1.Visible = False
        '
        'ctlResult
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ctlPageSelect1)
        Me.Controls.Add(Me.lblDescription)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlResult"
        Me.Size = New System.Drawing.Size(550, 463)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
