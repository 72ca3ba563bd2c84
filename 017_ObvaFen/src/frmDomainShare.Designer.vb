<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDomainShare
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents lstDomains As ObvaFen.ctlList
    Public WithEvents optSingle As System.Windows.Forms.RadioButton
    Public WithEvents optAll As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDomainShare))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lstDomains = New ObvaFen.ctlList
        Me.optSingle = New System.Windows.Forms.RadioButton
        Me.optAll = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmDomainShare
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Vælg domæne for deling af database"
        Me.ClientSize = New System.Drawing.Size(289, 271)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmDomainShare"
        '
        'btnCancel
        '
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.btnCancel
        Me.btnCancel.Text = "&Annullér"
        Me.btnCancel.Size = New System.Drawing.Size(73, 25)
        Me.btnCancel.Location = New System.Drawing.Point(200, 232)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.CausesValidation = True
        Me.btnCancel.Enabled = True
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.TabStop = True
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.Text = "OK"
        Me.AcceptButton = Me.btnOK
        Me.btnOK.Size = New System.Drawing.Size(73, 25)
        Me.btnOK.Location = New System.Drawing.Point(120, 232)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.CausesValidation = True
        Me.btnOK.Enabled = True
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.TabStop = True
        Me.btnOK.Name = "btnOK"
        '
        'lstDomains
        '
        Me.lstDomains.Size = New System.Drawing.Size(225, 129)
        Me.lstDomains.Location = New System.Drawing.Point(48, 93)
        Me.lstDomains.TabIndex = 3
        Me.lstDomains.Name = "lstDomains"
        '
        'optSingle
        '
        Me.optSingle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optSingle.Text = "&Følgende lokale domæne"
        Me.optSingle.Enabled = False
        Me.optSingle.Size = New System.Drawing.Size(161, 17)
        Me.optSingle.Location = New System.Drawing.Point(32, 64)
        Me.optSingle.TabIndex = 2
        Me.optSingle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSingle.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optSingle.BackColor = System.Drawing.SystemColors.Control
        Me.optSingle.CausesValidation = True
        Me.optSingle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSingle.Appearance = System.Windows.Forms.Appearance.Normal
        Me.optSingle.TabStop = True
        Me.optSingle.Checked = False
        Me.optSingle.Visible = True
        Me.optSingle.Name = "optSingle"
        '
        'optAll
        '
        Me.optAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optAll.Text = "&Alle lokale domæner"
        Me.optAll.Size = New System.Drawing.Size(257, 17)
        Me.optAll.Location = New System.Drawing.Point(32, 40)
        Me.optAll.TabIndex = 1
        Me.optAll.Checked = True
        Me.optAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optAll.BackColor = System.Drawing.SystemColors.Control
        Me.optAll.CausesValidation = True
        Me.optAll.Enabled = True
        Me.optAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAll.Appearance = System.Windows.Forms.Appearance.Normal
        Me.optAll.TabStop = True
        Me.optAll.Visible = True
        Me.optAll.Name = "optAll"
        '
        'Label1
        '
        Me.Label1.Text = "Databasen skal vises på"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Size = New System.Drawing.Size(169, 17)
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.TabIndex = 0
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
        '
        'frmDomainShare
        '
        Me.Controls.Add(btnCancel)
        Me.Controls.Add(btnOK)
        Me.Controls.Add(lstDomains)
        Me.Controls.Add(optSingle)
        Me.Controls.Add(optAll)
        Me.Controls.Add(Label1)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
