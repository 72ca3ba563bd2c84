<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVSPriceSelect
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
	Public WithEvents imgPicture As System.Windows.Forms.PictureBox
	Public WithEvents btnSelect As System.Windows.Forms.Button
	Public WithEvents ctlWages As ctlTextBox
	Public WithEvents ctlTree As System.Windows.Forms.TreeView
	Public WithEvents ctlMaterials As ctlTextBox
	Public WithEvents ctlRent As ctlTextBox
	Public WithEvents ctlTotal As ctlTextBox
	Public WithEvents ctlID As ctlTextBox
	Public WithEvents ctlDesc As ctlTextBox
	Public WithEvents lblDesc As System.Windows.Forms.Label
	Public WithEvents lblTotal As System.Windows.Forms.Label
	Public WithEvents lblRent As System.Windows.Forms.Label
	Public WithEvents lblMaterials As System.Windows.Forms.Label
	Public WithEvents lblWages As System.Windows.Forms.Label
    '**NOTE: The following procedure is required by the Windows Form Designer
    '**It can be modified using the Windows Form Designer.
    '**Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmVSPriceSelect))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgPicture = New System.Windows.Forms.PictureBox
        Me.btnSelect = New System.Windows.Forms.Button
        Me.ctlWages = New ObvaFen.ctlTextBox
        Me.ctlTree = New System.Windows.Forms.TreeView
        Me.ctlMaterials = New ObvaFen.ctlTextBox
        Me.ctlRent = New ObvaFen.ctlTextBox
        Me.ctlTotal = New ObvaFen.ctlTextBox
        Me.ctlID = New ObvaFen.ctlTextBox
        Me.ctlDesc = New ObvaFen.ctlTextBox
        Me.lblDesc = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblRent = New System.Windows.Forms.Label
        Me.lblMaterials = New System.Windows.Forms.Label
        Me.lblWages = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.Text = "V&S Priser: Vælg bygningsdel"
        Me.ClientSize = New System.Drawing.Size(608, 597)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("frmVSPriceSelect.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmVSPriceSelect"
        Me.imgPicture.BackColor = System.Drawing.SystemColors.Window
        Me.imgPicture.ForeColor = System.Drawing.SystemColors.WindowText
        Me.imgPicture.Size = New System.Drawing.Size(400, 300)
        Me.imgPicture.Location = New System.Drawing.Point(201, 288)
        Me.imgPicture.TabIndex = 13
        Me.imgPicture.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgPicture.Dock = System.Windows.Forms.DockStyle.None
        Me.imgPicture.CausesValidation = True
        Me.imgPicture.Enabled = True
        Me.imgPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgPicture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.imgPicture.TabStop = True
        Me.imgPicture.Visible = True
        Me.imgPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.imgPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgPicture.Name = "imgPicture"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSelect.Text = "<< Overfør pris"
        Me.btnSelect.Size = New System.Drawing.Size(97, 25)
        Me.btnSelect.Location = New System.Drawing.Point(80, 408)
        Me.btnSelect.TabIndex = 9
        Me.btnSelect.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelect.CausesValidation = True
        Me.btnSelect.Enabled = True
        Me.btnSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelect.TabStop = True
        Me.btnSelect.Name = "btnSelect"
        Me.ctlWages.Size = New System.Drawing.Size(97, 18)
        Me.ctlWages.Location = New System.Drawing.Point(80, 288)
        Me.ctlWages.TabIndex = 4
        Me.ctlWages.Name = "ctlWages"
        Me.ctlTree.LabelEdit = True
        Me.ctlTree.CausesValidation = True
        Me.ctlTree.Size = New System.Drawing.Size(593, 249)
        Me.ctlTree.Location = New System.Drawing.Point(8, 8)
        Me.ctlTree.TabIndex = 0
        Me.ctlTree.HideSelection = False
        Me.ctlTree.Indent = 24
        Me.ctlTree.HotTracking = True
        Me.ctlTree.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlTree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlTree.Name = "ctlTree"
        Me.ctlMaterials.Size = New System.Drawing.Size(97, 18)
        Me.ctlMaterials.Location = New System.Drawing.Point(80, 312)
        Me.ctlMaterials.TabIndex = 5
        Me.ctlMaterials.Name = "ctlMaterials"
        Me.ctlRent.Size = New System.Drawing.Size(97, 18)
        Me.ctlRent.Location = New System.Drawing.Point(80, 336)
        Me.ctlRent.TabIndex = 6
        Me.ctlRent.Name = "ctlRent"
        Me.ctlTotal.Size = New System.Drawing.Size(97, 18)
        Me.ctlTotal.Location = New System.Drawing.Point(80, 360)
        Me.ctlTotal.TabIndex = 8
        Me.ctlTotal.Name = "ctlTotal"
        Me.ctlID.Size = New System.Drawing.Size(97, 18)
        Me.ctlID.Location = New System.Drawing.Point(80, 384)
        Me.ctlID.TabIndex = 10
        Me.ctlID.Visible = False
        Me.ctlID.Name = "ctlID"
        Me.ctlDesc.Size = New System.Drawing.Size(521, 18)
        Me.ctlDesc.Location = New System.Drawing.Point(80, 264)
        Me.ctlDesc.TabIndex = 11
        Me.ctlDesc.Name = "ctlDesc"
        Me.lblDesc.Text = "Beskrivelse:"
        Me.lblDesc.Size = New System.Drawing.Size(65, 17)
        Me.lblDesc.Location = New System.Drawing.Point(8, 264)
        Me.lblDesc.TabIndex = 12
        Me.lblDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblDesc.Enabled = True
        Me.lblDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDesc.UseMnemonic = True
        Me.lblDesc.Visible = True
        Me.lblDesc.AutoSize = False
        Me.lblDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDesc.Name = "lblDesc"
        Me.lblTotal.Text = "Total:"
        Me.lblTotal.Size = New System.Drawing.Size(65, 17)
        Me.lblTotal.Location = New System.Drawing.Point(8, 360)
        Me.lblTotal.TabIndex = 7
        Me.lblTotal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblTotal.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotal.Enabled = True
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotal.UseMnemonic = True
        Me.lblTotal.Visible = True
        Me.lblTotal.AutoSize = False
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTotal.Name = "lblTotal"
        Me.lblRent.Text = "Leje:"
        Me.lblRent.Size = New System.Drawing.Size(65, 17)
        Me.lblRent.Location = New System.Drawing.Point(8, 336)
        Me.lblRent.TabIndex = 3
        Me.lblRent.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRent.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblRent.BackColor = System.Drawing.SystemColors.Control
        Me.lblRent.Enabled = True
        Me.lblRent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRent.UseMnemonic = True
        Me.lblRent.Visible = True
        Me.lblRent.AutoSize = False
        Me.lblRent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblRent.Name = "lblRent"
        Me.lblMaterials.Text = "Materialer:"
        Me.lblMaterials.Size = New System.Drawing.Size(65, 17)
        Me.lblMaterials.Location = New System.Drawing.Point(8, 312)
        Me.lblMaterials.TabIndex = 2
        Me.lblMaterials.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaterials.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblMaterials.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaterials.Enabled = True
        Me.lblMaterials.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaterials.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaterials.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaterials.UseMnemonic = True
        Me.lblMaterials.Visible = True
        Me.lblMaterials.AutoSize = False
        Me.lblMaterials.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblMaterials.Name = "lblMaterials"
        Me.lblWages.Text = "Løn:"
        Me.lblWages.Size = New System.Drawing.Size(65, 17)
        Me.lblWages.Location = New System.Drawing.Point(8, 288)
        Me.lblWages.TabIndex = 1
        Me.lblWages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWages.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblWages.BackColor = System.Drawing.SystemColors.Control
        Me.lblWages.Enabled = True
        Me.lblWages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWages.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWages.UseMnemonic = True
        Me.lblWages.Visible = True
        Me.lblWages.AutoSize = False
        Me.lblWages.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblWages.Name = "lblWages"
        Me.Controls.Add(imgPicture)
        Me.Controls.Add(btnSelect)
        Me.Controls.Add(ctlWages)
        Me.Controls.Add(ctlTree)
        Me.Controls.Add(ctlMaterials)
        Me.Controls.Add(ctlRent)
        Me.Controls.Add(ctlTotal)
        Me.Controls.Add(ctlID)
        Me.Controls.Add(ctlDesc)
        Me.Controls.Add(lblDesc)
        Me.Controls.Add(lblTotal)
        Me.Controls.Add(lblRent)
        Me.Controls.Add(lblMaterials)
        Me.Controls.Add(lblWages)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
