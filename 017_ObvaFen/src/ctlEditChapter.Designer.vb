<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditChapter
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        isInitializing = False
        'Add any initialization after the InitializeComponent() call
		UserControl_Initialize()
		mDesktop = Velvotro.Desktop.DefaultInstance
    End Sub
    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            UserControl_Terminate()
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents txtChapter As ObvaFen.ctlTextBox
    Friend WithEvents ctlObjectInfo As ObvaFen.ctlButton
    Friend WithEvents imgChapter As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.imgChapter = New System.Windows.Forms.PictureBox
        Me.TabMain = New System.Windows.Forms.TabControl
        Me.ctlObjectInfo = New ObvaFen.ctlButton
        Me.txtChapter = New ObvaFen.ctlTextBox
        Me.chkAutoNum = New System.Windows.Forms.CheckBox
        CType(Me.imgChapter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkStatus
        '
        Me.chkStatus.AutoSize = True
        Me.chkStatus.BackColor = System.Drawing.SystemColors.Control
        Me.chkStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStatus.Location = New System.Drawing.Point(391, 3)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStatus.Size = New System.Drawing.Size(136, 17)
        Me.chkStatus.TabIndex = 2
        Me.chkStatus.Text = "&Punkt færdigbehandlet"
        Me.chkStatus.UseVisualStyleBackColor = False
        '
        'imgChapter
        '
        Me.imgChapter.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgChapter.Location = New System.Drawing.Point(0, 0)
        Me.imgChapter.Name = "imgChapter"
        Me.imgChapter.Size = New System.Drawing.Size(18, 18)
        Me.imgChapter.TabIndex = 4
        Me.imgChapter.TabStop = False
        '
        'TabMain
        '
        Me.TabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabMain.Location = New System.Drawing.Point(0, 24)
        Me.TabMain.Margin = New System.Windows.Forms.Padding(0)
        Me.TabMain.Multiline = True
        Me.TabMain.Name = "TabMain"
        Me.TabMain.Padding = New System.Drawing.Point(0, 0)
        Me.TabMain.SelectedIndex = 0
        Me.TabMain.Size = New System.Drawing.Size(712, 567)
        Me.TabMain.TabIndex = 6
        '
        'ctlObjectInfo
        '
        Me.ctlObjectInfo.BackColor = System.Drawing.SystemColors.Control
        Me.ctlObjectInfo.ButtonStyle = ObvaFen.ctlButton.ctlButtonStyles.Normal_Button
        Me.ctlObjectInfo.Caption = "&Mere info..."
        Me.ctlObjectInfo.Checked = False
        Me.ctlObjectInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlObjectInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlObjectInfo.Location = New System.Drawing.Point(305, 1)
        Me.ctlObjectInfo.Name = "ctlObjectInfo"
        Me.ctlObjectInfo.Size = New System.Drawing.Size(80, 21)
        Me.ctlObjectInfo.TabIndex = 1
        '
        'txtChapter
        '
        Me.txtChapter.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtChapter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChapter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtChapter.Location = New System.Drawing.Point(26, 3)
        Me.txtChapter.MaxLength = 0
        Me.txtChapter.MultiLine = 0
        Me.txtChapter.Name = "txtChapter"
        Me.txtChapter.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChapter.RegularExpression = Nothing
        Me.txtChapter.ShowBorder = False
        Me.txtChapter.Size = New System.Drawing.Size(273, 15)
        Me.txtChapter.TabIndex = 0
        Me.txtChapter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtChapter.ViewOnly = False
        '
        'chkAutoNum
        '
        Me.chkAutoNum.AutoSize = True
        Me.chkAutoNum.Location = New System.Drawing.Point(533, 3)
        Me.chkAutoNum.Name = "chkAutoNum"
        Me.chkAutoNum.Size = New System.Drawing.Size(97, 18)
        Me.chkAutoNum.TabIndex = 7
        Me.chkAutoNum.Text = "&Autonummerer"
        Me.chkAutoNum.UseVisualStyleBackColor = True
        '
        'ctlEditChapter
        '
        Me.Controls.Add(Me.chkAutoNum)
        Me.Controls.Add(Me.chkStatus)
        Me.Controls.Add(Me.ctlObjectInfo)
        Me.Controls.Add(Me.txtChapter)
        Me.Controls.Add(Me.imgChapter)
        Me.Controls.Add(Me.TabMain)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ctlEditChapter"
        Me.Size = New System.Drawing.Size(712, 589)
        CType(Me.imgChapter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
	Friend WithEvents chkAutoNum As System.Windows.Forms.CheckBox
#End Region 
End Class
