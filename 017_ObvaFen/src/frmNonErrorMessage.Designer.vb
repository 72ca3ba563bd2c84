<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNonErrorMessage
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
	Public WithEvents ctl3Dline1 As ctl3Dline
	Public WithEvents Shape1 As System.Windows.Forms.Label
	Public WithEvents lblText As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNonErrorMessage))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ctl3Dline1 = New ObvaFen.ctl3Dline()
		Me.Shape1 = New System.Windows.Forms.Label()
		Me.lblText = New System.Windows.Forms.Label()
		Me.Image1 = New System.Windows.Forms.PictureBox()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Besked"
		Me.ClientSize = New System.Drawing.Size(369, 149)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.ControlBox = False
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmNonErrorMessage"
		Me.ctl3Dline1.Size = New System.Drawing.Size(369, 2)
		Me.ctl3Dline1.Location = New System.Drawing.Point(0, 104)
		Me.ctl3Dline1.Name = "ctl3Dline1"
		Me.Shape1.Size = New System.Drawing.Size(305, 89)
		Me.Shape1.Location = New System.Drawing.Point(48, 8)
		Me.Shape1.BackColor = System.Drawing.Color.Transparent
		Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Shape1.Visible = True
		Me.Shape1.Name = "Shape1"
		Me.lblText.Text = "Sletter. Vent venligst.."
		Me.lblText.Size = New System.Drawing.Size(290, 81)
		Me.lblText.Location = New System.Drawing.Point(55, 11)
		Me.lblText.TabIndex = 0
		Me.lblText.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblText.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblText.BackColor = System.Drawing.SystemColors.Control
		Me.lblText.Enabled = True
		Me.lblText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblText.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblText.UseMnemonic = True
		Me.lblText.Visible = True
		Me.lblText.AutoSize = False
		Me.lblText.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblText.Name = "lblText"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.Location = New System.Drawing.Point(8, 8)
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Enabled = True
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.Image1.Visible = True
		Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Image1.Name = "Image1"
		Me.Controls.Add(ctl3Dline1)
		Me.Controls.Add(Shape1)
		Me.Controls.Add(lblText)
		Me.Controls.Add(Image1)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
