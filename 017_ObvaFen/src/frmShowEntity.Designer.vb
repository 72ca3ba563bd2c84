<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmShowEntity
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents tlbMain As ctlToolbar
    Public WithEvents _sBar_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sBar_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sBar_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sBar_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sBar_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents sBar As System.Windows.Forms.StatusStrip
    Public WithEvents ctlLine2 As ctl3Dline
    Public WithEvents mnuFile As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuHelp As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuMain As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents _mnuFile_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuFile_6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuFile_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuHelp_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuHelp_1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuHelp_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowEntity))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlbMain = New ObvaFen.ctlToolbar
        Me.sBar = New System.Windows.Forms.StatusStrip
        Me._sBar_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sBar_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sBar_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sBar_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sBar_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ctlLine2 = New ObvaFen.ctl3Dline
        Me.mnuFile = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me._mnuFile_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._mnuFile_7 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me._mnuHelp_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._mnuHelp_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMain = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me._mnuMain_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._mnuFile_6 = New System.Windows.Forms.ToolStripSeparator
        Me._mnuMain_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._mnuHelp_1 = New System.Windows.Forms.ToolStripSeparator
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.sBar.SuspendLayout()
        CType(Me.mnuFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mnuHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mnuMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlbMain
        '
        Me.tlbMain.CanChangeView = False
        Me.tlbMain.CanGoBack = False
        Me.tlbMain.CanGoForward = False
        Me.tlbMain.CurrentItem = Nothing
        Me.tlbMain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbMain.Location = New System.Drawing.Point(0, 0)
        Me.tlbMain.MainView = False
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.Size = New System.Drawing.Size(753, 44)
        Me.tlbMain.TabIndex = 0
        Me.tlbMain.WebMode = False
        '
        'sBar
        '
        Me.sBar.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sBar_Panel1, Me._sBar_Panel2, Me._sBar_Panel3, Me._sBar_Panel4, Me._sBar_Panel5})
        Me.sBar.Location = New System.Drawing.Point(0, 624)
        Me.sBar.Name = "sBar"
        Me.sBar.Size = New System.Drawing.Size(749, 22)
        Me.sBar.TabIndex = 0
        '
        '_sBar_Panel1
        '
        Me._sBar_Panel1.AutoSize = False
        Me._sBar_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sBar_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sBar_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._sBar_Panel1.Name = "_sBar_Panel1"
        Me._sBar_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._sBar_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sBar_Panel2
        '
        Me._sBar_Panel2.AutoSize = False
        Me._sBar_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sBar_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sBar_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._sBar_Panel2.Name = "_sBar_Panel2"
        Me._sBar_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._sBar_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sBar_Panel3
        '
        Me._sBar_Panel3.AutoSize = False
        Me._sBar_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sBar_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sBar_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._sBar_Panel3.Name = "_sBar_Panel3"
        Me._sBar_Panel3.Size = New System.Drawing.Size(350, 22)
        Me._sBar_Panel3.Spring = True
        Me._sBar_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sBar_Panel4
        '
        Me._sBar_Panel4.AutoSize = False
        Me._sBar_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sBar_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sBar_Panel4.Enabled = False
        Me._sBar_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._sBar_Panel4.Name = "_sBar_Panel4"
        Me._sBar_Panel4.Size = New System.Drawing.Size(96, 22)
        '
        '_sBar_Panel5
        '
        Me._sBar_Panel5.AutoSize = False
        Me._sBar_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sBar_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sBar_Panel5.Enabled = False
        Me._sBar_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._sBar_Panel5.Name = "_sBar_Panel5"
        Me._sBar_Panel5.Size = New System.Drawing.Size(96, 22)
        '
        'ctlLine2
        '
        Me.ctlLine2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlLine2.Location = New System.Drawing.Point(-7, 45)
        Me.ctlLine2.Name = "ctlLine2"
        Me.ctlLine2.Size = New System.Drawing.Size(753, 2)
        Me.ctlLine2.TabIndex = 2
        '
        '_mnuFile_3
        '
        Me.mnuFile.SetIndex(Me._mnuFile_3, CType(3, Short))
        Me._mnuFile_3.Name = "_mnuFile_3"
        Me._mnuFile_3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me._mnuFile_3.Size = New System.Drawing.Size(206, 22)
        Me._mnuFile_3.Text = "<&Print>"
        '
        '_mnuFile_7
        '
        Me.mnuFile.SetIndex(Me._mnuFile_7, CType(7, Short))
        Me._mnuFile_7.Name = "_mnuFile_7"
        Me._mnuFile_7.Size = New System.Drawing.Size(206, 22)
        Me._mnuFile_7.Text = "<Afslut &uden at gemme>"
        '
        '_mnuHelp_0
        '
        Me.mnuHelp.SetIndex(Me._mnuHelp_0, CType(0, Short))
        Me._mnuHelp_0.Name = "_mnuHelp_0"
        Me._mnuHelp_0.Size = New System.Drawing.Size(203, 22)
        Me._mnuHelp_0.Text = "<&Indhold>"
        '
        '_mnuHelp_2
        '
        Me.mnuHelp.SetIndex(Me._mnuHelp_2, CType(2, Short))
        Me._mnuHelp_2.Name = "_mnuHelp_2"
        Me._mnuHelp_2.Size = New System.Drawing.Size(203, 22)
        Me._mnuHelp_2.Text = "<&Om velvotro constructor>"
        '
        '_mnuMain_0
        '
        Me._mnuMain_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuFile_3, Me._mnuFile_6, Me._mnuFile_7})
        Me.mnuMain.SetIndex(Me._mnuMain_0, CType(0, Short))
        Me._mnuMain_0.Name = "_mnuMain_0"
        Me._mnuMain_0.Size = New System.Drawing.Size(55, 20)
        Me._mnuMain_0.Text = "<&Filer>"
        Me._mnuMain_0.Visible = False
        '
        '_mnuFile_6
        '
        Me._mnuFile_6.Name = "_mnuFile_6"
        Me._mnuFile_6.Size = New System.Drawing.Size(203, 6)
        '
        '_mnuMain_1
        '
        Me._mnuMain_1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuHelp_0, Me._mnuHelp_1, Me._mnuHelp_2})
        Me.mnuMain.SetIndex(Me._mnuMain_1, CType(1, Short))
        Me._mnuMain_1.Name = "_mnuMain_1"
        Me._mnuMain_1.Size = New System.Drawing.Size(63, 20)
        Me._mnuMain_1.Text = "<&Hjælp>"
        Me._mnuMain_1.Visible = False
        '
        '_mnuHelp_1
        '
        Me._mnuHelp_1.Name = "_mnuHelp_1"
        Me._mnuHelp_1.Size = New System.Drawing.Size(200, 6)
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuMain_0, Me._mnuMain_1})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(749, 24)
        Me.MainMenu1.TabIndex = 3
        '
        'frmShowEntity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(749, 646)
        Me.Controls.Add(Me.tlbMain)
        Me.Controls.Add(Me.sBar)
        Me.Controls.Add(Me.ctlLine2)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, 30)
        Me.Name = "frmShowEntity"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sBar.ResumeLayout(False)
        Me.sBar.PerformLayout()
        CType(Me.mnuFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mnuHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mnuMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
