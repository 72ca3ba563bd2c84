<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlNewList
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        UserControl_Initialize()
    End Sub
    'UserControl overrides dispose to clean up the component list.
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
	Friend WithEvents imgLarge As System.Windows.Forms.ImageList
	Friend WithEvents lv As System.Windows.Forms.ListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.imgLarge = New System.Windows.Forms.ImageList(components)
		Me.lv = New System.Windows.Forms.ListView
		Me.SuspendLayout()
		Me.imgLarge.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.imgLarge.ImageSize = New System.Drawing.Size(16, 16)
		Me.imgLarge.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lv.BackColor = System.Drawing.SystemColors.Window
		Me.lv.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lv.HideSelection = False
		Me.lv.LabelEdit = True
		Me.lv.Location = New System.Drawing.Point(0, 0)
		Me.lv.MultiSelect = False
		Me.lv.Name = "lv"
		Me.lv.Size = New System.Drawing.Size(473, 395)
		Me.lv.TabIndex = 0
		Me.lv.UseCompatibleStateImageBehavior = False
		Me.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Controls.Add(Me.lv)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "ctlNewList"
		Me.Size = New System.Drawing.Size(473, 395)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
