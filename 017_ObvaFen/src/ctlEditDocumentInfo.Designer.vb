<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditDocumentInfo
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
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabMain = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.tbGodkendt = New System.Windows.Forms.TextBox()
        Me.tbKontroleret = New System.Windows.Forms.TextBox()
        Me.tbUdarbejdet = New System.Windows.Forms.TextBox()
        Me.lblGodkendt = New System.Windows.Forms.Label()
        Me.lblKontrolleret = New System.Windows.Forms.Label()
        Me.lblUdarbejdet = New System.Windows.Forms.Label()
        Me.lblEnterprise = New System.Windows.Forms.Label()
        Me.cmbEnterprise = New ObvaFen.ctlCombo()
        Me.Line4 = New System.Windows.Forms.Label()
        Me.Shape1 = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.ctlPicture1 = New ObvaFen.ctlPicture()
        Me.btnAutoCad = New System.Windows.Forms.Button()
        Me.btnDWG = New System.Windows.Forms.Button()
        Me.txtComment = New ObvaFen.ctlMultiTextBox()
        Me.btnDelPic = New System.Windows.Forms.Button()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtExtra2 = New ObvaFen.ctlTextBox()
        Me.lblIllustration = New System.Windows.Forms.Label()
        Me.txtExtra1 = New ObvaFen.ctlTextBox()
        Me.lblExtra1 = New System.Windows.Forms.Label()
        Me.lblExtra2 = New System.Windows.Forms.Label()
        Me.lblRevisionDate = New System.Windows.Forms.Label()
        Me.dtProject = New System.Windows.Forms.DateTimePicker()
        Me.lblDash = New System.Windows.Forms.Label()
        Me.txtRevisionNo = New ObvaFen.ctlTextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ctlEditDocument = New ObvaFen.ctlEditDocument()
        Me.TabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.TabPage1)
        Me.TabMain.Controls.Add(Me.TabPage2)
        Me.TabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabMain.Location = New System.Drawing.Point(0, 0)
        Me.TabMain.Name = "TabMain"
        Me.TabMain.SelectedIndex = 1
        Me.TabMain.Size = New System.Drawing.Size(828, 577)
        Me.TabMain.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.tbGodkendt)
        Me.TabPage1.Controls.Add(Me.tbKontroleret)
        Me.TabPage1.Controls.Add(Me.tbUdarbejdet)
        Me.TabPage1.Controls.Add(Me.lblGodkendt)
        Me.TabPage1.Controls.Add(Me.lblKontrolleret)
        Me.TabPage1.Controls.Add(Me.lblUdarbejdet)
        Me.TabPage1.Controls.Add(Me.lblEnterprise)
        Me.TabPage1.Controls.Add(Me.cmbEnterprise)
        Me.TabPage1.Controls.Add(Me.Line4)
        Me.TabPage1.Controls.Add(Me.Line1)
        Me.TabPage1.Controls.Add(Me.ctlPicture1)
        Me.TabPage1.Controls.Add(Me.Shape1)
        Me.TabPage1.Controls.Add(Me.btnAutoCad)
        Me.TabPage1.Controls.Add(Me.btnDWG)
        Me.TabPage1.Controls.Add(Me.txtComment)
        Me.TabPage1.Controls.Add(Me.btnDelPic)
        Me.TabPage1.Controls.Add(Me.lblComments)
        Me.TabPage1.Controls.Add(Me.txtExtra2)
        Me.TabPage1.Controls.Add(Me.lblIllustration)
        Me.TabPage1.Controls.Add(Me.txtExtra1)
        Me.TabPage1.Controls.Add(Me.lblExtra1)
        Me.TabPage1.Controls.Add(Me.lblExtra2)
        Me.TabPage1.Controls.Add(Me.lblRevisionDate)
        Me.TabPage1.Controls.Add(Me.dtProject)
        Me.TabPage1.Controls.Add(Me.lblDash)
        Me.TabPage1.Controls.Add(Me.txtRevisionNo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(820, 550)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'tbGodkendt
        '
        Me.tbGodkendt.BackColor = System.Drawing.SystemColors.Window
        Me.tbGodkendt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbGodkendt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbGodkendt.Location = New System.Drawing.Point(94, 440)
        Me.tbGodkendt.MaxLength = 0
        Me.tbGodkendt.Name = "tbGodkendt"
        Me.tbGodkendt.Size = New System.Drawing.Size(170, 20)
        Me.tbGodkendt.TabIndex = 27
        '
        'tbKontroleret
        '
        Me.tbKontroleret.BackColor = System.Drawing.SystemColors.Window
        Me.tbKontroleret.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbKontroleret.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKontroleret.Location = New System.Drawing.Point(94, 414)
        Me.tbKontroleret.MaxLength = 0
        Me.tbKontroleret.Name = "tbKontroleret"
        Me.tbKontroleret.Size = New System.Drawing.Size(170, 20)
        Me.tbKontroleret.TabIndex = 26
        '
        'tbUdarbejdet
        '
        Me.tbUdarbejdet.BackColor = System.Drawing.SystemColors.Window
        Me.tbUdarbejdet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbUdarbejdet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbUdarbejdet.Location = New System.Drawing.Point(94, 388)
        Me.tbUdarbejdet.MaxLength = 0
        Me.tbUdarbejdet.Name = "tbUdarbejdet"
        Me.tbUdarbejdet.Size = New System.Drawing.Size(170, 20)
        Me.tbUdarbejdet.TabIndex = 25
        '
        'lblGodkendt
        '
        Me.lblGodkendt.AutoSize = True
        Me.lblGodkendt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGodkendt.Location = New System.Drawing.Point(12, 443)
        Me.lblGodkendt.Name = "lblGodkendt"
        Me.lblGodkendt.Size = New System.Drawing.Size(53, 14)
        Me.lblGodkendt.TabIndex = 24
        Me.lblGodkendt.Text = "Godkendt"
        '
        'lblKontrolleret
        '
        Me.lblKontrolleret.AutoSize = True
        Me.lblKontrolleret.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKontrolleret.Location = New System.Drawing.Point(12, 417)
        Me.lblKontrolleret.Name = "lblKontrolleret"
        Me.lblKontrolleret.Size = New System.Drawing.Size(62, 14)
        Me.lblKontrolleret.TabIndex = 23
        Me.lblKontrolleret.Text = "Kontrolleret"
        '
        'lblUdarbejdet
        '
        Me.lblUdarbejdet.AutoSize = True
        Me.lblUdarbejdet.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUdarbejdet.Location = New System.Drawing.Point(12, 391)
        Me.lblUdarbejdet.Name = "lblUdarbejdet"
        Me.lblUdarbejdet.Size = New System.Drawing.Size(59, 14)
        Me.lblUdarbejdet.TabIndex = 22
        Me.lblUdarbejdet.Text = "Udarbejdet"
        '
        'lblEnterprise
        '
        Me.lblEnterprise.AutoSize = True
        Me.lblEnterprise.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnterprise.Location = New System.Drawing.Point(12, 469)
        Me.lblEnterprise.Name = "lblEnterprise"
        Me.lblEnterprise.Size = New System.Drawing.Size(56, 14)
        Me.lblEnterprise.TabIndex = 28
        Me.lblEnterprise.Text = "Entreprise"
        Me.lblEnterprise.Visible = False
        '
        'cmbEnterprise
        '
        Me.cmbEnterprise.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEnterprise.Location = New System.Drawing.Point(94, 466)
        Me.cmbEnterprise.Name = "cmbEnterprise"
        Me.cmbEnterprise.SelectedItem = Nothing
        Me.cmbEnterprise.Size = New System.Drawing.Size(170, 20)
        Me.cmbEnterprise.TabIndex = 29
        Me.cmbEnterprise.Visible = False
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line4.Location = New System.Drawing.Point(285, 332)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(352, 1)
        Me.Line4.TabIndex = 20
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.Color.Transparent
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.ForeColor = System.Drawing.SystemColors.ActiveBorder
        Me.Shape1.Location = New System.Drawing.Point(15, 15)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(249, 353)
        Me.Shape1.TabIndex = 19
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Location = New System.Drawing.Point(284, 33)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(352, 1)
        Me.Line1.TabIndex = 21
        '
        'ctlPicture1
        '
        Me.ctlPicture1.BackColor = System.Drawing.Color.White
        Me.ctlPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ctlPicture1.FileName = Nothing
        Me.ctlPicture1.FilenamePNGhRes = Nothing
        Me.ctlPicture1.FilenamePNGlRes = Nothing
        Me.ctlPicture1.FilenamePNGthumb = Nothing
        Me.ctlPicture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlPicture1.hdc = 328378
        Me.ctlPicture1.Location = New System.Drawing.Point(15, 15)
        Me.ctlPicture1.Name = "ctlPicture1"
        Me.ctlPicture1.Picture = Nothing
        Me.ctlPicture1.PictureDWG = Nothing
        Me.ctlPicture1.PicturePNGhRes = Nothing
        Me.ctlPicture1.PicturePNGlRes = Nothing
        Me.ctlPicture1.PicturePNGthumb = Nothing
        Me.ctlPicture1.PictureType = ObvaFen.ctlPicture.enmPicType.PNGthumb
        Me.ctlPicture1.PictureTypeSource = ObvaFen.ctlPicture.enmPicTypeSource.BMPtype
        Me.ctlPicture1.Size = New System.Drawing.Size(250, 350)
        Me.ctlPicture1.TabIndex = 14
        '
        'btnAutoCad
        '
        Me.btnAutoCad.BackColor = System.Drawing.SystemColors.Control
        Me.btnAutoCad.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAutoCad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoCad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAutoCad.Location = New System.Drawing.Point(285, 341)
        Me.btnAutoCad.Name = "btnAutoCad"
        Me.btnAutoCad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAutoCad.Size = New System.Drawing.Size(103, 27)
        Me.btnAutoCad.TabIndex = 13
        Me.btnAutoCad.Text = "<AutoCAD >>>"
        Me.btnAutoCad.UseVisualStyleBackColor = False
        '
        'btnDWG
        '
        Me.btnDWG.BackColor = System.Drawing.SystemColors.Control
        Me.btnDWG.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDWG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDWG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDWG.Location = New System.Drawing.Point(396, 341)
        Me.btnDWG.Name = "btnDWG"
        Me.btnDWG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDWG.Size = New System.Drawing.Size(103, 27)
        Me.btnDWG.TabIndex = 12
        Me.btnDWG.Text = "<&Importer billede...>"
        Me.btnDWG.UseVisualStyleBackColor = False
        '
        'txtComment
        '
        Me.txtComment.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtComment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComment.Location = New System.Drawing.Point(284, 41)
        Me.txtComment.MaxLength = 0
        Me.txtComment.MultiLine = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtComment.ShowBorder = False
        Me.txtComment.Size = New System.Drawing.Size(353, 193)
        Me.txtComment.TabIndex = 3
        Me.txtComment.ViewOnly = False
        '
        'btnDelPic
        '
        Me.btnDelPic.BackColor = System.Drawing.SystemColors.Control
        Me.btnDelPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelPic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelPic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelPic.Location = New System.Drawing.Point(506, 341)
        Me.btnDelPic.Name = "btnDelPic"
        Me.btnDelPic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelPic.Size = New System.Drawing.Size(104, 27)
        Me.btnDelPic.TabIndex = 11
        Me.btnDelPic.Text = "<&Slet billede>"
        Me.btnDelPic.UseVisualStyleBackColor = False
        '
        'lblComments
        '
        Me.lblComments.BackColor = System.Drawing.Color.Transparent
        Me.lblComments.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblComments.Location = New System.Drawing.Point(280, 17)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComments.Size = New System.Drawing.Size(352, 15)
        Me.lblComments.TabIndex = 2
        Me.lblComments.Text = "<&Kommentarer>"
        '
        'txtExtra2
        '
        Me.txtExtra2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtExtra2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExtra2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExtra2.Location = New System.Drawing.Point(396, 289)
        Me.txtExtra2.MaxLength = 0
        Me.txtExtra2.MultiLine = False
        Me.txtExtra2.Name = "txtExtra2"
        Me.txtExtra2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtExtra2.RegularExpression = Nothing
        Me.txtExtra2.ShowBorder = False
        Me.txtExtra2.Size = New System.Drawing.Size(171, 15)
        Me.txtExtra2.TabIndex = 10
        Me.txtExtra2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExtra2.ViewOnly = False
        '
        'lblIllustration
        '
        Me.lblIllustration.BackColor = System.Drawing.Color.Transparent
        Me.lblIllustration.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIllustration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIllustration.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblIllustration.Location = New System.Drawing.Point(285, 316)
        Me.lblIllustration.Name = "lblIllustration"
        Me.lblIllustration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIllustration.Size = New System.Drawing.Size(359, 55)
        Me.lblIllustration.TabIndex = 4
        Me.lblIllustration.Text = "<&Illustration>"
        '
        'txtExtra1
        '
        Me.txtExtra1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtExtra1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExtra1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExtra1.Location = New System.Drawing.Point(396, 265)
        Me.txtExtra1.MaxLength = 0
        Me.txtExtra1.MultiLine = False
        Me.txtExtra1.Name = "txtExtra1"
        Me.txtExtra1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtExtra1.RegularExpression = Nothing
        Me.txtExtra1.ShowBorder = False
        Me.txtExtra1.Size = New System.Drawing.Size(171, 15)
        Me.txtExtra1.TabIndex = 9
        Me.txtExtra1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExtra1.ViewOnly = False
        '
        'lblExtra1
        '
        Me.lblExtra1.BackColor = System.Drawing.SystemColors.Control
        Me.lblExtra1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExtra1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExtra1.Location = New System.Drawing.Point(284, 266)
        Me.lblExtra1.Name = "lblExtra1"
        Me.lblExtra1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExtra1.Size = New System.Drawing.Size(89, 17)
        Me.lblExtra1.TabIndex = 7
        Me.lblExtra1.Text = "Brugerdefineret 1"
        '
        'lblExtra2
        '
        Me.lblExtra2.BackColor = System.Drawing.SystemColors.Control
        Me.lblExtra2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExtra2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExtra2.Location = New System.Drawing.Point(284, 290)
        Me.lblExtra2.Name = "lblExtra2"
        Me.lblExtra2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExtra2.Size = New System.Drawing.Size(89, 17)
        Me.lblExtra2.TabIndex = 8
        Me.lblExtra2.Text = "Brugerdefineret 2"
        '
        'lblRevisionDate
        '
        Me.lblRevisionDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblRevisionDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRevisionDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRevisionDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRevisionDate.Location = New System.Drawing.Point(284, 241)
        Me.lblRevisionDate.Name = "lblRevisionDate"
        Me.lblRevisionDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRevisionDate.Size = New System.Drawing.Size(105, 17)
        Me.lblRevisionDate.TabIndex = 15
        Me.lblRevisionDate.Text = "Revisions nr. - dato"
        '
        'dtProject
        '
        Me.dtProject.Location = New System.Drawing.Point(441, 240)
        Me.dtProject.Name = "dtProject"
        Me.dtProject.ShowCheckBox = True
        Me.dtProject.Size = New System.Drawing.Size(126, 20)
        Me.dtProject.TabIndex = 16
        '
        'lblDash
        '
        Me.lblDash.BackColor = System.Drawing.SystemColors.Control
        Me.lblDash.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDash.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDash.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDash.Location = New System.Drawing.Point(427, 241)
        Me.lblDash.Name = "lblDash"
        Me.lblDash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDash.Size = New System.Drawing.Size(8, 17)
        Me.lblDash.TabIndex = 18
        Me.lblDash.Text = "-"
        '
        'txtRevisionNo
        '
        Me.txtRevisionNo.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtRevisionNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRevisionNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRevisionNo.Location = New System.Drawing.Point(396, 241)
        Me.txtRevisionNo.MaxLength = 0
        Me.txtRevisionNo.MultiLine = False
        Me.txtRevisionNo.Name = "txtRevisionNo"
        Me.txtRevisionNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtRevisionNo.RegularExpression = Nothing
        Me.txtRevisionNo.ShowBorder = False
        Me.txtRevisionNo.Size = New System.Drawing.Size(25, 15)
        Me.txtRevisionNo.TabIndex = 17
        Me.txtRevisionNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRevisionNo.ViewOnly = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ctlEditDocument)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(820, 551)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEditDocument.ControlEnabled = True
        Me.ctlEditDocument.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditDocument.Location = New System.Drawing.Point(15, 15)
        Me.ctlEditDocument.Name = "ctlEditDocument"
        Me.ctlEditDocument.RoleType = "RL_DOCCHAPTER"
        Me.ctlEditDocument.Size = New System.Drawing.Size(788, 517)
        Me.ctlEditDocument.TabIndex = 6
        '
        'ctlEditDocumentInfo
        '
        Me.Controls.Add(Me.TabMain)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditDocumentInfo"
        Me.Size = New System.Drawing.Size(828, 577)
        Me.TabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnAutoCad As System.Windows.Forms.Button
    Friend WithEvents btnDWG As System.Windows.Forms.Button
    Friend WithEvents btnDelPic As System.Windows.Forms.Button
    Friend WithEvents txtExtra2 As ObvaFen.ctlTextBox
    Friend WithEvents txtExtra1 As ObvaFen.ctlTextBox
    Friend WithEvents txtComment As ObvaFen.ctlMultiTextBox
    Friend WithEvents ctlPicture1 As ObvaFen.ctlPicture
    Friend WithEvents dtProject As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtRevisionNo As ObvaFen.ctlTextBox
    Friend WithEvents lblDash As System.Windows.Forms.Label
    Friend WithEvents lblRevisionDate As System.Windows.Forms.Label
    Friend WithEvents lblExtra2 As System.Windows.Forms.Label
    Friend WithEvents lblExtra1 As System.Windows.Forms.Label
    Friend WithEvents Shape1 As System.Windows.Forms.Label
    Friend WithEvents lblIllustration As System.Windows.Forms.Label
    Friend WithEvents Line4 As System.Windows.Forms.Label
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditDocument As ObvaFen.ctlEditDocument
    Friend WithEvents tbGodkendt As System.Windows.Forms.TextBox
    Friend WithEvents tbKontroleret As System.Windows.Forms.TextBox
    Friend WithEvents tbUdarbejdet As System.Windows.Forms.TextBox
    Friend WithEvents lblGodkendt As System.Windows.Forms.Label
    Friend WithEvents lblKontrolleret As System.Windows.Forms.Label
    Friend WithEvents lblUdarbejdet As System.Windows.Forms.Label
    Friend WithEvents lblEnterprise As System.Windows.Forms.Label
    Friend WithEvents cmbEnterprise As ObvaFen.ctlCombo
End Class
