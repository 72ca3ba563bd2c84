<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
#Region "Windows Form Designer generated code"
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(Byval Disposing As Boolean)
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
    Public WithEvents Timer_Renamed As System.Windows.Forms.Timer
    Public WithEvents TXTextControl As TXTextControl.TextControl
    Public WithEvents barMain As PrinoDex.LDBar
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public WithEvents ctl3Dline1 As ctl3Dline
    Public WithEvents mnuDatabase As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuDatabaseNew As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuDebug As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuEdit As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuFile As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuHelp As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuMain As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuProject As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuProjectNew As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuTools As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents _mnuFile_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuFile_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuFile_2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuFile_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuEdit_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuEdit_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuEdit_3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuEdit_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuEdit_5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuEdit_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuEdit_7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuEdit_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDatabaseNew_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDatabaseNew_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDatabase_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDatabase_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDatabase_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDatabase_3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuDatabase_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDatabase_5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuDatabase_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProjectNew_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProjectNew_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProjectNew_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProjectNew_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProjectNew_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProjectNew_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProject_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProject_1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuProject_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProject_3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuProject_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuProject_5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuProject_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuTools_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuTools_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuTools_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuHelp_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuHelp_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuHelp_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuHelp_3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuHelp_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuHelp_6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnuHelp_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDebug_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuDebug_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuMain_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
