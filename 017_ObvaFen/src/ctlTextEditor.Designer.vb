<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTextEditor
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
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TextControl1 = New TXTextControl.TextControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RulerBar1 = New TXTextControl.RulerBar
        Me._lblHeader_0 = New System.Windows.Forms.Label
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.TextControl1)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 185)
        Me.Panel2.TabIndex = 1
        '
        'TextControl1
        '
        Me.TextControl1.BorderStyle = TXTextControl.BorderStyle.FixedSingle
        Me.TextControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TextControl1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TextControl1.Location = New System.Drawing.Point(0, 45)
        Me.TextControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextControl1.Name = "TextControl1"
        Me.TextControl1.PageMargins.Bottom = 79
        Me.TextControl1.PageMargins.Left = 79
        Me.TextControl1.PageMargins.Right = 79
        Me.TextControl1.PageMargins.Top = 79
        Me.TextControl1.Size = New System.Drawing.Size(267, 119)
        Me.TextControl1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.RulerBar1)
        Me.Panel1.Controls.Add(Me._lblHeader_0)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(267, 45)
        Me.Panel1.TabIndex = 1
        '
        'RulerBar1
        '
        Me.RulerBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RulerBar1.Location = New System.Drawing.Point(0, 20)
        Me.RulerBar1.Margin = New System.Windows.Forms.Padding(0)
        Me.RulerBar1.Name = "RulerBar1"
        Me.RulerBar1.ScaleUnit = TXTextControl.RulerBarScaleUnit.Millimeter
        Me.RulerBar1.Size = New System.Drawing.Size(267, 25)
        Me.RulerBar1.TabIndex = 3
        Me.RulerBar1.Text = "RulerBar1"
        '
        '_lblHeader_0
        '
        Me._lblHeader_0.BackColor = System.Drawing.SystemColors.ControlDark
        Me._lblHeader_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHeader_0.Dock = System.Windows.Forms.DockStyle.Top
        Me._lblHeader_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblHeader_0.ForeColor = System.Drawing.SystemColors.HighlightText
        Me._lblHeader_0.Location = New System.Drawing.Point(0, 0)
        Me._lblHeader_0.Margin = New System.Windows.Forms.Padding(0)
        Me._lblHeader_0.Name = "_lblHeader_0"
        Me._lblHeader_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHeader_0.Size = New System.Drawing.Size(267, 20)
        Me._lblHeader_0.TabIndex = 2
        Me._lblHeader_0.Text = "  &Basis  "
        '
        'ctlTextEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "ctlTextEditor"
        Me.Size = New System.Drawing.Size(200, 185)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextControl1 As TXTextControl.TextControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RulerBar1 As TXTextControl.RulerBar
    Friend WithEvents _lblHeader_0 As System.Windows.Forms.Label

End Class
