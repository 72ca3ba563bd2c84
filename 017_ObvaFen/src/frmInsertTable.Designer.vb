<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertTable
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
        Me.lblRows = New System.Windows.Forms.Label
        Me.lblCols = New System.Windows.Forms.Label
        Me.nudRows = New System.Windows.Forms.NumericUpDown
        Me.nudCols = New System.Windows.Forms.NumericUpDown
        Me.chkVertical = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.nudRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblRows
        '
        Me.lblRows.Location = New System.Drawing.Point(12, 14)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(90, 16)
        Me.lblRows.Text = "Antal rækker"
        '
        'nudRows
        '
        Me.nudRows.Location = New System.Drawing.Point(108, 12)
        Me.nudRows.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRows.Name = "nudRows"
        Me.nudRows.Size = New System.Drawing.Size(60, 20)
        Me.nudRows.TabIndex = 0
        Me.nudRows.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lblCols
        '
        Me.lblCols.Location = New System.Drawing.Point(12, 40)
        Me.lblCols.Name = "lblCols"
        Me.lblCols.Size = New System.Drawing.Size(90, 16)
        Me.lblCols.Text = "Antal kolonner"
        '
        'nudCols
        '
        Me.nudCols.Location = New System.Drawing.Point(108, 38)
        Me.nudCols.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudCols.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCols.Name = "nudCols"
        Me.nudCols.Size = New System.Drawing.Size(60, 20)
        Me.nudCols.TabIndex = 1
        Me.nudCols.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'chkVertical
        '
        Me.chkVertical.Location = New System.Drawing.Point(12, 66)
        Me.chkVertical.Name = "chkVertical"
        Me.chkVertical.Size = New System.Drawing.Size(200, 18)
        Me.chkVertical.TabIndex = 2
        Me.chkVertical.Text = "Vertikal eksport"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(56, 94)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(137, 94)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Fortryd"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmInsertTable
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(224, 129)
        Me.Controls.Add(Me.lblRows)
        Me.Controls.Add(Me.nudRows)
        Me.Controls.Add(Me.lblCols)
        Me.Controls.Add(Me.nudCols)
        Me.Controls.Add(Me.chkVertical)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInsertTable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Indsæt tabel"
        CType(Me.nudRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents lblCols As System.Windows.Forms.Label
    Friend WithEvents nudRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudCols As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkVertical As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
