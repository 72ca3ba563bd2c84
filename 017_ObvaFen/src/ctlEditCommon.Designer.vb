<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditCommon
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.UserControl_Terminate()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlProps As cltProperties

    Public ToolTip1 As System.Windows.Forms.ToolTip
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlProps = New ObvaFen.cltProperties
        Me.SuspendLayout()
        '
        'ctlProps
        '
        Me.ctlProps.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlProps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlProps.Enabled = False
        Me.ctlProps.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProps.Location = New System.Drawing.Point(0, 0)
        Me.ctlProps.Name = "ctlProps"
        Me.ctlProps.SearchMode = False
        Me.ctlProps.Size = New System.Drawing.Size(578, 357)
        Me.ctlProps.TabIndex = 0
        Me.Controls.Add(Me.ctlProps)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditCommon"
        Me.Size = New System.Drawing.Size(578, 357)
        Me.ResumeLayout(False)

    End Sub
End Class
