<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddLogoToLayoutTemplate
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
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.textBoxLayoutFile = New System.Windows.Forms.TextBox()
        Me.textBoxImageFile = New System.Windows.Forms.TextBox()
        Me.buttonClose = New System.Windows.Forms.Button()
        Me.buttonSave = New System.Windows.Forms.Button()
        Me.buttonSelectLayoutFile = New System.Windows.Forms.Button()
        Me.buttonSelectImageFile = New System.Windows.Forms.Button()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(13, 55)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(198, 13)
        Me.label3.TabIndex = 17
        Me.label3.Text = "Sti til layoutfil der skal inkludere logofilen:"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(13, 8)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(101, 13)
        Me.label2.TabIndex = 16
        Me.label2.Text = "Sti til firmaets logofil:"
        '
        'textBoxLayoutFile
        '
        Me.textBoxLayoutFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textBoxLayoutFile.Location = New System.Drawing.Point(16, 69)
        Me.textBoxLayoutFile.Name = "textBoxLayoutFile"
        Me.textBoxLayoutFile.Size = New System.Drawing.Size(360, 20)
        Me.textBoxLayoutFile.TabIndex = 14
        Me.textBoxLayoutFile.Text = "Der er ikke valgt en PDF-layoutskabelon.  Vælg først en billedfil."
        '
        'textBoxImageFile
        '
        Me.textBoxImageFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textBoxImageFile.Location = New System.Drawing.Point(16, 22)
        Me.textBoxImageFile.Name = "textBoxImageFile"
        Me.textBoxImageFile.Size = New System.Drawing.Size(360, 20)
        Me.textBoxImageFile.TabIndex = 13
        Me.textBoxImageFile.Text = "Der er ikke valgt en billedfil."
        '
        'buttonClose
        '
        Me.buttonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonClose.Location = New System.Drawing.Point(333, 114)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(43, 21)
        Me.buttonClose.TabIndex = 12
        Me.buttonClose.Text = "Luk"
        Me.buttonClose.UseVisualStyleBackColor = True
        '
        'buttonSave
        '
        Me.buttonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonSave.Location = New System.Drawing.Point(391, 114)
        Me.buttonSave.MinimumSize = New System.Drawing.Size(43, 21)
        Me.buttonSave.Name = "buttonSave"
        Me.buttonSave.Size = New System.Drawing.Size(43, 21)
        Me.buttonSave.TabIndex = 11
        Me.buttonSave.Text = "Tilføj"
        Me.buttonSave.UseVisualStyleBackColor = True
        '
        'buttonSelectLayoutFile
        '
        Me.buttonSelectLayoutFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonSelectLayoutFile.Location = New System.Drawing.Point(391, 68)
        Me.buttonSelectLayoutFile.Name = "buttonSelectLayoutFile"
        Me.buttonSelectLayoutFile.Size = New System.Drawing.Size(43, 22)
        Me.buttonSelectLayoutFile.TabIndex = 10
        Me.buttonSelectLayoutFile.Text = "Vælg"
        Me.buttonSelectLayoutFile.UseVisualStyleBackColor = True
        '
        'buttonSelectImageFile
        '
        Me.buttonSelectImageFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonSelectImageFile.Location = New System.Drawing.Point(391, 21)
        Me.buttonSelectImageFile.Name = "buttonSelectImageFile"
        Me.buttonSelectImageFile.Size = New System.Drawing.Size(44, 21)
        Me.buttonSelectImageFile.TabIndex = 9
        Me.buttonSelectImageFile.Text = "Vælg"
        Me.buttonSelectImageFile.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(137, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton3.TabIndex = 21
        Me.RadioButton3.Text = "Højre"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(75, 16)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton2.TabIndex = 20
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Center"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(61, 17)
        Me.RadioButton1.TabIndex = 19
        Me.RadioButton1.Text = "Venstre"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(16, 99)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 39)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Placering:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(18, 165)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(415, 18)
        Me.ProgressBar1.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 149)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Status"
        '
        'frmAddLogoToLayoutTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(447, 192)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.textBoxLayoutFile)
        Me.Controls.Add(Me.textBoxImageFile)
        Me.Controls.Add(Me.buttonClose)
        Me.Controls.Add(Me.buttonSave)
        Me.Controls.Add(Me.buttonSelectLayoutFile)
        Me.Controls.Add(Me.buttonSelectImageFile)
        Me.MinimumSize = New System.Drawing.Size(455, 226)
        Me.Name = "frmAddLogoToLayoutTemplate"
        Me.Text = "Tilføj firmalogo til PDF-layoutskabelon"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents textBoxLayoutFile As System.Windows.Forms.TextBox
    Private WithEvents textBoxImageFile As System.Windows.Forms.TextBox
    Private WithEvents buttonClose As System.Windows.Forms.Button
    Private WithEvents buttonSave As System.Windows.Forms.Button
    Private WithEvents buttonSelectLayoutFile As System.Windows.Forms.Button
    Private WithEvents buttonSelectImageFile As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
