<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlEditExternalCADReference
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents ctlExternalDescription As ctlMultiTextBox
    Friend WithEvents ctlExternalStringKey As ctlTextBox
    Friend WithEvents ctlExternalReferences As System.Windows.Forms.ListBox
    Friend WithEvents _ctlEditExternalCADLocation_0 As ctlEditExternalCADLocation
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents Line2 As System.Windows.Forms.Label
    Friend WithEvents lblCaption2 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lblExternalReference As System.Windows.Forms.Label
    Friend WithEvents ctlEditExternalCADLocation As ctlEditExternalCADLocationArray
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlExternalDescription = New ObvaFen.ctlMultiTextBox
        Me.ctlExternalStringKey = New ObvaFen.ctlTextBox
        Me.ctlExternalReferences = New System.Windows.Forms.ListBox
        Me._ctlEditExternalCADLocation_0 = New ObvaFen.ctlEditExternalCADLocation
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblKey = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.lblCaption2 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblCaption = New System.Windows.Forms.Label
        Me.lblExternalReference = New System.Windows.Forms.Label
        Me.ctlEditExternalCADLocation = New ObvaFen.ctlEditExternalCADLocationArray(Me.components)
        CType(Me.ctlEditExternalCADLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlExternalDescription
        '
        Me.ctlExternalDescription.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlExternalDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlExternalDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlExternalDescription.Location = New System.Drawing.Point(98, 56)
        Me.ctlExternalDescription.MaxLength = 0
        Me.ctlExternalDescription.MultiLine = True
        Me.ctlExternalDescription.Name = "ctlExternalDescription"
        Me.ctlExternalDescription.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ctlExternalDescription.ShowBorder = True
        Me.ctlExternalDescription.Size = New System.Drawing.Size(364, 57)
        Me.ctlExternalDescription.TabIndex = 7
        Me.ctlExternalDescription.ViewOnly = False
        '
        'ctlExternalStringKey
        '
        Me.ctlExternalStringKey.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlExternalStringKey.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlExternalStringKey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlExternalStringKey.Location = New System.Drawing.Point(98, 32)
        Me.ctlExternalStringKey.MaxLength = 0
        Me.ctlExternalStringKey.MultiLine = False
        Me.ctlExternalStringKey.Name = "ctlExternalStringKey"
        Me.ctlExternalStringKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ctlExternalStringKey.ShowBorder = True
        Me.ctlExternalStringKey.Size = New System.Drawing.Size(364, 18)
        Me.ctlExternalStringKey.TabIndex = 6
        Me.ctlExternalStringKey.ViewOnly = False
        '
        'ctlExternalReferences
        '
        Me.ctlExternalReferences.BackColor = System.Drawing.SystemColors.Window
        Me.ctlExternalReferences.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlExternalReferences.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlExternalReferences.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlExternalReferences.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlExternalReferences.ItemHeight = 14
        Me.ctlExternalReferences.Location = New System.Drawing.Point(99, 144)
        Me.ctlExternalReferences.Name = "ctlExternalReferences"
        Me.ctlExternalReferences.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlExternalReferences.Size = New System.Drawing.Size(362, 44)
        Me.ctlExternalReferences.TabIndex = 3
        '
        '_ctlEditExternalCADLocation_0
        '
        Me._ctlEditExternalCADLocation_0.ControlEnabled = True
        Me._ctlEditExternalCADLocation_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditExternalCADLocation.SetIndex(Me._ctlEditExternalCADLocation_0, CType(0, Short))
        Me._ctlEditExternalCADLocation_0.Location = New System.Drawing.Point(13, 200)
        Me._ctlEditExternalCADLocation_0.Name = "_ctlEditExternalCADLocation_0"
        Me._ctlEditExternalCADLocation_0.Size = New System.Drawing.Size(553, 25)
        Me._ctlEditExternalCADLocation_0.TabIndex = 2
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(13, 56)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(80, 25)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Text = "Beskrivelse:"
        '
        'lblKey
        '
        Me.lblKey.BackColor = System.Drawing.SystemColors.Control
        Me.lblKey.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKey.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKey.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKey.Location = New System.Drawing.Point(13, 32)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKey.Size = New System.Drawing.Size(80, 17)
        Me.lblKey.TabIndex = 5
        Me.lblKey.Text = "CAD-nøgle:"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line2.Location = New System.Drawing.Point(8, 24)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(524, 1)
        Me.Line2.TabIndex = 9
        '
        'lblCaption2
        '
        Me.lblCaption2.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaption2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaption2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaption2.Location = New System.Drawing.Point(8, 8)
        Me.lblCaption2.Name = "lblCaption2"
        Me.lblCaption2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaption2.Size = New System.Drawing.Size(529, 17)
        Me.lblCaption2.TabIndex = 4
        Me.lblCaption2.Text = "CAD ekstern beskrivelse"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Location = New System.Drawing.Point(8, 136)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(524, 1)
        Me.Line1.TabIndex = 10
        '
        'lblCaption
        '
        Me.lblCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaption.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaption.Location = New System.Drawing.Point(8, 120)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaption.Size = New System.Drawing.Size(529, 17)
        Me.lblCaption.TabIndex = 1
        Me.lblCaption.Text = "CAD eksterne referencer"
        '
        'lblExternalReference
        '
        Me.lblExternalReference.BackColor = System.Drawing.SystemColors.Control
        Me.lblExternalReference.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExternalReference.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExternalReference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExternalReference.Location = New System.Drawing.Point(13, 146)
        Me.lblExternalReference.Name = "lblExternalReference"
        Me.lblExternalReference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExternalReference.Size = New System.Drawing.Size(80, 17)
        Me.lblExternalReference.TabIndex = 0
        Me.lblExternalReference.Text = "Reference(r):"
        '
        'ctlEditExternalCADReference
        '
        Me.Controls.Add(Me.ctlExternalDescription)
        Me.Controls.Add(Me.ctlExternalStringKey)
        Me.Controls.Add(Me.ctlExternalReferences)
        Me.Controls.Add(Me._ctlEditExternalCADLocation_0)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.lblCaption2)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblExternalReference)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditExternalCADReference"
        Me.Size = New System.Drawing.Size(602, 464)
        CType(Me.ctlEditExternalCADLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
