<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTreeView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            Call UserControl_Terminate()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ctlFolders = New ObvaFen.ctlFolders
        Me.ctlProjectPanel = New ObvaFen.ctlProjectPanel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ctlFolders)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctlProjectPanel)
        Me.SplitContainer1.Size = New System.Drawing.Size(362, 720)
        Me.SplitContainer1.TabIndex = 2
        '
        'ctlFolders
        '
        Me.ctlFolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlFolders.Location = New System.Drawing.Point(0, 0)
        Me.ctlFolders.Name = "ctlFolders"
        Me.ctlFolders.SelectedItem = Nothing
        Me.ctlFolders.Size = New System.Drawing.Size(362, 403)
        Me.ctlFolders.TabIndex = 1
        '
        'ctlProjectPanel
        '
        Me.ctlProjectPanel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlProjectPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlProjectPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlProjectPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProjectPanel.Location = New System.Drawing.Point(0, 0)
        Me.ctlProjectPanel.Name = "ctlProjectPanel"
        Me.ctlProjectPanel.Size = New System.Drawing.Size(362, 313)
        Me.ctlProjectPanel.TabIndex = 2
        '
        'ctlTreeView
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlTreeView"
        Me.Size = New System.Drawing.Size(362, 720)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ctlFolders As ObvaFen.ctlFolders
    Friend WithEvents ctlProjectPanel As ObvaFen.ctlProjectPanel
End Class
