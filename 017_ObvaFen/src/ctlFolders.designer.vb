<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFolders
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents ctlHeader As ObvaFen.ctlChildHeader

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ctlFoldersControl = New ObvaFen.ctlTree
        Me.ctlFoldersControlProjects = New ObvaFen.ctlTree
        Me.ctlHeader = New ObvaFen.ctlChildHeader
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 20)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ctlFoldersControl)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctlFoldersControlProjects)
        Me.SplitContainer1.Size = New System.Drawing.Size(413, 334)
        Me.SplitContainer1.SplitterDistance = 167
        Me.SplitContainer1.TabIndex = 2
        '
        'ctlFoldersControl
        '
        Me.ctlFoldersControl.AllowAutoEnumerate = False
        Me.ctlFoldersControl.AutoUpdate = False
        Me.ctlFoldersControl.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlFoldersControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlFoldersControl.ControlEnabled = False
        Me.ctlFoldersControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFoldersControl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlFoldersControl.Location = New System.Drawing.Point(0, 0)
        Me.ctlFoldersControl.Name = "ctlFoldersControl"
        Me.ctlFoldersControl.RoleType = Nothing
        Me.ctlFoldersControl.RootItem = Nothing
        Me.ctlFoldersControl.SelectedItem = Nothing
        Me.ctlFoldersControl.ShowBorder = True
        Me.ctlFoldersControl.ShowIcons = True
        Me.ctlFoldersControl.ShowRoot = True
        Me.ctlFoldersControl.ShowRootLines = True
        Me.ctlFoldersControl.Size = New System.Drawing.Size(413, 167)
        Me.ctlFoldersControl.TabIndex = 2
        Me.ctlFoldersControl.UsedWithEditor = False
        '
        'ctlFoldersControlProjects
        '
        Me.ctlFoldersControlProjects.AllowAutoEnumerate = False
        Me.ctlFoldersControlProjects.AutoUpdate = False
        Me.ctlFoldersControlProjects.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlFoldersControlProjects.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlFoldersControlProjects.ControlEnabled = False
        Me.ctlFoldersControlProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFoldersControlProjects.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlFoldersControlProjects.Location = New System.Drawing.Point(0, 0)
        Me.ctlFoldersControlProjects.Name = "ctlFoldersControlProjects"
        Me.ctlFoldersControlProjects.RoleType = Nothing
        Me.ctlFoldersControlProjects.RootItem = Nothing
        Me.ctlFoldersControlProjects.SelectedItem = Nothing
        Me.ctlFoldersControlProjects.ShowBorder = True
        Me.ctlFoldersControlProjects.ShowIcons = True
        Me.ctlFoldersControlProjects.ShowRoot = False
        Me.ctlFoldersControlProjects.ShowRootLines = True
        Me.ctlFoldersControlProjects.Size = New System.Drawing.Size(413, 163)
        Me.ctlFoldersControlProjects.TabIndex = 3
        Me.ctlFoldersControlProjects.UsedWithEditor = False
        '
        'ctlHeader
        '
        Me.ctlHeader.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlHeader.Caption = "Foldere"
        Me.ctlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctlHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlHeader.Location = New System.Drawing.Point(0, 0)
        Me.ctlHeader.Name = "ctlHeader"
        Me.ctlHeader.ShowRefresh = False
        Me.ctlHeader.Size = New System.Drawing.Size(413, 20)
        Me.ctlHeader.TabIndex = 0
        Me.ctlHeader.TabStop = False
        '
        'ctlFolders
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ctlHeader)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlFolders"
        Me.Size = New System.Drawing.Size(413, 354)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ctlFoldersControl As ObvaFen.ctlTree
    Friend WithEvents ctlFoldersControlProjects As ObvaFen.ctlTree

End Class
