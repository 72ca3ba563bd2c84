<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlChapterEdit2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ctlTree As ObvaFen.ctlTree
    Friend WithEvents tlbChapters As System.Windows.Forms.ToolStrip
    Friend WithEvents ctlCI As ObvaFen.ctlChapterInfo
    Friend WithEvents chkAutoText As System.Windows.Forms.CheckBox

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
        Me.chkAutoText = New System.Windows.Forms.CheckBox
        Me.ctlTree = New ObvaFen.ctlTree
        Me.tlbChapters = New System.Windows.Forms.ToolStrip
        Me.ctlCI = New ObvaFen.ctlChapterInfo
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkAutoText)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ctlTree)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tlbChapters)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctlCI)
        Me.SplitContainer1.Size = New System.Drawing.Size(337, 466)
        Me.SplitContainer1.SplitterDistance = 214
        Me.SplitContainer1.TabIndex = 12
        '
        'chkAutoText
        '
        Me.chkAutoText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoText.AutoSize = True
        Me.chkAutoText.Checked = True
        Me.chkAutoText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoText.Location = New System.Drawing.Point(0, 199)
        Me.chkAutoText.Name = "chkAutoText"
        Me.chkAutoText.Size = New System.Drawing.Size(72, 18)
        Me.chkAutoText.TabIndex = 13
        Me.chkAutoText.Text = "Autotekst"
        Me.chkAutoText.UseVisualStyleBackColor = True
        '
        'ctlTree
        '
        Me.ctlTree.AllowAutoEnumerate = True
        Me.ctlTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlTree.AutoUpdate = False
        Me.ctlTree.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlTree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlTree.ControlEnabled = True
        Me.ctlTree.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlTree.Location = New System.Drawing.Point(0, 25)
        Me.ctlTree.Name = "ctlTree"
        Me.ctlTree.RoleType = "RL_DOCCHAPTER"
        Me.ctlTree.RootItem = Nothing
        Me.ctlTree.SelectedItem = Nothing
        Me.ctlTree.ShowBorder = True
        Me.ctlTree.ShowIcons = True
        Me.ctlTree.ShowRoot = False
        Me.ctlTree.ShowRootLines = True
        Me.ctlTree.Size = New System.Drawing.Size(337, 173)
        Me.ctlTree.TabIndex = 12
        Me.ctlTree.UsedWithEditor = False
        '
        'tlbChapters
        '
        Me.tlbChapters.CanOverflow = False
        Me.tlbChapters.Location = New System.Drawing.Point(0, 0)
        Me.tlbChapters.Name = "tlbChapters"
        Me.tlbChapters.Size = New System.Drawing.Size(337, 25)
        Me.tlbChapters.Stretch = True
        Me.tlbChapters.TabIndex = 10
        '
        'ctlCI
        '
        Me.ctlCI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlCI.ControlEnabled = False
        Me.ctlCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlCI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlCI.Location = New System.Drawing.Point(0, 0)
        Me.ctlCI.Name = "ctlCI"
        Me.ctlCI.Size = New System.Drawing.Size(337, 248)
        Me.ctlCI.TabIndex = 12
        '
        'ctlChapterEdit2
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlChapterEdit2"
        Me.Size = New System.Drawing.Size(337, 466)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
