<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlBrowserWindow
    Inherits System.Windows.Forms.UserControl
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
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
    Friend WithEvents ctlBrowser As System.Windows.Forms.WebBrowser
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlBrowser = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'ctlBrowser
        '
        Me.ctlBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlBrowser.Location = New System.Drawing.Point(0, 0)
        Me.ctlBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.ctlBrowser.Name = "ctlBrowser"
        Me.ctlBrowser.Size = New System.Drawing.Size(649, 511)
        Me.ctlBrowser.TabIndex = 0
        '
        'ctlBrowserWindow
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.ctlBrowser)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlBrowserWindow"
        Me.Size = New System.Drawing.Size(649, 511)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
