<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserImport
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	Public WithEvents btnReverse As System.Windows.Forms.Button
	Public WithEvents btnSelectNone As System.Windows.Forms.Button
	Public WithEvents btnSelectAll As System.Windows.Forms.Button
	Public WithEvents cmbLevels As System.Windows.Forms.ComboBox
	Public WithEvents btnImport As System.Windows.Forms.Button
	Public WithEvents lstBrugere As System.Windows.Forms.ListView
	Public WithEvents txtMachineName As System.Windows.Forms.TextBox
	Public WithEvents _optSource_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optSource_0 As System.Windows.Forms.RadioButton
    Public WithEvents cmbDatabases As ctlCombo
	Public WithEvents pb As System.Windows.Forms.ProgressBar
    Public WithEvents btnClose As System.Windows.Forms.Button
    Public WithEvents btnCopy As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Shape1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents optSource As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUserImport))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.btnReverse = New System.Windows.Forms.Button
        Me.btnSelectNone = New System.Windows.Forms.Button
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.cmbLevels = New System.Windows.Forms.ComboBox
        Me.btnImport = New System.Windows.Forms.Button
        Me.lstBrugere = New System.Windows.Forms.ListView
        Me.txtMachineName = New System.Windows.Forms.TextBox
        Me._optSource_1 = New System.Windows.Forms.RadioButton
        Me._optSource_0 = New System.Windows.Forms.RadioButton
        Me.cmbDatabases = New ctlCombo
        Me.pb = New System.Windows.Forms.ProgressBar
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnCopy = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Shape1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.optSource = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.optSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Importer brugere"
        Me.ClientSize = New System.Drawing.Size(518, 384)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmUserImport"
        Me.btnReverse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnReverse.Text = "Reverser"
        Me.btnReverse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReverse.Size = New System.Drawing.Size(89, 25)
        Me.btnReverse.Location = New System.Drawing.Point(416, 160)
        Me.btnReverse.TabIndex = 9
        Me.btnReverse.BackColor = System.Drawing.SystemColors.Control
        Me.btnReverse.CausesValidation = True
        Me.btnReverse.Enabled = True
        Me.btnReverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReverse.TabStop = True
        Me.btnReverse.Name = "btnReverse"
        Me.btnSelectNone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSelectNone.Text = "Vælg &ingen"
        Me.btnSelectNone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectNone.Size = New System.Drawing.Size(89, 25)
        Me.btnSelectNone.Location = New System.Drawing.Point(416, 128)
        Me.btnSelectNone.TabIndex = 8
        Me.btnSelectNone.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectNone.CausesValidation = True
        Me.btnSelectNone.Enabled = True
        Me.btnSelectNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectNone.TabStop = True
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSelectAll.Text = "Vælg &alle"
        Me.btnSelectAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.Size = New System.Drawing.Size(89, 25)
        Me.btnSelectAll.Location = New System.Drawing.Point(416, 96)
        Me.btnSelectAll.TabIndex = 7
        Me.btnSelectAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectAll.CausesValidation = True
        Me.btnSelectAll.Enabled = True
        Me.btnSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectAll.TabStop = True
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.cmbLevels.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLevels.Size = New System.Drawing.Size(321, 21)
        Me.cmbLevels.Location = New System.Drawing.Point(88, 317)
        Me.cmbLevels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLevels.TabIndex = 11
        Me.cmbLevels.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLevels.CausesValidation = True
        Me.cmbLevels.Enabled = True
        Me.cmbLevels.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLevels.IntegralHeight = True
        Me.cmbLevels.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLevels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLevels.Sorted = False
        Me.cmbLevels.TabStop = True
        Me.cmbLevels.Visible = True
        Me.cmbLevels.Name = "cmbLevels"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnImport.Text = "&Hent brugere"
        Me.btnImport.Enabled = False
        Me.btnImport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImport.Size = New System.Drawing.Size(89, 25)
        Me.btnImport.Location = New System.Drawing.Point(416, 48)
        Me.btnImport.TabIndex = 4
        Me.btnImport.BackColor = System.Drawing.SystemColors.Control
        Me.btnImport.CausesValidation = True
        Me.btnImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnImport.TabStop = True
        Me.btnImport.Name = "btnImport"
        Me.lstBrugere.Size = New System.Drawing.Size(391, 215)
        Me.lstBrugere.Location = New System.Drawing.Point(17, 97)
        Me.lstBrugere.TabIndex = 6
        Me.lstBrugere.LabelWrap = True
        Me.lstBrugere.HideSelection = True
        Me.lstBrugere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstBrugere.BackColor = System.Drawing.SystemColors.Window
        Me.lstBrugere.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBrugere.LabelEdit = True
        Me.lstBrugere.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstBrugere.Name = "lstBrugere"
        Me.txtMachineName.AutoSize = False
        Me.txtMachineName.Size = New System.Drawing.Size(281, 21)
        Me.txtMachineName.Location = New System.Drawing.Point(128, 48)
        Me.txtMachineName.TabIndex = 3
        Me.txtMachineName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMachineName.AcceptsReturn = True
        Me.txtMachineName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMachineName.BackColor = System.Drawing.SystemColors.Window
        Me.txtMachineName.CausesValidation = True
        Me.txtMachineName.Enabled = True
        Me.txtMachineName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMachineName.HideSelection = True
        Me.txtMachineName.ReadOnly = False
        Me.txtMachineName.MaxLength = 0
        Me.txtMachineName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMachineName.Multiline = False
        Me.txtMachineName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMachineName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtMachineName.TabStop = True
        Me.txtMachineName.Visible = True
        Me.txtMachineName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMachineName.Name = "txtMachineName"
        Me._optSource_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optSource_1.Text = "Fra WinNT"
        Me._optSource_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSource_1.Size = New System.Drawing.Size(105, 17)
        Me._optSource_1.Location = New System.Drawing.Point(16, 51)
        Me._optSource_1.TabIndex = 2
        Me._optSource_1.Checked = True
        Me._optSource_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optSource_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSource_1.CausesValidation = True
        Me._optSource_1.Enabled = True
        Me._optSource_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSource_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSource_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSource_1.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optSource_1.TabStop = True
        Me._optSource_1.Visible = True
        Me._optSource_1.Name = "_optSource_1"
        Me._optSource_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optSource_0.Text = "Fra database"
        Me._optSource_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSource_0.Size = New System.Drawing.Size(105, 17)
        Me._optSource_0.Location = New System.Drawing.Point(16, 19)
        Me._optSource_0.TabIndex = 0
        Me._optSource_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optSource_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSource_0.CausesValidation = True
        Me._optSource_0.Enabled = True
        Me._optSource_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSource_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSource_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSource_0.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optSource_0.TabStop = True
        Me._optSource_0.Checked = False
        Me._optSource_0.Visible = True
        Me._optSource_0.Name = "_optSource_0"
        Me.cmbDatabases.Size = New System.Drawing.Size(281, 21)
        Me.cmbDatabases.Location = New System.Drawing.Point(128, 16)
        Me.cmbDatabases.TabIndex = 1
        Me.cmbDatabases.Name = "cmbDatabases"
        Me.pb.Size = New System.Drawing.Size(393, 11)
        Me.pb.Location = New System.Drawing.Point(16, 352)
        Me.pb.TabIndex = 14
        Me.pb.Name = "pb"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.btnClose
        Me.btnClose.Text = "&Luk"
        Me.btnClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Size = New System.Drawing.Size(89, 25)
        Me.btnClose.Location = New System.Drawing.Point(416, 347)
        Me.btnClose.TabIndex = 13
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.CausesValidation = True
        Me.btnClose.Enabled = True
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.TabStop = True
        Me.btnClose.Name = "btnClose"
        Me.btnCopy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCopy.Text = "&Kopier"
        Me.btnCopy.Enabled = False
        Me.btnCopy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.Size = New System.Drawing.Size(89, 25)
        Me.btnCopy.Location = New System.Drawing.Point(416, 316)
        Me.btnCopy.TabIndex = 12
        Me.btnCopy.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopy.CausesValidation = True
        Me.btnCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCopy.TabStop = True
        Me.btnCopy.Name = "btnCopy"
        Me.Label1.Text = "Kopier som"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.Location = New System.Drawing.Point(16, 322)
        Me.Label1.TabIndex = 10
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.Shape1.Size = New System.Drawing.Size(393, 217)
        Me.Shape1.Location = New System.Drawing.Point(16, 96)
        Me.Shape1.BackColor = System.Drawing.Color.Transparent
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Visible = True
        Me.Shape1.Name = "Shape1"
        Me.Label2.Text = "Vælg brugere som skal tilføjes databasen"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Size = New System.Drawing.Size(233, 17)
        Me.Label2.Location = New System.Drawing.Point(16, 80)
        Me.Label2.TabIndex = 5
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        Me.Controls.Add(btnReverse)
        Me.Controls.Add(btnSelectNone)
        Me.Controls.Add(btnSelectAll)
        Me.Controls.Add(cmbLevels)
        Me.Controls.Add(btnImport)
        Me.Controls.Add(lstBrugere)
        Me.Controls.Add(txtMachineName)
        Me.Controls.Add(_optSource_1)
        Me.Controls.Add(_optSource_0)
        Me.Controls.Add(cmbDatabases)
        Me.Controls.Add(pb)
        Me.Controls.Add(btnClose)
        Me.Controls.Add(btnCopy)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Shape1)
        Me.Controls.Add(Label2)
        Me.optSource.SetIndex(_optSource_1, CType(1, Short))
        Me.optSource.SetIndex(_optSource_0, CType(0, Short))
        CType(Me.optSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
