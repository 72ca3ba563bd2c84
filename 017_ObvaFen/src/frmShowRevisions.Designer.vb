<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowRevisions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.BtnAnnulerVersion = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ArkiverRevision = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnExport = New System.Windows.Forms.Button()
        Me.BtnDelvisExport = New System.Windows.Forms.Button()
        Me.CtlList1 = New ObvaFen.ctlList()
        Me.SuspendLayout()
        '
        'BtnAnnulerVersion
        '
        Me.BtnAnnulerVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAnnulerVersion.Location = New System.Drawing.Point(155, 322)
        Me.BtnAnnulerVersion.Name = "BtnAnnulerVersion"
        Me.BtnAnnulerVersion.Size = New System.Drawing.Size(137, 23)
        Me.BtnAnnulerVersion.TabIndex = 1
        Me.BtnAnnulerVersion.Text = "Annuller seneste revision"
        Me.ToolTip1.SetToolTip(Me.BtnAnnulerVersion, "Annullerer den seneste endelige version")
        Me.BtnAnnulerVersion.UseVisualStyleBackColor = True
        '
        'ArkiverRevision
        '
        Me.ArkiverRevision.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ArkiverRevision.Location = New System.Drawing.Point(12, 322)
        Me.ArkiverRevision.Name = "ArkiverRevision"
        Me.ArkiverRevision.Size = New System.Drawing.Size(137, 23)
        Me.ArkiverRevision.TabIndex = 2
        Me.ArkiverRevision.Text = "Arkiver ny revision"
        Me.ToolTip1.SetToolTip(Me.ArkiverRevision, "Arkiverer en ny revision")
        Me.ArkiverRevision.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Location = New System.Drawing.Point(298, 322)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(137, 23)
        Me.BtnClose.TabIndex = 3
        Me.BtnClose.Text = "Luk"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnExport
        '
        Me.BtnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnExport.Enabled = False
        Me.BtnExport.Location = New System.Drawing.Point(441, 322)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(137, 23)
        Me.BtnExport.TabIndex = 4
        Me.BtnExport.Text = "Eksporter"
        Me.BtnExport.UseVisualStyleBackColor = True
        '
        'BtnDelvisExport
        '
        Me.BtnDelvisExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDelvisExport.Enabled = False
        Me.BtnDelvisExport.Location = New System.Drawing.Point(584, 322)
        Me.BtnDelvisExport.Name = "BtnDelvisExport"
        Me.BtnDelvisExport.Size = New System.Drawing.Size(137, 23)
        Me.BtnDelvisExport.TabIndex = 5
        Me.BtnDelvisExport.Text = "Eksporter rev. enheder"
        Me.BtnDelvisExport.UseVisualStyleBackColor = True
        '
        'CtlList1
        '
        Me.CtlList1.AllowDrop = True
        Me.CtlList1.AllowFileDrop = False
        Me.CtlList1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtlList1.Appearance = MSComctlLib.AppearanceConstants.ccFlat
        Me.CtlList1.AutoUpdate = False
        Me.CtlList1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlList1.ControlEnabled = True
        Me.CtlList1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlList1.Location = New System.Drawing.Point(0, 0)
        Me.CtlList1.MultiSelect = True
        Me.CtlList1.Name = "CtlList1"
        Me.CtlList1.ReadOnly_Renamed = False
        Me.CtlList1.SelectedItem = Nothing
        Me.CtlList1.ShowBorder = True
        Me.CtlList1.Size = New System.Drawing.Size(796, 308)
        Me.CtlList1.TabIndex = 0
        '
        'frmShowRevisions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 357)
        Me.Controls.Add(Me.BtnDelvisExport)
        Me.Controls.Add(Me.BtnExport)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.ArkiverRevision)
        Me.Controls.Add(Me.BtnAnnulerVersion)
        Me.Controls.Add(Me.CtlList1)
        Me.Name = "frmShowRevisions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Revisioner"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtlList1 As ObvaFen.ctlList
    Friend WithEvents BtnAnnulerVersion As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ArkiverRevision As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnExport As System.Windows.Forms.Button
    Friend WithEvents BtnDelvisExport As System.Windows.Forms.Button
End Class
