<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmImages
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents imgToolbarIcons As System.Windows.Forms.ImageList
    Public WithEvents imgSmallIcons As System.Windows.Forms.ImageList
    Public WithEvents imgLargeIcons As System.Windows.Forms.ImageList
    Public WithEvents picClip As AxPicClip.AxPictureClip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImages))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgToolbarIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imgSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imgLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.picClip = New AxPicClip.AxPictureClip()
        CType(Me.picClip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgToolbarIcons
        '
        Me.imgToolbarIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgToolbarIcons.ImageSize = New System.Drawing.Size(20, 20)
        Me.imgToolbarIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'imgSmallIcons
        '
        Me.imgSmallIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgSmallIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgSmallIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'imgLargeIcons
        '
        Me.imgLargeIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgLargeIcons.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgLargeIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'picClip
        '
        Me.picClip.Enabled = True
        Me.picClip.Location = New System.Drawing.Point(48, 0)
        Me.picClip.Name = "picClip"
        Me.picClip.OcxState = CType(resources.GetObject("picClip.OcxState"), System.Windows.Forms.AxHost.State)
        Me.picClip.Size = New System.Drawing.Size(75, 23)
        Me.picClip.TabIndex = 0
        '
        'frmImages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(390, 283)
        Me.ControlBox = False
        Me.Controls.Add(Me.picClip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Enabled = False
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImages"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        CType(Me.picClip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
