<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents tmrAction As System.Windows.Forms.Timer
    Friend WithEvents imgView As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrAction = New System.Windows.Forms.Timer(Me.components)
        Me.imgView = New System.Windows.Forms.PictureBox
        Me.lblHeader = New ObvaFen.ctlChildHeader
        Me.ctlResult = New ObvaFen.ctlResult
        Me.ctlBrowser = New ObvaFen.ctlBrowserWindow
        CType(Me.imgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrAction
        '
        Me.tmrAction.Interval = 10
        '
        'imgView
        '
        Me.imgView.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgView.Location = New System.Drawing.Point(3, 2)
        Me.imgView.Name = "imgView"
        Me.imgView.Size = New System.Drawing.Size(17, 17)
        Me.imgView.TabIndex = 3
        Me.imgView.TabStop = False
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Caption = "Label1"
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.ShowRefresh = False
        Me.lblHeader.Size = New System.Drawing.Size(642, 20)
        Me.lblHeader.TabIndex = 4
        Me.lblHeader.TabStop = False
        '
        'ctlResult
        '
        Me.ctlResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlResult.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlResult.Key = "MAIN"
        Me.ctlResult.Location = New System.Drawing.Point(0, 20)
        Me.ctlResult.Name = "ctlResult"
        Me.ctlResult.PreviewMode = True
        Me.ctlResult.Size = New System.Drawing.Size(642, 569)
        Me.ctlResult.TabIndex = 5
        '
        'ctlBrowser
        '
        Me.ctlBrowser.BackColor = System.Drawing.SystemColors.Window
        Me.ctlBrowser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlBrowser.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlBrowser.Location = New System.Drawing.Point(0, 20)
        Me.ctlBrowser.Name = "ctlBrowser"
        Me.ctlBrowser.Size = New System.Drawing.Size(642, 569)
        Me.ctlBrowser.TabIndex = 6
        '
        'ctlView
        '
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Controls.Add(Me.ctlBrowser)
        Me.Controls.Add(Me.ctlResult)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.imgView)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlView"
        Me.Size = New System.Drawing.Size(642, 589)
        CType(Me.imgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblHeader As ObvaFen.ctlChildHeader
    Friend WithEvents ctlResult As ObvaFen.ctlResult
    Friend WithEvents ctlBrowser As ObvaFen.ctlBrowserWindow
End Class
