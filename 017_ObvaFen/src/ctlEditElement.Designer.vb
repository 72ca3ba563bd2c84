<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditElement
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Friend WithEvents txtID As ObvaFen.ctlTextBox
    Friend WithEvents btnClass As System.Windows.Forms.Button
    Friend WithEvents ctlEditDocument As ObvaFen.ctlEditDocument
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlEditElement))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtID = New ObvaFen.ctlTextBox
        Me.btnClass = New System.Windows.Forms.Button
        Me.ctlEditDocument = New ObvaFen.ctlEditDocument
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblID = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'ctlEditElement
        '
        Me.ClientSize = New System.Drawing.Size(620, 443)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditElement"
        '
        'txtID
        '
        Me.txtID.Size = New System.Drawing.Size(29, 18)
        Me.txtID.Location = New System.Drawing.Point(268, 3)
        Me.txtID.TabIndex = 4
        Me.txtID.Name = "txtID"
        '
        'btnClass
        '
        Me.btnClass.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClass.Text = "Angiv..."
        Me.btnClass.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClass.Size = New System.Drawing.Size(53, 23)
        Me.btnClass.Location = New System.Drawing.Point(148, 1)
        Me.btnClass.TabIndex = 3
        Me.btnClass.BackColor = System.Drawing.SystemColors.Control
        Me.btnClass.CausesValidation = True
        Me.btnClass.Enabled = True
        Me.btnClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClass.TabStop = True
        Me.btnClass.Name = "btnClass"
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.Size = New System.Drawing.Size(613, 356)
        Me.ctlEditDocument.Location = New System.Drawing.Point(0, 24)
        Me.ctlEditDocument.TabIndex = 0
        Me.ctlEditDocument.Name = "ctlEditDocument"
        '
        'Label2
        '
        Me.Label2.Text = "<Navn>"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Size = New System.Drawing.Size(345, 17)
        Me.Label2.Location = New System.Drawing.Point(300, 4)
        Me.Label2.TabIndex = 5
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = True
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        '
        'lblID
        '
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblID.Text = "<ID>"
        Me.lblID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblID.Size = New System.Drawing.Size(53, 17)
        Me.lblID.Location = New System.Drawing.Point(212, 4)
        Me.lblID.TabIndex = 2
        Me.lblID.BackColor = System.Drawing.SystemColors.Control
        Me.lblID.Enabled = True
        Me.lblID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblID.UseMnemonic = True
        Me.lblID.Visible = True
        Me.lblID.AutoSize = False
        Me.lblID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblID.Name = "lblID"
        '
        'Label1
        '
        Me.Label1.Text = "Bygningsdels -ID og -navn"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Size = New System.Drawing.Size(141, 17)
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        '
        'ctlEditElement
        '
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.btnClass)
        Me.Controls.Add(Me.ctlEditDocument)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.Label1)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
