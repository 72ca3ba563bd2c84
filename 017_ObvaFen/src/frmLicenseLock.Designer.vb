<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmLicenseLock
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New(ByVal bpasLicense As SolveRa.BPasLicens)
		MyBase.New()
        mBPasLicens = bpasLicense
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
	Public WithEvents minutter As System.Windows.Forms.TextBox
	Public WithEvents timer_Renamed As System.Windows.Forms.TextBox
	Public WithEvents Dato As System.Windows.Forms.DateTimePicker
	Public WithEvents LaasOp As System.Windows.Forms.Button
	Public WithEvents Laas As System.Windows.Forms.Button
	Public WithEvents Annuler As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblDato As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents kolon As System.Windows.Forms.Label
	Public WithEvents LblTid As System.Windows.Forms.Label
	Public WithEvents lblIndtil As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.minutter = New System.Windows.Forms.TextBox
		Me.timer_Renamed = New System.Windows.Forms.TextBox
		Me.Dato = New System.Windows.Forms.DateTimePicker
		Me.LaasOp = New System.Windows.Forms.Button
		Me.Laas = New System.Windows.Forms.Button
		Me.Annuler = New System.Windows.Forms.Button
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblDato = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.kolon = New System.Windows.Forms.Label
		Me.LblTid = New System.Windows.Forms.Label
		Me.lblIndtil = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.minutter.AcceptsReturn = True
		Me.minutter.BackColor = System.Drawing.SystemColors.Window
		Me.minutter.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.minutter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.minutter.ForeColor = System.Drawing.SystemColors.WindowText
		Me.minutter.Location = New System.Drawing.Point(159, 168)
		Me.minutter.MaxLength = 0
		Me.minutter.Name = "minutter"
		Me.minutter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.minutter.Size = New System.Drawing.Size(25, 21)
		Me.minutter.TabIndex = 2
		Me.minutter.Text = "59"
		Me.timer_Renamed.AcceptsReturn = True
		Me.timer_Renamed.BackColor = System.Drawing.SystemColors.Window
		Me.timer_Renamed.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.timer_Renamed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.timer_Renamed.ForeColor = System.Drawing.SystemColors.WindowText
		Me.timer_Renamed.Location = New System.Drawing.Point(112, 168)
		Me.timer_Renamed.MaxLength = 0
		Me.timer_Renamed.Name = "timer_Renamed"
		Me.timer_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.timer_Renamed.Size = New System.Drawing.Size(25, 21)
		Me.timer_Renamed.TabIndex = 1
		Me.timer_Renamed.Text = "23"
		Me.Dato.Location = New System.Drawing.Point(112, 136)
		Me.Dato.Name = "Dato"
		Me.Dato.Size = New System.Drawing.Size(123, 20)
		Me.Dato.TabIndex = 0
		Me.LaasOp.BackColor = System.Drawing.SystemColors.Control
		Me.LaasOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.LaasOp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LaasOp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LaasOp.Location = New System.Drawing.Point(120, 208)
		Me.LaasOp.Name = "LaasOp"
		Me.LaasOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LaasOp.Size = New System.Drawing.Size(73, 25)
		Me.LaasOp.TabIndex = 4
		Me.LaasOp.Text = "Lås Op"
		Me.LaasOp.UseVisualStyleBackColor = False
		Me.Laas.BackColor = System.Drawing.SystemColors.Control
		Me.Laas.Cursor = System.Windows.Forms.Cursors.Default
		Me.Laas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Laas.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Laas.Location = New System.Drawing.Point(16, 208)
		Me.Laas.Name = "Laas"
		Me.Laas.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Laas.Size = New System.Drawing.Size(73, 25)
		Me.Laas.TabIndex = 3
		Me.Laas.Text = "Lås"
		Me.Laas.UseVisualStyleBackColor = False
		Me.Annuler.BackColor = System.Drawing.SystemColors.Control
		Me.Annuler.Cursor = System.Windows.Forms.Cursors.Default
		Me.Annuler.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Annuler.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Annuler.Location = New System.Drawing.Point(224, 208)
		Me.Annuler.Name = "Annuler"
		Me.Annuler.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Annuler.Size = New System.Drawing.Size(73, 25)
		Me.Annuler.TabIndex = 5
		Me.Annuler.Text = "Annuller"
		Me.Annuler.UseVisualStyleBackColor = False
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(16, 56)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(281, 49)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "Der skal dog stadigvæk være adgang til en database. Bemærk, at der ikke kan hente" & _
			"s tortalin beskrivelser uden adgang til Internettet."
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(16, 280)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(289, 33)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Det er ikke muligt at låse en licens mere end syv dage frem."
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 248)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(289, 25)
		Me.Label2.TabIndex = 11
		Me.Label2.Text = "En licens kan kun låses op af den samme pc, som låste den."
		Me.lblDato.BackColor = System.Drawing.SystemColors.Control
		Me.lblDato.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDato.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDato.Location = New System.Drawing.Point(16, 136)
		Me.lblDato.Name = "lblDato"
		Me.lblDato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDato.Size = New System.Drawing.Size(49, 17)
		Me.lblDato.TabIndex = 10
		Me.lblDato.Text = "Dato"
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(273, 41)
		Me.Label1.TabIndex = 9
		Me.Label1.Text = "Låsning af en licens giver mulighed for at arbejde med velvotro constructor uden adg" & _
			"ang til Internettet."
		Me.kolon.BackColor = System.Drawing.SystemColors.Control
		Me.kolon.Cursor = System.Windows.Forms.Cursors.Default
		Me.kolon.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.kolon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.kolon.Location = New System.Drawing.Point(144, 168)
		Me.kolon.Name = "kolon"
		Me.kolon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.kolon.Size = New System.Drawing.Size(9, 25)
		Me.kolon.TabIndex = 8
		Me.kolon.Text = ":"
		Me.LblTid.BackColor = System.Drawing.SystemColors.Control
		Me.LblTid.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblTid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblTid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LblTid.Location = New System.Drawing.Point(16, 168)
		Me.LblTid.Name = "LblTid"
		Me.LblTid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblTid.Size = New System.Drawing.Size(49, 17)
		Me.LblTid.TabIndex = 7
		Me.LblTid.Text = "Klokken"
		Me.lblIndtil.BackColor = System.Drawing.SystemColors.Control
		Me.lblIndtil.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblIndtil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblIndtil.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblIndtil.Location = New System.Drawing.Point(16, 112)
		Me.lblIndtil.Name = "lblIndtil"
		Me.lblIndtil.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblIndtil.Size = New System.Drawing.Size(89, 33)
		Me.lblIndtil.TabIndex = 6
		Me.lblIndtil.Text = "Lås licens indtil:"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(313, 322)
		Me.Controls.Add(Me.minutter)
		Me.Controls.Add(Me.timer_Renamed)
		Me.Controls.Add(Me.Dato)
		Me.Controls.Add(Me.LaasOp)
		Me.Controls.Add(Me.Laas)
		Me.Controls.Add(Me.Annuler)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.lblDato)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.kolon)
		Me.Controls.Add(Me.LblTid)
		Me.Controls.Add(Me.lblIndtil)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(514, 481)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLicenseLock"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Lås Licens"
		Me.ResumeLayout(False)
		Me.PerformLayout()

    End Sub
#End Region
End Class
