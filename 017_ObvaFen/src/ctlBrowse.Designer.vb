<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlBrowse
    Inherits System.Windows.Forms.UserControl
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
    Friend WithEvents cmbNodes As ctlNodeCombo
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlBrowse))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbNodes = New ctlNodeCombo()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'ctlBrowse
        '
        Me.ClientSize = New System.Drawing.Size(312, 23)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlBrowse"
        '
        'cmbNodes
        '
        Me.cmbNodes.Size = New System.Drawing.Size(105, 22)
        Me.cmbNodes.Location = New System.Drawing.Point(0, 0)
        Me.cmbNodes.TabIndex = 0
        Me.cmbNodes.Name = "cmbNodes"
        Me.Controls.Add(cmbNodes)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
