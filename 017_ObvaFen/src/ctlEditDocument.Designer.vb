<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditDocument
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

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
        Me.ctlChapterEdit = New ObvaFen.ctlChapterEdit2
        Me.ctlEditChapter = New ObvaFen.ctlEditChapter
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.DataBindings.Add(New System.Windows.Forms.Binding("SplitterDistance", My.MySettings.Default, "ctlEditDocument_SplitterDistance", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ctlChapterEdit)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctlEditChapter)
        Me.SplitContainer1.Size = New System.Drawing.Size(985, 353)
        Me.SplitContainer1.SplitterDistance = My.MySettings.Default.ctlEditDocument_SplitterDistance
        Me.SplitContainer1.TabIndex = 3
        '
        'ctlChapterEdit
        '
        Me.ctlChapterEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlChapterEdit.ControlEnabled = False
        Me.ctlChapterEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlChapterEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlChapterEdit.Location = New System.Drawing.Point(0, 0)
        Me.ctlChapterEdit.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlChapterEdit.Name = "ctlChapterEdit"
        Me.ctlChapterEdit.RoleType = "RL_DOCCHAPTER"
        Me.ctlChapterEdit.SelectedItem = Nothing
        Me.ctlChapterEdit.SelectedTreeItem = Nothing
        Me.ctlChapterEdit.Size = New System.Drawing.Size(223, 353)
        Me.ctlChapterEdit.TabIndex = 2
        '
        'ctlEditChapter
        '
        Me.ctlEditChapter.ControlEnabled = True
        Me.ctlEditChapter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEditChapter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditChapter.Location = New System.Drawing.Point(0, 0)
        Me.ctlEditChapter.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlEditChapter.Name = "ctlEditChapter"
        Me.ctlEditChapter.Size = New System.Drawing.Size(758, 353)
        Me.ctlEditChapter.TabIndex = 4
        '
        'ctlEditDocument
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditDocument"
        Me.Size = New System.Drawing.Size(985, 353)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ctlChapterEdit As ObvaFen.ctlChapterEdit2
    Friend WithEvents ctlEditChapter As ObvaFen.ctlEditChapter

End Class
