<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVirusWarning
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
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents btnNo As System.Windows.Forms.Button
    Public WithEvents btnYes As System.Windows.Forms.Button
    Public WithEvents lblWarningText As System.Windows.Forms.Label
    Public WithEvents lblWarning As System.Windows.Forms.Label
    Public WithEvents Shape1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmVirusWarning))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.lblWarningText = New System.Windows.Forms.Label()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.Shape1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmVirusWarning
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Advarsel"
        Me.ClientSize = New System.Drawing.Size(338, 164)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmVirusWarning"
        '
        'btnHelp
        '
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelp.Text = "<&Hjælp>"
        Me.btnHelp.Enabled = False
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Size = New System.Drawing.Size(81, 25)
        Me.btnHelp.Location = New System.Drawing.Point(240, 120)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.CausesValidation = True
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.TabStop = True
        Me.btnHelp.Name = "btnHelp"
        '
        'btnNo
        '
        Me.btnNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.btnNo
        Me.btnNo.Text = "&Nej"
        Me.AcceptButton = Me.btnNo
        Me.btnNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNo.Size = New System.Drawing.Size(81, 25)
        Me.btnNo.Location = New System.Drawing.Point(152, 120)
        Me.btnNo.TabIndex = 2
        Me.btnNo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNo.CausesValidation = True
        Me.btnNo.Enabled = True
        Me.btnNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNo.TabStop = True
        Me.btnNo.Name = "btnNo"
        '
        'btnYes
        '
        Me.btnYes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnYes.Text = "&Ja"
        Me.btnYes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnYes.Size = New System.Drawing.Size(81, 25)
        Me.btnYes.Location = New System.Drawing.Point(64, 120)
        Me.btnYes.TabIndex = 1
        Me.btnYes.BackColor = System.Drawing.SystemColors.Control
        Me.btnYes.CausesValidation = True
        Me.btnYes.Enabled = True
        Me.btnYes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnYes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnYes.TabStop = True
        Me.btnYes.Name = "btnYes"
        '
        'lblWarningText
        '
        Me.lblWarningText.Text = "En fil kan indeholde virus. Vi anbefaler at du gemmer filen til disk og tester de" & _
        "n med et anerkendt virus scanner program. Ønsker du alligevel at åbne filen nu?"
        Me.lblWarningText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarningText.Size = New System.Drawing.Size(297, 49)
        Me.lblWarningText.Location = New System.Drawing.Point(8, 56)
        Me.lblWarningText.TabIndex = 0
        Me.lblWarningText.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblWarningText.BackColor = System.Drawing.SystemColors.Control
        Me.lblWarningText.Enabled = True
        Me.lblWarningText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWarningText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWarningText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWarningText.UseMnemonic = True
        Me.lblWarningText.Visible = True
        Me.lblWarningText.AutoSize = False
        Me.lblWarningText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblWarningText.Name = "lblWarningText"
        '
        'lblWarning
        '
        Me.lblWarning.Text = "Virus advarsel"
        Me.lblWarning.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblWarning.Size = New System.Drawing.Size(209, 33)
        Me.lblWarning.Location = New System.Drawing.Point(24, 16)
        Me.lblWarning.TabIndex = 4
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblWarning.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblWarning.Enabled = True
        Me.lblWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWarning.UseMnemonic = True
        Me.lblWarning.Visible = True
        Me.lblWarning.AutoSize = False
        Me.lblWarning.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblWarning.Name = "lblWarning"
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Shape1.Size = New System.Drawing.Size(361, 49)
        Me.Shape1.Location = New System.Drawing.Point(0, 0)
        Me.Shape1.Visible = True
        Me.Shape1.Name = "Shape1"
        Me.Controls.Add(btnHelp)
        Me.Controls.Add(btnNo)
        Me.Controls.Add(btnYes)
        Me.Controls.Add(lblWarningText)
        Me.Controls.Add(lblWarning)
        Me.Controls.Add(Shape1)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
