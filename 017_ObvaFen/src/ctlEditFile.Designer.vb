<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlEditFile
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
        UserControl_Initialize()
	End Sub
	'UserControl1 overrides dispose to clean up the component list.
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
    Friend WithEvents txtComments As ctlMultiTextBox
	Friend WithEvents btnOpen As System.Windows.Forms.Button
	Friend WithEvents btnSaveAs As System.Windows.Forms.Button
	Friend WithEvents btnUpdate As System.Windows.Forms.Button
	Friend WithEvents lblComments As System.Windows.Forms.Label
	Friend WithEvents lblFileNameValue As System.Windows.Forms.Label
	Friend WithEvents lblFileTypeValue As System.Windows.Forms.Label
	Friend WithEvents lblFileChanged As System.Windows.Forms.Label
	Friend WithEvents lblFileChangedValue As System.Windows.Forms.Label
	Friend WithEvents lblFileSizeValue As System.Windows.Forms.Label
	Friend WithEvents lblFilesize As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlEditFile))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtComments = New ctlMultiTextBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSaveAs = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblFileNameValue = New System.Windows.Forms.Label()
        Me.lblFileTypeValue = New System.Windows.Forms.Label()
        Me.lblFileChanged = New System.Windows.Forms.Label()
        Me.lblFileChangedValue = New System.Windows.Forms.Label()
        Me.lblFileSizeValue = New System.Windows.Forms.Label()
        Me.lblFilesize = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'ctlEditFile
        '
        Me.ClientSize = New System.Drawing.Size(608, 365)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditFile"
        '
        'txtComments
        '
        Me.txtComments.Size = New System.Drawing.Size(321, 161)
        Me.txtComments.Location = New System.Drawing.Point(56, 160)
        Me.txtComments.TabIndex = 10
        Me.txtComments.Name = "txtComments"
        '
        'btnOpen
        '
        Me.btnOpen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOpen.Text = "<Åben >>>"
        Me.btnOpen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpen.Size = New System.Drawing.Size(80, 25)
        Me.btnOpen.Location = New System.Drawing.Point(56, 102)
        Me.btnOpen.TabIndex = 6
        Me.btnOpen.BackColor = System.Drawing.SystemColors.Control
        Me.btnOpen.CausesValidation = True
        Me.btnOpen.Enabled = True
        Me.btnOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOpen.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOpen.TabStop = True
        Me.btnOpen.Name = "btnOpen"
        '
        'btnSaveAs
        '
        Me.btnSaveAs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAs.Text = "<&Gem som...>"
        Me.btnSaveAs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAs.Size = New System.Drawing.Size(80, 25)
        Me.btnSaveAs.Location = New System.Drawing.Point(144, 102)
        Me.btnSaveAs.TabIndex = 7
        Me.btnSaveAs.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveAs.CausesValidation = True
        Me.btnSaveAs.Enabled = True
        Me.btnSaveAs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSaveAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSaveAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSaveAs.TabStop = True
        Me.btnSaveAs.Name = "btnSaveAs"
        '
        'btnUpdate
        '
        Me.btnUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUpdate.Text = "<&Opdater fra fil...>"
        Me.btnUpdate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.Size = New System.Drawing.Size(80, 25)
        Me.btnUpdate.Location = New System.Drawing.Point(296, 102)
        Me.btnUpdate.TabIndex = 8
        Me.btnUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnUpdate.CausesValidation = True
        Me.btnUpdate.Enabled = True
        Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUpdate.TabStop = True
        Me.btnUpdate.Name = "btnUpdate"
        '
        'lblComments
        '
        Me.lblComments.Text = "<&Kommentarer>"
        Me.lblComments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComments.Size = New System.Drawing.Size(193, 20)
        Me.lblComments.Location = New System.Drawing.Point(56, 142)
        Me.lblComments.TabIndex = 9
        Me.lblComments.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblComments.BackColor = System.Drawing.SystemColors.Control
        Me.lblComments.Enabled = True
        Me.lblComments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComments.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComments.UseMnemonic = True
        Me.lblComments.Visible = True
        Me.lblComments.AutoSize = False
        Me.lblComments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblComments.Name = "lblComments"
        '
        'lblFileNameValue
        '
        Me.lblFileNameValue.Text = "<filnavn>"
        Me.lblFileNameValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileNameValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFileNameValue.Size = New System.Drawing.Size(401, 17)
        Me.lblFileNameValue.Location = New System.Drawing.Point(104, 6)
        Me.lblFileNameValue.TabIndex = 0
        Me.lblFileNameValue.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFileNameValue.BackColor = System.Drawing.Color.Transparent
        Me.lblFileNameValue.Enabled = True
        Me.lblFileNameValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileNameValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileNameValue.UseMnemonic = True
        Me.lblFileNameValue.Visible = True
        Me.lblFileNameValue.AutoSize = False
        Me.lblFileNameValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFileNameValue.Name = "lblFileNameValue"
        '
        'lblFileTypeValue
        '
        Me.lblFileTypeValue.Text = "<filnavn>"
        Me.lblFileTypeValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileTypeValue.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblFileTypeValue.Size = New System.Drawing.Size(409, 17)
        Me.lblFileTypeValue.Location = New System.Drawing.Point(104, 22)
        Me.lblFileTypeValue.TabIndex = 1
        Me.lblFileTypeValue.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFileTypeValue.BackColor = System.Drawing.Color.Transparent
        Me.lblFileTypeValue.Enabled = True
        Me.lblFileTypeValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileTypeValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileTypeValue.UseMnemonic = True
        Me.lblFileTypeValue.Visible = True
        Me.lblFileTypeValue.AutoSize = False
        Me.lblFileTypeValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFileTypeValue.Name = "lblFileTypeValue"
        '
        'lblFileChanged
        '
        Me.lblFileChanged.Text = "<Fil ændret>"
        Me.lblFileChanged.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileChanged.Size = New System.Drawing.Size(73, 17)
        Me.lblFileChanged.Location = New System.Drawing.Point(56, 54)
        Me.lblFileChanged.TabIndex = 2
        Me.lblFileChanged.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFileChanged.BackColor = System.Drawing.Color.Transparent
        Me.lblFileChanged.Enabled = True
        Me.lblFileChanged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileChanged.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileChanged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileChanged.UseMnemonic = True
        Me.lblFileChanged.Visible = True
        Me.lblFileChanged.AutoSize = False
        Me.lblFileChanged.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFileChanged.Name = "lblFileChanged"
        '
        'lblFileChangedValue
        '
        Me.lblFileChangedValue.Text = "<filnavn>"
        Me.lblFileChangedValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileChangedValue.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblFileChangedValue.Size = New System.Drawing.Size(249, 17)
        Me.lblFileChangedValue.Location = New System.Drawing.Point(144, 54)
        Me.lblFileChangedValue.TabIndex = 3
        Me.lblFileChangedValue.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFileChangedValue.BackColor = System.Drawing.Color.Transparent
        Me.lblFileChangedValue.Enabled = True
        Me.lblFileChangedValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileChangedValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileChangedValue.UseMnemonic = True
        Me.lblFileChangedValue.Visible = True
        Me.lblFileChangedValue.AutoSize = False
        Me.lblFileChangedValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFileChangedValue.Name = "lblFileChangedValue"
        '
        'lblFileSizeValue
        '
        Me.lblFileSizeValue.Text = "<filnavn>"
        Me.lblFileSizeValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileSizeValue.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblFileSizeValue.Size = New System.Drawing.Size(249, 17)
        Me.lblFileSizeValue.Location = New System.Drawing.Point(144, 70)
        Me.lblFileSizeValue.TabIndex = 5
        Me.lblFileSizeValue.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFileSizeValue.BackColor = System.Drawing.Color.Transparent
        Me.lblFileSizeValue.Enabled = True
        Me.lblFileSizeValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileSizeValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileSizeValue.UseMnemonic = True
        Me.lblFileSizeValue.Visible = True
        Me.lblFileSizeValue.AutoSize = False
        Me.lblFileSizeValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFileSizeValue.Name = "lblFileSizeValue"
        '
        'lblFilesize
        '
        Me.lblFilesize.Text = "<Fil størrelse>"
        Me.lblFilesize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilesize.Size = New System.Drawing.Size(73, 17)
        Me.lblFilesize.Location = New System.Drawing.Point(56, 70)
        Me.lblFilesize.TabIndex = 4
        Me.lblFilesize.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFilesize.BackColor = System.Drawing.Color.Transparent
        Me.lblFilesize.Enabled = True
        Me.lblFilesize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilesize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilesize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilesize.UseMnemonic = True
        Me.lblFilesize.Visible = True
        Me.lblFilesize.AutoSize = False
        Me.lblFilesize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFilesize.Name = "lblFilesize"
        '
        'ctlEditFile
        '
        Me.Controls.Add(txtComments)
        Me.Controls.Add(btnOpen)
        Me.Controls.Add(btnSaveAs)
        Me.Controls.Add(btnUpdate)
        Me.Controls.Add(lblComments)
        Me.Controls.Add(lblFileNameValue)
        Me.Controls.Add(lblFileTypeValue)
        Me.Controls.Add(lblFileChanged)
        Me.Controls.Add(lblFileChangedValue)
        Me.Controls.Add(lblFileSizeValue)
        Me.Controls.Add(lblFilesize)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
