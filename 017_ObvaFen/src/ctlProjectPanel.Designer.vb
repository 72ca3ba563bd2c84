<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProjectPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ctlHeader As ObvaFen.ctlChildHeader
    Friend WithEvents lblInfo As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlHeader = New ObvaFen.ctlChildHeader
        Me.lblInfo = New System.Windows.Forms.Label
        Me.TabMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.CtlSearchPanel = New ObvaFen.ctlSearchPanel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.CtlTreeSfb = New ObvaFen.ctlTree
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.CtlTreeWorks = New ObvaFen.ctlTree
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.CtlTreeFiles = New ObvaFen.ctlTree
        Me.TabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlHeader
        '
        Me.ctlHeader.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlHeader.Caption = "Projekt"
        Me.ctlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctlHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlHeader.Location = New System.Drawing.Point(0, 0)
        Me.ctlHeader.Name = "ctlHeader"
        Me.ctlHeader.ShowRefresh = True
        Me.ctlHeader.Size = New System.Drawing.Size(499, 19)
        Me.ctlHeader.TabIndex = 0
        Me.ctlHeader.TabStop = False
        Me.ctlHeader.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.Control
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo.Size = New System.Drawing.Size(499, 549)
        Me.lblInfo.TabIndex = 10
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.TabPage1)
        Me.TabMain.Controls.Add(Me.TabPage2)
        Me.TabMain.Controls.Add(Me.TabPage3)
        Me.TabMain.Controls.Add(Me.TabPage4)
        Me.TabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabMain.Location = New System.Drawing.Point(0, 19)
        Me.TabMain.Multiline = True
        Me.TabMain.Name = "TabMain"
        Me.TabMain.SelectedIndex = 0
        Me.TabMain.Size = New System.Drawing.Size(499, 530)
        Me.TabMain.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CtlSearchPanel)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(491, 504)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CtlSearchPanel
        '
        Me.CtlSearchPanel.BackColor = System.Drawing.SystemColors.Window
        Me.CtlSearchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlSearchPanel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlSearchPanel.Location = New System.Drawing.Point(3, 3)
        Me.CtlSearchPanel.Name = "CtlSearchPanel"
        Me.CtlSearchPanel.Size = New System.Drawing.Size(485, 498)
        Me.CtlSearchPanel.Style3D = False
        Me.CtlSearchPanel.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.CtlTreeSfb)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(491, 504)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'CtlTreeSfb
        '
        Me.CtlTreeSfb.AutoUpdate = False
        Me.CtlTreeSfb.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlTreeSfb.ControlEnabled = True
        Me.CtlTreeSfb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlTreeSfb.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTreeSfb.Location = New System.Drawing.Point(3, 3)
        Me.CtlTreeSfb.Name = "CtlTreeSfb"
        Me.CtlTreeSfb.RoleType = "RL_DOCCHAPTER"
        Me.CtlTreeSfb.RootItem = Nothing
        Me.CtlTreeSfb.SelectedItem = Nothing
        Me.CtlTreeSfb.ShowBorder = True
        Me.CtlTreeSfb.ShowIcons = True
        Me.CtlTreeSfb.ShowRoot = False
        Me.CtlTreeSfb.ShowRootLines = True
        Me.CtlTreeSfb.Size = New System.Drawing.Size(485, 498)
        Me.CtlTreeSfb.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.CtlTreeWorks)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(491, 504)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'CtlTreeWorks
        '
        Me.CtlTreeWorks.AutoUpdate = False
        Me.CtlTreeWorks.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlTreeWorks.ControlEnabled = True
        Me.CtlTreeWorks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlTreeWorks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTreeWorks.Location = New System.Drawing.Point(3, 3)
        Me.CtlTreeWorks.Margin = New System.Windows.Forms.Padding(0)
        Me.CtlTreeWorks.Name = "CtlTreeWorks"
        Me.CtlTreeWorks.RoleType = ""
        Me.CtlTreeWorks.RootItem = Nothing
        Me.CtlTreeWorks.SelectedItem = Nothing
        Me.CtlTreeWorks.ShowBorder = True
        Me.CtlTreeWorks.ShowIcons = True
        Me.CtlTreeWorks.ShowRoot = False
        Me.CtlTreeWorks.ShowRootLines = True
        Me.CtlTreeWorks.Size = New System.Drawing.Size(485, 498)
        Me.CtlTreeWorks.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.CtlTreeFiles)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(491, 504)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'CtlTreeFiles
        '
        Me.CtlTreeFiles.AutoUpdate = False
        Me.CtlTreeFiles.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlTreeFiles.ControlEnabled = True
        Me.CtlTreeFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlTreeFiles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTreeFiles.Location = New System.Drawing.Point(3, 3)
        Me.CtlTreeFiles.Name = "CtlTreeFiles"
        Me.CtlTreeFiles.RoleType = "RL_DOCCHAPTER"
        Me.CtlTreeFiles.RootItem = Nothing
        Me.CtlTreeFiles.SelectedItem = Nothing
        Me.CtlTreeFiles.ShowBorder = True
        Me.CtlTreeFiles.ShowIcons = True
        Me.CtlTreeFiles.ShowRoot = False
        Me.CtlTreeFiles.ShowRootLines = True
        Me.CtlTreeFiles.Size = New System.Drawing.Size(485, 498)
        Me.CtlTreeFiles.TabIndex = 2
        '
        'ctlProjectPanel
        '
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Controls.Add(Me.TabMain)
        Me.Controls.Add(Me.ctlHeader)
        Me.Controls.Add(Me.lblInfo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlProjectPanel"
        Me.Size = New System.Drawing.Size(499, 549)
        Me.TabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents CtlTreeSfb As ObvaFen.ctlTree
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents CtlTreeWorks As ObvaFen.ctlTree
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents CtlTreeFiles As ObvaFen.ctlTree
    Friend WithEvents CtlSearchPanel As ObvaFen.ctlSearchPanel
End Class
