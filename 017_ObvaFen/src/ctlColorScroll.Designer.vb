<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlColorScroll
#Region "Windows Form-Designer generierter Code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()

		'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()


		'Fügen Sie Initialisierungen nach dem InitializeComponent() - Aufruf hinzu

    UserControl_Initialize()
    UserControl_ReadProperties()
    Me.SetStyle(ControlStyles.DoubleBuffer, True)
    Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    Me.SetStyle(ControlStyles.UserPaint, True)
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Timer1 As System.Windows.Forms.Timer

  'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
	'Kann mit dem Windows Form-Designer modifiziert werden.
	'Eine Modifikation mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlColorScroll))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ctlColorScroll
        '
        Me.ToolTip1.Active = True
        Me.ClientSize = New System.Drawing.Size(353, 17)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlColorScroll"
        '
        'Timer1
        '
        Me.Timer1.Enabled = False
        Me.Timer1.Interval = 1
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
