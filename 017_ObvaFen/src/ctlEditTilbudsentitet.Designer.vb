<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditTilbudsentitet
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMaengde = New System.Windows.Forms.Label
        Me.lblEnhed = New System.Windows.Forms.Label
        Me.tbEnhed = New System.Windows.Forms.TextBox
        Me.tbMaengde = New System.Windows.Forms.TextBox
        Me.lblEnterprise = New System.Windows.Forms.Label
        Me.p = New System.Windows.Forms.GroupBox
        Me.ddEnterprise = New ObvaFen.ctlCombo
        Me.p.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMaengde
        '
        Me.lblMaengde.AutoSize = True
        Me.lblMaengde.Location = New System.Drawing.Point(12, 73)
        Me.lblMaengde.Name = "lblMaengde"
        Me.lblMaengde.Size = New System.Drawing.Size(50, 13)
        Me.lblMaengde.TabIndex = 0
        Me.lblMaengde.Text = "Mængde"
        '
        'lblEnhed
        '
        Me.lblEnhed.AutoSize = True
        Me.lblEnhed.Location = New System.Drawing.Point(12, 47)
        Me.lblEnhed.Name = "lblEnhed"
        Me.lblEnhed.Size = New System.Drawing.Size(38, 13)
        Me.lblEnhed.TabIndex = 1
        Me.lblEnhed.Text = "Enhed"
        '
        'tbEnhed
        '
        Me.tbEnhed.Location = New System.Drawing.Point(87, 44)
        Me.tbEnhed.Name = "tbEnhed"
        Me.tbEnhed.Size = New System.Drawing.Size(106, 20)
        Me.tbEnhed.TabIndex = 2
        '
        'tbMaengde
        '
        Me.tbMaengde.Location = New System.Drawing.Point(87, 70)
        Me.tbMaengde.Name = "tbMaengde"
        Me.tbMaengde.Size = New System.Drawing.Size(106, 20)
        Me.tbMaengde.TabIndex = 3
        '
        'lblEnterprise
        '
        Me.lblEnterprise.BackColor = System.Drawing.SystemColors.Control
        Me.lblEnterprise.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEnterprise.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnterprise.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnterprise.Location = New System.Drawing.Point(12, 16)
        Me.lblEnterprise.Margin = New System.Windows.Forms.Padding(0)
        Me.lblEnterprise.Name = "lblEnterprise"
        Me.lblEnterprise.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEnterprise.Size = New System.Drawing.Size(72, 21)
        Me.lblEnterprise.TabIndex = 18
        Me.lblEnterprise.Text = "Enterprise"
        Me.lblEnterprise.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'p
        '
        Me.p.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.p.Controls.Add(Me.ddEnterprise)
        Me.p.Controls.Add(Me.lblEnterprise)
        Me.p.Controls.Add(Me.lblEnhed)
        Me.p.Controls.Add(Me.tbMaengde)
        Me.p.Controls.Add(Me.lblMaengde)
        Me.p.Controls.Add(Me.tbEnhed)
        Me.p.Location = New System.Drawing.Point(8, 3)
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(434, 116)
        Me.p.TabIndex = 19
        Me.p.TabStop = False
        '
        'ddEnterprise
        '
        Me.ddEnterprise.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.ddEnterprise.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ddEnterprise.Location = New System.Drawing.Point(87, 17)
        Me.ddEnterprise.Name = "ddEnterprise"
        Me.ddEnterprise.SelectedItem = Nothing
        Me.ddEnterprise.Size = New System.Drawing.Size(266, 21)
        Me.ddEnterprise.TabIndex = 17
        '
        'ctlEditTilbudsentitet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.p)
        Me.Name = "ctlEditTilbudsentitet"
        Me.Size = New System.Drawing.Size(451, 135)
        Me.p.ResumeLayout(False)
        Me.p.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMaengde As System.Windows.Forms.Label
    Friend WithEvents lblEnhed As System.Windows.Forms.Label
    Friend WithEvents tbEnhed As System.Windows.Forms.TextBox
    Friend WithEvents tbMaengde As System.Windows.Forms.TextBox
    Friend WithEvents lblEnterprise As System.Windows.Forms.Label
    Friend WithEvents ddEnterprise As ctlCombo
    Friend WithEvents p As System.Windows.Forms.GroupBox

End Class
