<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditExternalReferences
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	Friend WithEvents cmdRemoveReference As System.Windows.Forms.Button
	Friend WithEvents ctlTreeView As ObvaFen.ctlTreeView
	Friend WithEvents btnBrowse As System.Windows.Forms.Button
	Friend WithEvents ctlExternalXMLLocation As ctlTextBox
    Friend WithEvents ctlRepDatabaseName As ctlTextBox
    Friend WithEvents ctlRepServerName As ctlTextBox
    Friend WithEvents ctlRepProjectName As ctlTextBox
	Friend WithEvents Line2 As System.Windows.Forms.Label
	Friend WithEvents Line1 As System.Windows.Forms.Label
	Friend WithEvents lblRepProjectGuid As System.Windows.Forms.Label
	Friend WithEvents lblRepDatabaseName As System.Windows.Forms.Label
	Friend WithEvents lblExternalXMLLocation As System.Windows.Forms.Label
    Friend WithEvents lblRepServerName As System.Windows.Forms.Label
	Friend WithEvents lblCaption As System.Windows.Forms.Label
	Friend WithEvents lblCADCaption As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdRemoveReference = New System.Windows.Forms.Button
        Me.ctlTreeView = New ObvaFen.ctlTreeView
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.ctlExternalXMLLocation = New ObvaFen.ctlTextBox
        Me.ctlRepDatabaseName = New ObvaFen.ctlTextBox
        Me.ctlRepServerName = New ObvaFen.ctlTextBox
        Me.ctlRepProjectName = New ObvaFen.ctlTextBox
        Me.Line2 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblRepProjectGuid = New System.Windows.Forms.Label
        Me.lblRepDatabaseName = New System.Windows.Forms.Label
        Me.lblExternalXMLLocation = New System.Windows.Forms.Label
        Me.lblRepServerName = New System.Windows.Forms.Label
        Me.lblCaption = New System.Windows.Forms.Label
        Me.lblCADCaption = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdRemoveReference
        '
        Me.cmdRemoveReference.BackColor = System.Drawing.SystemColors.Window
        Me.cmdRemoveReference.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveReference.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveReference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemoveReference.Location = New System.Drawing.Point(144, 160)
        Me.cmdRemoveReference.Name = "cmdRemoveReference"
        Me.cmdRemoveReference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveReference.Size = New System.Drawing.Size(107, 21)
        Me.cmdRemoveReference.TabIndex = 12
        Me.cmdRemoveReference.Text = "Fjern tilknytning"
        Me.cmdRemoveReference.UseVisualStyleBackColor = False
        '
        'ctlTreeView
        '
        Me.ctlTreeView.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlTreeView.Location = New System.Drawing.Point(264, 88)
        Me.ctlTreeView.Name = "ctlTreeView"
        Me.ctlTreeView.SelectedItem = Nothing
        Me.ctlTreeView.Size = New System.Drawing.Size(273, 345)
        Me.ctlTreeView.TabIndex = 11
        Me.ctlTreeView.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        '
        'btnBrowse
        '
        Me.btnBrowse.BackColor = System.Drawing.SystemColors.Window
        Me.btnBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrowse.Location = New System.Drawing.Point(440, 32)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBrowse.Size = New System.Drawing.Size(89, 21)
        Me.btnBrowse.TabIndex = 0
        Me.btnBrowse.Text = "Gennemse..."
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'ctlExternalXMLLocation
        '
        Me.ctlExternalXMLLocation.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlExternalXMLLocation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlExternalXMLLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlExternalXMLLocation.Location = New System.Drawing.Point(144, 32)
        Me.ctlExternalXMLLocation.MaxLength = 0
        Me.ctlExternalXMLLocation.MultiLine = 0
        Me.ctlExternalXMLLocation.Name = "ctlExternalXMLLocation"
        Me.ctlExternalXMLLocation.PasswordChar = "" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.ctlExternalXMLLocation.ShowBorder = True
        Me.ctlExternalXMLLocation.Size = New System.Drawing.Size(291, 18)
        Me.ctlExternalXMLLocation.TabIndex = 1
        Me.ctlExternalXMLLocation.ViewOnly = False
        '
        'ctlRepDatabaseName
        '
        Me.ctlRepDatabaseName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlRepDatabaseName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlRepDatabaseName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlRepDatabaseName.Location = New System.Drawing.Point(144, 88)
        Me.ctlRepDatabaseName.MaxLength = 0
        Me.ctlRepDatabaseName.MultiLine = 0
        Me.ctlRepDatabaseName.Name = "ctlRepDatabaseName"
        Me.ctlRepDatabaseName.PasswordChar = "" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.ctlRepDatabaseName.ShowBorder = True
        Me.ctlRepDatabaseName.Size = New System.Drawing.Size(107, 18)
        Me.ctlRepDatabaseName.TabIndex = 2
        Me.ctlRepDatabaseName.ViewOnly = False
        '
        'ctlRepServerName
        '
        Me.ctlRepServerName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlRepServerName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlRepServerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlRepServerName.Location = New System.Drawing.Point(144, 112)
        Me.ctlRepServerName.MaxLength = 0
        Me.ctlRepServerName.MultiLine = 0
        Me.ctlRepServerName.Name = "ctlRepServerName"
        Me.ctlRepServerName.PasswordChar = "" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.ctlRepServerName.ShowBorder = True
        Me.ctlRepServerName.Size = New System.Drawing.Size(107, 18)
        Me.ctlRepServerName.TabIndex = 3
        Me.ctlRepServerName.ViewOnly = False
        '
        'ctlRepProjectName
        '
        Me.ctlRepProjectName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlRepProjectName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlRepProjectName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlRepProjectName.Location = New System.Drawing.Point(144, 136)
        Me.ctlRepProjectName.MaxLength = 0
        Me.ctlRepProjectName.MultiLine = 0
        Me.ctlRepProjectName.Name = "ctlRepProjectName"
        Me.ctlRepProjectName.PasswordChar = "" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.ctlRepProjectName.ShowBorder = True
        Me.ctlRepProjectName.Size = New System.Drawing.Size(107, 18)
        Me.ctlRepProjectName.TabIndex = 8
        Me.ctlRepProjectName.ViewOnly = False
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line2.Location = New System.Drawing.Point(8, 24)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(528, 1)
        Me.Line2.TabIndex = 13
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Location = New System.Drawing.Point(8, 80)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(528, 1)
        Me.Line1.TabIndex = 14
        '
        'lblRepProjectGuid
        '
        Me.lblRepProjectGuid.BackColor = System.Drawing.SystemColors.Control
        Me.lblRepProjectGuid.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRepProjectGuid.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepProjectGuid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepProjectGuid.Location = New System.Drawing.Point(13, 138)
        Me.lblRepProjectGuid.Name = "lblRepProjectGuid"
        Me.lblRepProjectGuid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRepProjectGuid.Size = New System.Drawing.Size(105, 17)
        Me.lblRepProjectGuid.TabIndex = 7
        Me.lblRepProjectGuid.Text = "Projektnavn:"
        '
        'lblRepDatabaseName
        '
        Me.lblRepDatabaseName.BackColor = System.Drawing.SystemColors.Control
        Me.lblRepDatabaseName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRepDatabaseName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepDatabaseName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepDatabaseName.Location = New System.Drawing.Point(13, 90)
        Me.lblRepDatabaseName.Name = "lblRepDatabaseName"
        Me.lblRepDatabaseName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRepDatabaseName.Size = New System.Drawing.Size(105, 17)
        Me.lblRepDatabaseName.TabIndex = 6
        Me.lblRepDatabaseName.Text = "Databasenavn:"
        '
        'lblExternalXMLLocation
        '
        Me.lblExternalXMLLocation.BackColor = System.Drawing.SystemColors.Control
        Me.lblExternalXMLLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExternalXMLLocation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExternalXMLLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExternalXMLLocation.Location = New System.Drawing.Point(13, 34)
        Me.lblExternalXMLLocation.Name = "lblExternalXMLLocation"
        Me.lblExternalXMLLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExternalXMLLocation.Size = New System.Drawing.Size(145, 17)
        Me.lblExternalXMLLocation.TabIndex = 5
        Me.lblExternalXMLLocation.Text = "Ekstern XML filplacering:"
        '
        'lblRepServerName
        '
        Me.lblRepServerName.BackColor = System.Drawing.SystemColors.Control
        Me.lblRepServerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRepServerName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepServerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepServerName.Location = New System.Drawing.Point(13, 114)
        Me.lblRepServerName.Name = "lblRepServerName"
        Me.lblRepServerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRepServerName.Size = New System.Drawing.Size(105, 17)
        Me.lblRepServerName.TabIndex = 4
        Me.lblRepServerName.Text = "Databaseserver:"
        '
        'lblCaption
        '
        Me.lblCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaption.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaption.Location = New System.Drawing.Point(8, 64)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaption.Size = New System.Drawing.Size(113, 17)
        Me.lblCaption.TabIndex = 9
        Me.lblCaption.Text = "Produktbank"
        '
        'lblCADCaption
        '
        Me.lblCADCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblCADCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCADCaption.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCADCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCADCaption.Location = New System.Drawing.Point(8, 8)
        Me.lblCADCaption.Name = "lblCADCaption"
        Me.lblCADCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCADCaption.Size = New System.Drawing.Size(449, 17)
        Me.lblCADCaption.TabIndex = 10
        Me.lblCADCaption.Text = "CAD projektudveksling"
        '
        'ctlEditExternalReferences
        '
        Me.Controls.Add(Me.cmdRemoveReference)
        Me.Controls.Add(Me.ctlTreeView)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.ctlExternalXMLLocation)
        Me.Controls.Add(Me.ctlRepDatabaseName)
        Me.Controls.Add(Me.ctlRepServerName)
        Me.Controls.Add(Me.ctlRepProjectName)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.lblRepProjectGuid)
        Me.Controls.Add(Me.lblRepDatabaseName)
        Me.Controls.Add(Me.lblExternalXMLLocation)
        Me.Controls.Add(Me.lblRepServerName)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblCADCaption)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditExternalReferences"
        Me.Size = New System.Drawing.Size(609, 440)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
