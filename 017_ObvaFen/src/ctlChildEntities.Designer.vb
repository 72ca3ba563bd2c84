<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlChildEntities
#Region "Vom Windows Form Designer generierter Code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Dieser Aufruf ist für den Windows Form Designer erforderlich.
		InitializeComponent()
		UserControl_ReadProperties()
        mDesktop = Velvotro.Desktop.DefaultInstance
	End Sub
	
	'UserControl überschreibt den Löschvorgang, um Komponenten zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer
	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
	'Kann mit dem Windows Form Designer modifiziert werden.
	'Nicht mit dem Code-Editor bearbeiten.
    Friend WithEvents ctlChilds As ObvaFen.ctlList
    Friend WithEvents tlbChapters As System.Windows.Forms.ToolStrip
    Friend WithEvents lblRole As System.Windows.Forms.Label
    Friend WithEvents imgRole As System.Windows.Forms.PictureBox
    Friend WithEvents Shape1 As System.Windows.Forms.Label
	Public ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlChildEntities))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ctlChilds = New ObvaFen.ctlList
		Me.tlbChapters = New System.Windows.Forms.ToolStrip
		Me.lblRole = New System.Windows.Forms.Label
		Me.imgRole = New System.Windows.Forms.PictureBox
		Me.Shape1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.ClientSize = New System.Drawing.Size(591, 446)
		Me.Location = New System.Drawing.Point(0, 0)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlChildEntities"
		Me.ctlChilds.Size = New System.Drawing.Size(497, 317)
		Me.ctlChilds.Location = New System.Drawing.Point(0, 63)
		Me.ctlChilds.TabIndex = 1
		Me.ctlChilds.Name = "ctlChilds"
		Me.tlbChapters.ShowItemToolTips = True
		Me.tlbChapters.Size = New System.Drawing.Size(551, 36)
		Me.tlbChapters.Location = New System.Drawing.Point(0, 23)
		Me.tlbChapters.TabIndex = 0
		Me.tlbChapters.CanOverflow = False
		Me.tlbChapters.Name = "tlbChapters"
		Me.lblRole.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRole.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblRole.Size = New System.Drawing.Size(425, 17)
		Me.lblRole.Location = New System.Drawing.Point(32, 3)
		Me.lblRole.TabIndex = 2
		Me.lblRole.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblRole.BackColor = System.Drawing.Color.Transparent
		Me.lblRole.Enabled = True
		Me.lblRole.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRole.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRole.UseMnemonic = True
		Me.lblRole.Visible = True
		Me.lblRole.AutoSize = False
		Me.lblRole.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblRole.Name = "lblRole"
		Me.imgRole.Size = New System.Drawing.Size(18, 18)
		Me.imgRole.Location = New System.Drawing.Point(3, 3)
		Me.imgRole.Enabled = True
		Me.imgRole.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgRole.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.imgRole.Visible = True
		Me.imgRole.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.imgRole.Name = "imgRole"
		Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Shape1.Size = New System.Drawing.Size(545, 24)
		Me.Shape1.Location = New System.Drawing.Point(0, 0)
		Me.Shape1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Shape1.Visible = True
		Me.Shape1.Name = "Shape1"
		Me.Controls.Add(ctlChilds)
		Me.Controls.Add(tlbChapters)
		Me.Controls.Add(lblRole)
		Me.Controls.Add(imgRole)
		Me.Controls.Add(Shape1)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
