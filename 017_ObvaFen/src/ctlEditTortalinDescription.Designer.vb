<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditTortalinDescription
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblEnterprise = New System.Windows.Forms.Label
        Me.ddEnterprise = New ObvaFen.ctlCombo
        Me.lblBTal = New System.Windows.Forms.Label
        Me.CtlTextBoxBtal = New ObvaFen.ctlTextBox
        Me.ctlComboBoxAar = New System.Windows.Forms.ComboBox
        Me.lblPubDag = New System.Windows.Forms.Label
        Me.lblPubMaaned = New System.Windows.Forms.Label
        Me.lblPubAar = New System.Windows.Forms.Label
        Me.ComboBoxMaaned = New System.Windows.Forms.ComboBox
        Me.LabelISBN = New System.Windows.Forms.Label
        Me.tbISBN = New System.Windows.Forms.TextBox
        Me.cmbPubDag = New System.Windows.Forms.ComboBox
        Me.ctlEditDocument = New ObvaFen.ctlEditDocument
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Arbejdsbeskrivelser = New System.Windows.Forms.GroupBox
        Me.cmbDescr2 = New ObvaFen.ctlCombo
        Me.cmbProj2 = New ObvaFen.ctlCombo
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Arbejdsbeskrivelser.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblEnterprise
        '
        Me.lblEnterprise.AutoSize = True
        Me.lblEnterprise.BackColor = System.Drawing.SystemColors.Control
        Me.lblEnterprise.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEnterprise.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnterprise.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnterprise.Location = New System.Drawing.Point(3, 18)
        Me.lblEnterprise.Margin = New System.Windows.Forms.Padding(0)
        Me.lblEnterprise.Name = "lblEnterprise"
        Me.lblEnterprise.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEnterprise.Size = New System.Drawing.Size(113, 13)
        Me.lblEnterprise.TabIndex = 17
        Me.lblEnterprise.Text = "<Arbejdsbeskrivelse>"
        Me.lblEnterprise.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ddEnterprise
        '
        Me.ddEnterprise.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddEnterprise.Location = New System.Drawing.Point(153, 14)
        Me.ddEnterprise.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.ddEnterprise.Name = "ddEnterprise"
        Me.ddEnterprise.SelectedItem = Nothing
        Me.ddEnterprise.Size = New System.Drawing.Size(235, 24)
        Me.ddEnterprise.TabIndex = 18
        '
        'lblBTal
        '
        Me.lblBTal.AutoSize = True
        Me.lblBTal.Location = New System.Drawing.Point(247, 17)
        Me.lblBTal.Name = "lblBTal"
        Me.lblBTal.Size = New System.Drawing.Size(113, 14)
        Me.lblBTal.TabIndex = 19
        Me.lblBTal.Text = "<Publikationsnummer>"
        '
        'CtlTextBoxBtal
        '
        Me.CtlTextBoxBtal.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CtlTextBoxBtal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTextBoxBtal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtlTextBoxBtal.Location = New System.Drawing.Point(366, 14)
        Me.CtlTextBoxBtal.MaxLength = 0
        Me.CtlTextBoxBtal.MultiLine = 0
        Me.CtlTextBoxBtal.Name = "CtlTextBoxBtal"
        Me.CtlTextBoxBtal.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CtlTextBoxBtal.RegularExpression = Nothing
        Me.CtlTextBoxBtal.ShowBorder = True
        Me.CtlTextBoxBtal.Size = New System.Drawing.Size(103, 15)
        Me.CtlTextBoxBtal.TabIndex = 23
        Me.CtlTextBoxBtal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CtlTextBoxBtal.ViewOnly = False
        '
        'ctlComboBoxAar
        '
        Me.ctlComboBoxAar.FormattingEnabled = True
        Me.ctlComboBoxAar.Location = New System.Drawing.Point(128, 76)
        Me.ctlComboBoxAar.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.ctlComboBoxAar.Name = "ctlComboBoxAar"
        Me.ctlComboBoxAar.Size = New System.Drawing.Size(104, 22)
        Me.ctlComboBoxAar.TabIndex = 27
        '
        'lblPubDag
        '
        Me.lblPubDag.AutoSize = True
        Me.lblPubDag.Location = New System.Drawing.Point(6, 17)
        Me.lblPubDag.Name = "lblPubDag"
        Me.lblPubDag.Size = New System.Drawing.Size(81, 14)
        Me.lblPubDag.TabIndex = 31
        Me.lblPubDag.Text = "Publikationsdag"
        '
        'lblPubMaaned
        '
        Me.lblPubMaaned.AutoSize = True
        Me.lblPubMaaned.Location = New System.Drawing.Point(6, 48)
        Me.lblPubMaaned.Name = "lblPubMaaned"
        Me.lblPubMaaned.Size = New System.Drawing.Size(107, 14)
        Me.lblPubMaaned.TabIndex = 21
        Me.lblPubMaaned.Text = "<Publikationsmåned>"
        '
        'lblPubAar
        '
        Me.lblPubAar.AutoSize = True
        Me.lblPubAar.Location = New System.Drawing.Point(6, 80)
        Me.lblPubAar.Name = "lblPubAar"
        Me.lblPubAar.Size = New System.Drawing.Size(79, 14)
        Me.lblPubAar.TabIndex = 24
        Me.lblPubAar.Text = "<Pulikationsår>"
        '
        'ComboBoxMaaned
        '
        Me.ComboBoxMaaned.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMaaned.Location = New System.Drawing.Point(129, 45)
        Me.ComboBoxMaaned.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.ComboBoxMaaned.Name = "ComboBoxMaaned"
        Me.ComboBoxMaaned.Size = New System.Drawing.Size(103, 22)
        Me.ComboBoxMaaned.TabIndex = 22
        '
        'LabelISBN
        '
        Me.LabelISBN.AutoSize = True
        Me.LabelISBN.Location = New System.Drawing.Point(247, 48)
        Me.LabelISBN.Name = "LabelISBN"
        Me.LabelISBN.Size = New System.Drawing.Size(72, 14)
        Me.LabelISBN.TabIndex = 29
        Me.LabelISBN.Text = "ISBN-nummer"
        '
        'tbISBN
        '
        Me.tbISBN.Location = New System.Drawing.Point(366, 48)
        Me.tbISBN.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.tbISBN.Name = "tbISBN"
        Me.tbISBN.Size = New System.Drawing.Size(103, 20)
        Me.tbISBN.TabIndex = 28
        '
        'cmbPubDag
        '
        Me.cmbPubDag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPubDag.FormattingEnabled = True
        Me.cmbPubDag.Location = New System.Drawing.Point(128, 14)
        Me.cmbPubDag.Name = "cmbPubDag"
        Me.cmbPubDag.Size = New System.Drawing.Size(104, 22)
        Me.cmbPubDag.TabIndex = 30
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ctlEditDocument.ControlEnabled = True
        Me.ctlEditDocument.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditDocument.Location = New System.Drawing.Point(3, 113)
        Me.ctlEditDocument.Name = "ctlEditDocument"
        Me.ctlEditDocument.RoleType = ""
        Me.ctlEditDocument.Size = New System.Drawing.Size(891, 400)
        Me.ctlEditDocument.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 14)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "2.projekt"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 79)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 14)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "2.Arbejdsbeskrivelse"
        '
        'Arbejdsbeskrivelser
        '
        Me.Arbejdsbeskrivelser.Controls.Add(Me.cmbDescr2)
        Me.Arbejdsbeskrivelser.Controls.Add(Me.cmbProj2)
        Me.Arbejdsbeskrivelser.Controls.Add(Me.Label2)
        Me.Arbejdsbeskrivelser.Controls.Add(Me.Label1)
        Me.Arbejdsbeskrivelser.Controls.Add(Me.lblEnterprise)
        Me.Arbejdsbeskrivelser.Controls.Add(Me.ddEnterprise)
        Me.Arbejdsbeskrivelser.Location = New System.Drawing.Point(3, 8)
        Me.Arbejdsbeskrivelser.Name = "Arbejdsbeskrivelser"
        Me.Arbejdsbeskrivelser.Size = New System.Drawing.Size(402, 105)
        Me.Arbejdsbeskrivelser.TabIndex = 36
        Me.Arbejdsbeskrivelser.TabStop = False
        Me.Arbejdsbeskrivelser.Text = "Arbejdsbeskrivelser"
        '
        'cmbDescr2
        '
        Me.cmbDescr2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDescr2.Location = New System.Drawing.Point(153, 75)
        Me.cmbDescr2.Name = "cmbDescr2"
        Me.cmbDescr2.SelectedItem = Nothing
        Me.cmbDescr2.Size = New System.Drawing.Size(235, 24)
        Me.cmbDescr2.TabIndex = 37
        '
        'cmbProj2
        '
        Me.cmbProj2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProj2.Location = New System.Drawing.Point(153, 45)
        Me.cmbProj2.Name = "cmbProj2"
        Me.cmbProj2.SelectedItem = Nothing
        Me.cmbProj2.Size = New System.Drawing.Size(235, 24)
        Me.cmbProj2.TabIndex = 36
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbPubDag)
        Me.GroupBox1.Controls.Add(Me.lblPubDag)
        Me.GroupBox1.Controls.Add(Me.LabelISBN)
        Me.GroupBox1.Controls.Add(Me.tbISBN)
        Me.GroupBox1.Controls.Add(Me.CtlTextBoxBtal)
        Me.GroupBox1.Controls.Add(Me.ctlComboBoxAar)
        Me.GroupBox1.Controls.Add(Me.lblBTal)
        Me.GroupBox1.Controls.Add(Me.ComboBoxMaaned)
        Me.GroupBox1.Controls.Add(Me.lblPubMaaned)
        Me.GroupBox1.Controls.Add(Me.lblPubAar)
        Me.GroupBox1.Location = New System.Drawing.Point(411, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(484, 105)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Publikationsdata"
        '
        'ctlEditTortalinDescription
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Arbejdsbeskrivelser)
        Me.Controls.Add(Me.ctlEditDocument)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditTortalinDescription"
        Me.Size = New System.Drawing.Size(899, 516)
        Me.Arbejdsbeskrivelser.ResumeLayout(False)
        Me.Arbejdsbeskrivelser.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ctlEditDocument As ObvaFen.ctlEditDocument
    Friend WithEvents lblEnterprise As System.Windows.Forms.Label
    Friend WithEvents ddEnterprise As ObvaFen.ctlCombo
    Friend WithEvents lblBTal As System.Windows.Forms.Label
    Friend WithEvents CtlTextBoxBtal As ObvaFen.ctlTextBox
    Friend WithEvents lblPubMaaned As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMaaned As System.Windows.Forms.ComboBox
    Friend WithEvents lblPubAar As System.Windows.Forms.Label
    Friend WithEvents ctlComboBoxAar As System.Windows.Forms.ComboBox
    Friend WithEvents LabelISBN As System.Windows.Forms.Label
    Friend WithEvents tbISBN As System.Windows.Forms.TextBox
    Friend WithEvents lblPubDag As System.Windows.Forms.Label
    Friend WithEvents cmbPubDag As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Arbejdsbeskrivelser As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbProj2 As ObvaFen.ctlCombo
    Friend WithEvents cmbDescr2 As ObvaFen.ctlCombo
End Class