#End Region 
	<System.Diagnostics.DebuggerStepThrough()>private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Timer_Renamed = New System.Windows.Forms.Timer(Me.components)
        Me.TXTextControl = New TXTextControl.TextControl
		Me.barMain = New PrinoDex.LDBar
		Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
		Me.ctl3Dline1 = New ctl3Dline
		Me.mnuDatabase = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me._mnuDatabase_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDatabaseNew_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDatabaseNew_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDatabase_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDatabase_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDatabase_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDatabase_6 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDatabaseNew = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.mnuDebug = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me._mnuDebug_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDebug_1 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEdit = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me._mnuEdit_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuEdit_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuEdit_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuEdit_6 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuEdit_8 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFile = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me._mnuFile_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuFile_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuFile_6 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelp = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me._mnuHelp_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuHelp_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuHelp_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuHelp_5 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuHelp_7 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuMain = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me._mnuMain_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuFile_2 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuMain_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuEdit_3 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuEdit_5 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuEdit_7 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuMain_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuDatabase_3 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuDatabase_5 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuMain_3 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProject_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProjectNew_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProjectNew_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProjectNew_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProjectNew_3 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProjectNew_5 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProjectNew_6 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProject_1 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuProject_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProject_3 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuProject_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuProject_5 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuProject_6 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuMain_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuTools_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuTools_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuTools_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuMain_5 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnuHelp_3 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuHelp_6 = New System.Windows.Forms.ToolStripSeparator
		Me._mnuMain_8 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuProject = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.mnuProjectNew = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.mnuTools = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.tlbMain = New ctlToolbar
		Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ctlTreeView = New ctlTreeView
		Me.ctlMainView = New ctlView
		Me.ctlSpinner = New ctlSpinningLogo
		Me.Button1 = New System.Windows.Forms.Button
		Me.SearchField = New System.Windows.Forms.TextBox
		CType(Me.mnuDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuDatabaseNew, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuDebug, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuEdit, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuFile, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuHelp, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuMain, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuProject, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuProjectNew, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuTools, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MainMenu1.SuspendLayout()
		Me.SplitContainer1.Panel1.SuspendLayout()
		Me.SplitContainer1.Panel2.SuspendLayout()
		Me.SplitContainer1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Timer_Renamed
		'
		Me.Timer_Renamed.Enabled = True
		Me.Timer_Renamed.Interval = 5000
		'
		'TXTextControl
		'
        Me.TXTextControl.Font = New System.Drawing.Font("Arial", 10.0!)
		Me.TXTextControl.Location = New System.Drawing.Point(192, 568)
        Me.TXTextControl.Name = "TXTextControl"
        Me.TXTextControl.PageMargins.Bottom = 79
        Me.TXTextControl.PageMargins.Left = 79
        Me.TXTextControl.PageMargins.Right = 79
        Me.TXTextControl.PageMargins.Top = 79
		Me.TXTextControl.Size = New System.Drawing.Size(100, 50)
        Me.TXTextControl.TabIndex = 6
		Me.TXTextControl.Visible = False
		'
		'barMain
		'
		Me.barMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.barMain.BackColor = System.Drawing.SystemColors.Control
		Me.barMain.BorderColor = System.Drawing.Color.Empty
		Me.barMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.barMain.Cursor = System.Windows.Forms.Cursors.Default
		Me.barMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.barMain.ForeColor = System.Drawing.SystemColors.ControlText
		Me.barMain.Location = New System.Drawing.Point(0, 610)
		Me.barMain.Name = "barMain"
		Me.barMain.ProgressColor = System.Drawing.Color.Empty
		Me.barMain.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.barMain.Size = New System.Drawing.Size(738, 19)
		Me.barMain.TabIndex = 5
		Me.barMain.XPLook = False
		'
		'ctl3Dline1
		'
		Me.ctl3Dline1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ctl3Dline1.BackColor = System.Drawing.SystemColors.Control
		Me.ctl3Dline1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.ctl3Dline1.Cursor = System.Windows.Forms.Cursors.Default
		Me.ctl3Dline1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctl3Dline1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ctl3Dline1.Location = New System.Drawing.Point(0, 66)
		Me.ctl3Dline1.Name = "ctl3Dline1"
		Me.ctl3Dline1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ctl3Dline1.Size = New System.Drawing.Size(738, 2)
		Me.ctl3Dline1.TabIndex = 9
		'
		'_mnuDatabase_0
		'
		Me._mnuDatabase_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuDatabaseNew_0, Me._mnuDatabaseNew_1})
		Me.mnuDatabase.SetIndex(Me._mnuDatabase_0, CType(0, Short))
		Me._mnuDatabase_0.Name = "_mnuDatabase_0"
		Me._mnuDatabase_0.Size = New System.Drawing.Size(212, 22)
		Me._mnuDatabase_0.Text = "<&Ny>"
		'
		'_mnuDatabaseNew_0
		'
		Me.mnuDatabaseNew.SetIndex(Me._mnuDatabaseNew_0, CType(0, Short))
		Me._mnuDatabaseNew_0.Name = "_mnuDatabaseNew_0"
		Me._mnuDatabaseNew_0.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
		Me._mnuDatabaseNew_0.Size = New System.Drawing.Size(211, 22)
		Me._mnuDatabaseNew_0.Text = "<&Project>"
		'
		'_mnuDatabaseNew_1
		'
		Me.mnuDatabaseNew.SetIndex(Me._mnuDatabaseNew_1, CType(1, Short))
		Me._mnuDatabaseNew_1.Name = "_mnuDatabaseNew_1"
		Me._mnuDatabaseNew_1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
		Me._mnuDatabaseNew_1.Size = New System.Drawing.Size(211, 22)
		Me._mnuDatabaseNew_1.Text = "<&Produkt bank>"
		'
		'_mnuDatabase_1
		'
		Me.mnuDatabase.SetIndex(Me._mnuDatabase_1, CType(1, Short))
		Me._mnuDatabase_1.Name = "_mnuDatabase_1"
		Me._mnuDatabase_1.Size = New System.Drawing.Size(212, 22)
		Me._mnuDatabase_1.Text = "<&Sikkerhed...>"
		'
		'_mnuDatabase_2
		'
		Me.mnuDatabase.SetIndex(Me._mnuDatabase_2, CType(2, Short))
		Me._mnuDatabase_2.Name = "_mnuDatabase_2"
		Me._mnuDatabase_2.Size = New System.Drawing.Size(212, 22)
		Me._mnuDatabase_2.Text = "<&Ændre adgangskode...>"
		'
		'_mnuDatabase_4
		'
		Me.mnuDatabase.SetIndex(Me._mnuDatabase_4, CType(4, Short))
		Me._mnuDatabase_4.Name = "_mnuDatabase_4"
		Me._mnuDatabase_4.Size = New System.Drawing.Size(212, 22)
		Me._mnuDatabase_4.Text = "<&Offentlig>"
		'
		'_mnuDatabase_6
		'
		Me.mnuDatabase.SetIndex(Me._mnuDatabase_6, CType(6, Short))
		Me._mnuDatabase_6.Name = "_mnuDatabase_6"
		Me._mnuDatabase_6.Size = New System.Drawing.Size(212, 22)
		Me._mnuDatabase_6.Text = "&Egenskaber"
		'
		'_mnuDebug_0
		'
		Me.mnuDebug.SetIndex(Me._mnuDebug_0, CType(0, Short))
		Me._mnuDebug_0.Name = "_mnuDebug_0"
		Me._mnuDebug_0.Size = New System.Drawing.Size(205, 22)
		Me._mnuDebug_0.Text = "<&View Desktop>"
		'
		'_mnuDebug_1
		'
		Me.mnuDebug.SetIndex(Me._mnuDebug_1, CType(1, Short))
		Me._mnuDebug_1.Name = "_mnuDebug_1"
		Me._mnuDebug_1.Size = New System.Drawing.Size(205, 22)
		Me._mnuDebug_1.Text = "<&View Database Codes>"
		'
		'_mnuEdit_1
		'
		Me.mnuEdit.SetIndex(Me._mnuEdit_1, CType(1, Short))
		Me._mnuEdit_1.Name = "_mnuEdit_1"
		Me._mnuEdit_1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
		Me._mnuEdit_1.Size = New System.Drawing.Size(179, 22)
		Me._mnuEdit_1.Text = "<K&opier>"
		'
		'_mnuEdit_2
		'
		Me.mnuEdit.SetIndex(Me._mnuEdit_2, CType(2, Short))
		Me._mnuEdit_2.Name = "_mnuEdit_2"
		Me._mnuEdit_2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
		Me._mnuEdit_2.Size = New System.Drawing.Size(179, 22)
		Me._mnuEdit_2.Text = "<&Sæd ind>"
		'
		'_mnuEdit_4
		'
		Me.mnuEdit.SetIndex(Me._mnuEdit_4, CType(4, Short))
		Me._mnuEdit_4.Name = "_mnuEdit_4"
		Me._mnuEdit_4.ShortcutKeys = System.Windows.Forms.Keys.Delete
		Me._mnuEdit_4.Size = New System.Drawing.Size(179, 22)
		Me._mnuEdit_4.Text = "<Sle&t>"
		'
		'_mnuEdit_6
		'
		Me.mnuEdit.SetIndex(Me._mnuEdit_6, CType(6, Short))
		Me._mnuEdit_6.Name = "_mnuEdit_6"
		Me._mnuEdit_6.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
		Me._mnuEdit_6.Size = New System.Drawing.Size(179, 22)
		Me._mnuEdit_6.Text = "<Vælg &alt>"
		'
		'_mnuEdit_8
		'
		Me.mnuEdit.SetIndex(Me._mnuEdit_8, CType(8, Short))
		Me._mnuEdit_8.Name = "_mnuEdit_8"
		Me._mnuEdit_8.Size = New System.Drawing.Size(179, 22)
		Me._mnuEdit_8.Text = "<&Egenskaber>"
		'
		'_mnuFile_0
		'
		Me.mnuFile.SetIndex(Me._mnuFile_0, CType(0, Short))
		Me._mnuFile_0.Name = "_mnuFile_0"
		Me._mnuFile_0.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
		Me._mnuFile_0.Size = New System.Drawing.Size(178, 22)
		Me._mnuFile_0.Text = "<&Ny...>"
		'
		'_mnuFile_1
		'
		Me.mnuFile.SetIndex(Me._mnuFile_1, CType(1, Short))
		Me._mnuFile_1.Name = "_mnuFile_1"
		Me._mnuFile_1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
		Me._mnuFile_1.Size = New System.Drawing.Size(178, 22)
		Me._mnuFile_1.Text = "<&Åben...>"
		'
		'_mnuFile_6
		'
		Me.mnuFile.SetIndex(Me._mnuFile_6, CType(6, Short))
		Me._mnuFile_6.Name = "_mnuFile_6"
		Me._mnuFile_6.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
		Me._mnuFile_6.Size = New System.Drawing.Size(178, 22)
		Me._mnuFile_6.Text = "<&Afslut>"
		'
		'_mnuHelp_0
		'
		Me.mnuHelp.SetIndex(Me._mnuHelp_0, CType(0, Short))
		Me._mnuHelp_0.Name = "_mnuHelp_0"
		Me._mnuHelp_0.ShortcutKeys = System.Windows.Forms.Keys.F1
		Me._mnuHelp_0.Size = New System.Drawing.Size(247, 22)
		Me._mnuHelp_0.Text = "<&Support>"
		'
		'_mnuHelp_1
		'
		Me.mnuHelp.SetIndex(Me._mnuHelp_1, CType(1, Short))
		Me._mnuHelp_1.Name = "_mnuHelp_1"
		Me._mnuHelp_1.Size = New System.Drawing.Size(247, 22)
		Me._mnuHelp_1.Text = "<&Index...>"
		Me._mnuHelp_1.Visible = False
		'
		'_mnuHelp_2
		'
		Me.mnuHelp.SetIndex(Me._mnuHelp_2, CType(2, Short))
		Me._mnuHelp_2.Name = "_mnuHelp_2"
		Me._mnuHelp_2.Size = New System.Drawing.Size(247, 22)
		Me._mnuHelp_2.Text = "<&Søg>"
		Me._mnuHelp_2.Visible = False
		'
		'_mnuHelp_5
		'
		Me.mnuHelp.SetIndex(Me._mnuHelp_5, CType(5, Short))
		Me._mnuHelp_5.Name = "_mnuHelp_5"
		Me._mnuHelp_5.Size = New System.Drawing.Size(247, 22)
		Me._mnuHelp_5.Text = "<Velvotro på &webbet>"
		'
		'_mnuHelp_7
		'
		Me.mnuHelp.SetIndex(Me._mnuHelp_7, CType(7, Short))
		Me._mnuHelp_7.Name = "_mnuHelp_7"
		Me._mnuHelp_7.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
		Me._mnuHelp_7.Size = New System.Drawing.Size(247, 22)
		Me._mnuHelp_7.Text = "<&Om velvotro constructor>"
		'
		'_mnuMain_0
		'
		Me._mnuMain_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuFile_0, Me._mnuFile_1, Me._mnuFile_2, Me._mnuFile_6})
		Me.mnuMain.SetIndex(Me._mnuMain_0, CType(0, Short))
		Me._mnuMain_0.Name = "_mnuMain_0"
		Me._mnuMain_0.Size = New System.Drawing.Size(55, 20)
		Me._mnuMain_0.Text = "<&Filer>"
		'
		'_mnuFile_2
		'
		Me._mnuFile_2.Name = "_mnuFile_2"
		Me._mnuFile_2.Size = New System.Drawing.Size(175, 6)
		'
		'_mnuMain_1
		'
		Me._mnuMain_1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuEdit_1, Me._mnuEdit_2, Me._mnuEdit_3, Me._mnuEdit_4, Me._mnuEdit_5, Me._mnuEdit_6, Me._mnuEdit_7, Me._mnuEdit_8})
		Me.mnuMain.SetIndex(Me._mnuMain_1, CType(1, Short))
		Me._mnuMain_1.Name = "_mnuMain_1"
		Me._mnuMain_1.Size = New System.Drawing.Size(72, 20)
		Me._mnuMain_1.Text = "<&Rediger>"
		'
		'_mnuEdit_3
		'
		Me._mnuEdit_3.Name = "_mnuEdit_3"
		Me._mnuEdit_3.Size = New System.Drawing.Size(176, 6)
		'
		'_mnuEdit_5
		'
		Me._mnuEdit_5.Name = "_mnuEdit_5"
		Me._mnuEdit_5.Size = New System.Drawing.Size(176, 6)
		'
		'_mnuEdit_7
		'
		Me._mnuEdit_7.Name = "_mnuEdit_7"
		Me._mnuEdit_7.Size = New System.Drawing.Size(176, 6)
		'
		'_mnuMain_2
		'
		Me._mnuMain_2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuDatabase_0, Me._mnuDatabase_1, Me._mnuDatabase_2, Me._mnuDatabase_3, Me._mnuDatabase_4, Me._mnuDatabase_5, Me._mnuDatabase_6})
		Me.mnuMain.SetIndex(Me._mnuMain_2, CType(2, Short))
		Me._mnuMain_2.Name = "_mnuMain_2"
		Me._mnuMain_2.Size = New System.Drawing.Size(81, 20)
		Me._mnuMain_2.Text = "<&Database>"
		'
		'_mnuDatabase_3
		'
		Me._mnuDatabase_3.Name = "_mnuDatabase_3"
		Me._mnuDatabase_3.Size = New System.Drawing.Size(209, 6)
		'
		'_mnuDatabase_5
		'
		Me._mnuDatabase_5.Name = "_mnuDatabase_5"
		Me._mnuDatabase_5.Size = New System.Drawing.Size(209, 6)
		'
		'_mnuMain_3
		'
		Me._mnuMain_3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuProject_0, Me._mnuProject_1, Me._mnuProject_2, Me._mnuProject_3, Me._mnuProject_4, Me._mnuProject_5, Me._mnuProject_6})
		Me.mnuMain.SetIndex(Me._mnuMain_3, CType(3, Short))
		Me._mnuMain_3.Name = "_mnuMain_3"
		Me._mnuMain_3.Size = New System.Drawing.Size(69, 20)
		Me._mnuMain_3.Text = "<&Projekt>"
		'
		'_mnuProject_0
		'
		Me._mnuProject_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuProjectNew_0, Me._mnuProjectNew_1, Me._mnuProjectNew_2, Me._mnuProjectNew_3, Me._mnuProjectNew_5, Me._mnuProjectNew_6})
		Me.mnuProject.SetIndex(Me._mnuProject_0, CType(0, Short))
		Me._mnuProject_0.Name = "_mnuProject_0"
		Me._mnuProject_0.Size = New System.Drawing.Size(147, 22)
		Me._mnuProject_0.Text = "<&Ny>"
		'
		'_mnuProjectNew_0
		'
		Me.mnuProjectNew.SetIndex(Me._mnuProjectNew_0, CType(0, Short))
		Me._mnuProjectNew_0.Name = "_mnuProjectNew_0"
		Me._mnuProjectNew_0.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
		Me._mnuProjectNew_0.Size = New System.Drawing.Size(196, 22)
		Me._mnuProjectNew_0.Text = "<&Bygningsdel>"
		'
		'_mnuProjectNew_1
		'
		Me.mnuProjectNew.SetIndex(Me._mnuProjectNew_1, CType(1, Short))
		Me._mnuProjectNew_1.Name = "_mnuProjectNew_1"
		Me._mnuProjectNew_1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
		Me._mnuProjectNew_1.Size = New System.Drawing.Size(196, 22)
		Me._mnuProjectNew_1.Text = "<&Detalie>"
		'
		'_mnuProjectNew_2
		'
		Me.mnuProjectNew.SetIndex(Me._mnuProjectNew_2, CType(2, Short))
		Me._mnuProjectNew_2.Name = "_mnuProjectNew_2"
		Me._mnuProjectNew_2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
		Me._mnuProjectNew_2.Size = New System.Drawing.Size(196, 22)
		Me._mnuProjectNew_2.Text = "<D&okument>"
		'
		'_mnuProjectNew_3
		'
		Me.mnuProjectNew.SetIndex(Me._mnuProjectNew_3, CType(3, Short))
		Me._mnuProjectNew_3.Name = "_mnuProjectNew_3"
		Me._mnuProjectNew_3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
		Me._mnuProjectNew_3.Size = New System.Drawing.Size(196, 22)
		Me._mnuProjectNew_3.Text = "<&Kontakt>"
		'
		'_mnuProjectNew_5
		'
		Me.mnuProjectNew.SetIndex(Me._mnuProjectNew_5, CType(5, Short))
		Me._mnuProjectNew_5.Name = "_mnuProjectNew_5"
		Me._mnuProjectNew_5.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
		Me._mnuProjectNew_5.Size = New System.Drawing.Size(196, 22)
		Me._mnuProjectNew_5.Text = "<&Rum>"
		'
		'_mnuProjectNew_6
		'
		Me.mnuProjectNew.SetIndex(Me._mnuProjectNew_6, CType(6, Short))
		Me._mnuProjectNew_6.Name = "_mnuProjectNew_6"
		Me._mnuProjectNew_6.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
		Me._mnuProjectNew_6.Size = New System.Drawing.Size(196, 22)
		Me._mnuProjectNew_6.Text = "<&Fil>"
		'
		'_mnuProject_1
		'
		Me._mnuProject_1.Name = "_mnuProject_1"
		Me._mnuProject_1.Size = New System.Drawing.Size(144, 6)
		'
		'_mnuProject_2
		'
		Me.mnuProject.SetIndex(Me._mnuProject_2, CType(2, Short))
		Me._mnuProject_2.Name = "_mnuProject_2"
		Me._mnuProject_2.Size = New System.Drawing.Size(147, 22)
		Me._mnuProject_2.Text = "<&Sikkerhed>"
		'
		'_mnuProject_3
		'
		Me._mnuProject_3.Name = "_mnuProject_3"
		Me._mnuProject_3.Size = New System.Drawing.Size(144, 6)
		'
		'_mnuProject_4
		'
		Me.mnuProject.SetIndex(Me._mnuProject_4, CType(4, Short))
		Me._mnuProject_4.Name = "_mnuProject_4"
		Me._mnuProject_4.Size = New System.Drawing.Size(147, 22)
		Me._mnuProject_4.Text = "<&Offentlig>"
		'
		'_mnuProject_5
		'
		Me._mnuProject_5.Name = "_mnuProject_5"
		Me._mnuProject_5.Size = New System.Drawing.Size(144, 6)
		'
		'_mnuProject_6
		'
		Me.mnuProject.SetIndex(Me._mnuProject_6, CType(6, Short))
		Me._mnuProject_6.Name = "_mnuProject_6"
		Me._mnuProject_6.Size = New System.Drawing.Size(147, 22)
		Me._mnuProject_6.Text = "&Egenskaber"
		'
		'_mnuMain_4
		'
		Me._mnuMain_4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuTools_0, Me._mnuTools_2, Me._mnuTools_4})
		Me.mnuMain.SetIndex(Me._mnuMain_4, CType(4, Short))
		Me._mnuMain_4.Name = "_mnuMain_4"
		Me._mnuMain_4.Size = New System.Drawing.Size(86, 20)
		Me._mnuMain_4.Text = "<&Fun&ktioner>"
		'
		'_mnuTools_0
		'
		Me.mnuTools.SetIndex(Me._mnuTools_0, CType(0, Short))
		Me._mnuTools_0.Name = "_mnuTools_0"
		Me._mnuTools_0.Size = New System.Drawing.Size(161, 22)
		Me._mnuTools_0.Text = "<&Vis beskeder>"
		Me._mnuTools_0.Visible = False
		'
		'_mnuTools_2
		'
		Me.mnuTools.SetIndex(Me._mnuTools_2, CType(2, Short))
		Me._mnuTools_2.Name = "_mnuTools_2"
		Me._mnuTools_2.Size = New System.Drawing.Size(161, 22)
		Me._mnuTools_2.Text = "<&Indstillinger>"
		'
		'_mnuTools_4
		'
		Me.mnuTools.SetIndex(Me._mnuTools_4, CType(4, Short))
		Me._mnuTools_4.Name = "_mnuTools_4"
		Me._mnuTools_4.Size = New System.Drawing.Size(161, 22)
		Me._mnuTools_4.Text = "<&Lås licens>"
		'
		'_mnuMain_5
		'
		Me._mnuMain_5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuHelp_0, Me._mnuHelp_1, Me._mnuHelp_2, Me._mnuHelp_3, Me._mnuHelp_5, Me._mnuHelp_6, Me._mnuHelp_7})
		Me.mnuMain.SetIndex(Me._mnuMain_5, CType(5, Short))
		Me._mnuMain_5.Name = "_mnuMain_5"
		Me._mnuMain_5.Size = New System.Drawing.Size(63, 20)
		Me._mnuMain_5.Text = "<&Hjælp>"
		'
		'_mnuHelp_3
		'
		Me._mnuHelp_3.Name = "_mnuHelp_3"
		Me._mnuHelp_3.Size = New System.Drawing.Size(244, 6)
		'
		'_mnuHelp_6
		'
		Me._mnuHelp_6.Name = "_mnuHelp_6"
		Me._mnuHelp_6.Size = New System.Drawing.Size(244, 6)
		'
		'_mnuMain_8
		'
		Me._mnuMain_8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuDebug_0, Me._mnuDebug_1})
		Me.mnuMain.SetIndex(Me._mnuMain_8, CType(8, Short))
		Me._mnuMain_8.Name = "_mnuMain_8"
		Me._mnuMain_8.Size = New System.Drawing.Size(66, 20)
		Me._mnuMain_8.Text = "<&Debug>"
		Me._mnuMain_8.Visible = False
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuMain_0, Me._mnuMain_1, Me._mnuMain_2, Me._mnuMain_3, Me._mnuMain_4, Me._mnuMain_5, Me._mnuMain_8})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(738, 24)
		Me.MainMenu1.TabIndex = 10
		'
		'tlbMain
		'
		Me.tlbMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tlbMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlbMain.BackColor = System.Drawing.SystemColors.Control
		Me.tlbMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tlbMain.CanChangeView = False
		Me.tlbMain.CanGoBack = False
		Me.tlbMain.CanGoForward = False
		Me.tlbMain.CurrentItem = Nothing
		Me.tlbMain.Cursor = System.Windows.Forms.Cursors.Default
		Me.tlbMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tlbMain.ForeColor = System.Drawing.SystemColors.ControlText
		Me.tlbMain.Location = New System.Drawing.Point(0, 22)
		Me.tlbMain.MainView = True
		Me.tlbMain.Name = "tlbMain"
		Me.tlbMain.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tlbMain.Size = New System.Drawing.Size(738, 46)
		Me.tlbMain.TabIndex = 9
		Me.tlbMain.WebMode = False
		'
		'SplitContainer1
		'
		Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SplitContainer1.DataBindings.Add(New System.Windows.Forms.Binding("SplitterDistance", My.MySettings.Default, "frmMain_splitterDistance", True))
		Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.SplitContainer1.Location = New System.Drawing.Point(0, 66)
		Me.SplitContainer1.Name = "SplitContainer1"
		'
		'SplitContainer1.Panel1
		'
		Me.SplitContainer1.Panel1.Controls.Add(Me.ctlTreeView)
		'
		'SplitContainer1.Panel2
		'
		Me.SplitContainer1.Panel2.Controls.Add(Me.ctlMainView)
		Me.SplitContainer1.Size = New System.Drawing.Size(738, 544)
		Me.SplitContainer1.SplitterDistance = My.MySettings.Default.frmMain_splitterDistance
		Me.SplitContainer1.TabIndex = 13
		'
		'ctlTreeView
		'
		Me.ctlTreeView.BackColor = System.Drawing.SystemColors.Control
		Me.ctlTreeView.Cursor = System.Windows.Forms.Cursors.Default
		Me.ctlTreeView.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ctlTreeView.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlTreeView.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ctlTreeView.Location = New System.Drawing.Point(0, 0)
        Me.ctlTreeView.Name = "ctlTreeView"
		Me.ctlTreeView.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ctlTreeView.Size = New System.Drawing.Size(200, 544)
        Me.ctlTreeView.TabIndex = 1
		'
		'ctlMainView
		'
		Me.ctlMainView.BackColor = System.Drawing.SystemColors.Control
		Me.ctlMainView.Cursor = System.Windows.Forms.Cursors.Default
		Me.ctlMainView.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ctlMainView.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlMainView.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ctlMainView.Location = New System.Drawing.Point(0, 0)
		Me.ctlMainView.Name = "ctlMainView"
		Me.ctlMainView.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ctlMainView.Size = New System.Drawing.Size(534, 544)
		Me.ctlMainView.TabIndex = 2
		'
		'ctlSpinner
		'
		Me.ctlSpinner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ctlSpinner.BackColor = System.Drawing.Color.White
		Me.ctlSpinner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlSpinner.Location = New System.Drawing.Point(696, 25)
		Me.ctlSpinner.Name = "ctlSpinner"
		Me.ctlSpinner.ShowBorder = True
		Me.ctlSpinner.Size = New System.Drawing.Size(40, 40)
		Me.ctlSpinner.TabIndex = 14
		'
		'Button1
		'
		Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Button1.Location = New System.Drawing.Point(615, 30)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(75, 23)
		Me.Button1.TabIndex = 15
		Me.Button1.Text = "Søg"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'SearchField
		'
		Me.SearchField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SearchField.Location = New System.Drawing.Point(480, 31)
		Me.SearchField.Name = "SearchField"
		Me.SearchField.Size = New System.Drawing.Size(129, 21)
		Me.SearchField.TabIndex = 16
		'
		'frmMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(738, 629)
		Me.Controls.Add(Me.SearchField)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.ctlSpinner)
		Me.Controls.Add(Me.tlbMain)
		Me.Controls.Add(Me.SplitContainer1)
		Me.Controls.Add(Me.TXTextControl)
		Me.Controls.Add(Me.barMain)
		Me.Controls.Add(Me.ctl3Dline1)
		Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(262, 230)
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "<velvotro constructor>"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		CType(Me.mnuDatabase, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuDatabaseNew, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuDebug, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuEdit, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuFile, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuHelp, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuMain, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuProject, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuProjectNew, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuTools, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.SplitContainer1.Panel1.ResumeLayout(False)
		Me.SplitContainer1.Panel2.ResumeLayout(False)
		Me.SplitContainer1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents ctlTreeView As ObvaFen.ctlTreeView
	Public WithEvents ctlMainView As ctlView
	Public WithEvents tlbMain As ctlToolbar
	Friend WithEvents ctlSpinner As ctlSpinningLogo
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents SearchField As System.Windows.Forms.TextBox
End Class
