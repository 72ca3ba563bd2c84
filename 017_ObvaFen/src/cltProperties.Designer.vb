<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cltProperties
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public cdOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dtCtrl As System.Windows.Forms.DateTimePicker
    Friend WithEvents grdProps As System.Windows.Forms.DataGridView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(cltProperties))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cdOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dtCtrl = New System.Windows.Forms.DateTimePicker()
        Me.grdProps = New System.Windows.Forms.DataGridView()
        Me.SuspendLayout()
        '
        'grdProps: one row a property; the columns follow enmPropColumns
        '
        Me.grdProps.AllowUserToAddRows = False
        Me.grdProps.AllowUserToDeleteRows = False
        Me.grdProps.RowHeadersVisible = False
        Me.grdProps.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdProps.Columns.Add("colProperty", "Egenskab")
        Me.grdProps.Columns.Add("colCompare", "Sammenlign")
        Me.grdProps.Columns.Add("colValue", "Værdi")
        Me.grdProps.Columns.Add("colUnit", "Enhed")
        Me.grdProps.Columns.Add("colSortOrder", "Sortering")
        Me.grdProps.Columns(0).ReadOnly = True
        Me.grdProps.Columns(1).Visible = False
        Me.grdProps.Columns(3).ReadOnly = True
        Me.grdProps.Columns(4).Visible = False
        Me.grdProps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdProps.TabIndex = 0
        Me.grdProps.Name = "grdProps"
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'cltProperties
        '
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(773, 546)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "cltProperties"
        '
        'dtCtrl
        '
        Me.dtCtrl.Size = New System.Drawing.Size(89, 21)
        Me.dtCtrl.Location = New System.Drawing.Point(304, 104)
        Me.dtCtrl.TabIndex = 1
        Me.dtCtrl.Visible = False
        Me.dtCtrl.Name = "dtCtrl"
        Me.Controls.Add(dtCtrl)
        Me.Controls.Add(grdProps)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
