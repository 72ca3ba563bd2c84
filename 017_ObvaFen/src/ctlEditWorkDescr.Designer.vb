<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlEditWorkDescr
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbWorkValue As ctlCombo
    Friend WithEvents ctlEditDocument As ctlEditDocument
    Friend WithEvents lblWorkValue As System.Windows.Forms.Label
    Friend WithEvents lblWorkName As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        cmbWorkValue = New ctlCombo()
        Me.ctlEditDocument = New ctlEditDocument()
        lblWorkValue = New System.Windows.Forms.Label()
        lblWorkName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbWorkValue
        '
        cmbWorkValue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmbWorkValue.Location = New System.Drawing.Point(112, 0)
        cmbWorkValue.Name = "cmbWorkValue"
        cmbWorkValue.SelectedItem = Nothing
        cmbWorkValue.Size = New System.Drawing.Size(357, 21)
        cmbWorkValue.TabIndex = 1
        cmbWorkValue.Visible = False
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ctlEditDocument.ControlEnabled = True
        Me.ctlEditDocument.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditDocument.Location = New System.Drawing.Point(8, 25)
        Me.ctlEditDocument.Name = "ctlEditDocument"
        Me.ctlEditDocument.RoleType = "RL_DOCCHAPTER"
        Me.ctlEditDocument.Size = New System.Drawing.Size(676, 527)
        Me.ctlEditDocument.TabIndex = 2
        '
        'lblWorkValue
        '
        lblWorkValue.BackColor = System.Drawing.SystemColors.Control
        lblWorkValue.Cursor = System.Windows.Forms.Cursors.Default
        lblWorkValue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblWorkValue.ForeColor = System.Drawing.SystemColors.Highlight
        lblWorkValue.Location = New System.Drawing.Point(112, 3)
        lblWorkValue.Name = "lblWorkValue"
        lblWorkValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblWorkValue.Size = New System.Drawing.Size(357, 17)
        lblWorkValue.TabIndex = 3
        lblWorkValue.Text = "Arbejd"
        '
        'lblWorkName
        '
        lblWorkName.BackColor = System.Drawing.SystemColors.Control
        lblWorkName.Cursor = System.Windows.Forms.Cursors.Default
        lblWorkName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblWorkName.ForeColor = System.Drawing.SystemColors.ControlText
        lblWorkName.Location = New System.Drawing.Point(8, 0)
        lblWorkName.Name = "lblWorkName"
        lblWorkName.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblWorkName.Size = New System.Drawing.Size(97, 21)
        lblWorkName.TabIndex = 0
        lblWorkName.Text = "Tilhører arb.beskr. "
        lblWorkName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlEditWorkDescr
        '
        Me.Controls.Add(cmbWorkValue)
        Me.Controls.Add(Me.ctlEditDocument)
        Me.Controls.Add(lblWorkValue)
        Me.Controls.Add(lblWorkName)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditWorkDescr"
        Me.Size = New System.Drawing.Size(692, 562)
        Me.ResumeLayout(False)

    End Sub
End Class
