<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditBuildingPart
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents tmrPicture As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlEditBuildingPart))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrPicture = New System.Windows.Forms.Timer(Me.components)
        Me.txtID = New ObvaFen.ctlTextBox
        Me.txtIDogNavn = New ObvaFen.ctlTextBox
        Me.lblID = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.ctlEditExternalCADReference = New ObvaFen.ctlEditExternalCADReference
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.ctlEditDocument = New ObvaFen.ctlEditDocument
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ctlChildList = New ObvaFen.ctlChildListlll
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ctlProps = New ObvaFen.cltProperties
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ctlEditWorkDescr = New ObvaFen.ctlEditWorkDescr
        Me.lblSfbKlassifisering = New System.Windows.Forms.Label
        Me.txtSfb2 = New ObvaFen.ctlTextBox
        Me.btnSfb2 = New System.Windows.Forms.Button
        Me.TabMain = New System.Windows.Forms.TabControl
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.CtlPicture1 = New ObvaFen.ctlPicture
        Me.vsElastic6 = New System.Windows.Forms.Panel
        Me.btnDWG = New System.Windows.Forms.Button
        Me.ctlEditPrice = New ObvaFen.ctlEditPrice
        Me.btnDelPic = New System.Windows.Forms.Button
        Me.btnAutoCad = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.txtProductURL = New ObvaFen.ctlTextBox
        Me.txtProducentURL = New ObvaFen.ctlTextBox
        Me.lblStampLabel = New System.Windows.Forms.Label
        Me.lblIllustration = New System.Windows.Forms.Label
        Me.lblWWW = New System.Windows.Forms.Label
        Me.lblManufacturer = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblProduct = New System.Windows.Forms.Label
        Me.Line4 = New System.Windows.Forms.Label
        Me.lblStamp = New System.Windows.Forms.Label
        Me.lblProducentName = New System.Windows.Forms.Label
        Me.lblProductNo = New System.Windows.Forms.Label
        Me.TabPage6.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabMain.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.vsElastic6.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrPicture
        '
        Me.tmrPicture.Interval = 20
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtID.Location = New System.Drawing.Point(110, 33)
        Me.txtID.MaxLength = 0
        Me.txtID.MultiLine = 0
        Me.txtID.Name = "txtID"
        Me.txtID.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtID.RegularExpression = Nothing
        Me.txtID.ShowBorder = False
        Me.txtID.Size = New System.Drawing.Size(46, 15)
        Me.txtID.TabIndex = 27
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtID.ViewOnly = False
        '
        'txtIDogNavn
        '
        Me.txtIDogNavn.BackColor = System.Drawing.SystemColors.Window
        Me.txtIDogNavn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIDogNavn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIDogNavn.Location = New System.Drawing.Point(162, 33)
        Me.txtIDogNavn.MaxLength = 0
        Me.txtIDogNavn.MultiLine = 0
        Me.txtIDogNavn.Name = "txtIDogNavn"
        Me.txtIDogNavn.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtIDogNavn.RegularExpression = Nothing
        Me.txtIDogNavn.ShowBorder = False
        Me.txtIDogNavn.Size = New System.Drawing.Size(305, 15)
        Me.txtIDogNavn.TabIndex = 29
        Me.txtIDogNavn.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIDogNavn.ViewOnly = False
        '
        'lblID
        '
        Me.lblID.BackColor = System.Drawing.SystemColors.Control
        Me.lblID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblID.Location = New System.Drawing.Point(6, 33)
        Me.lblID.Name = "lblID"
        Me.lblID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblID.Size = New System.Drawing.Size(97, 18)
        Me.lblID.TabIndex = 28
        Me.lblID.Text = "&ID og navn"
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Controls.Add(Me.ctlEditExternalCADReference)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1018, 458)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "TabPage6"
        '
        'ctlEditExternalCADReference
        '
        Me.ctlEditExternalCADReference.BackColor = System.Drawing.SystemColors.Control
        Me.ctlEditExternalCADReference.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEditExternalCADReference.ExternalDescription = ""
        Me.ctlEditExternalCADReference.ExternalStringKey = ""
        Me.ctlEditExternalCADReference.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditExternalCADReference.Location = New System.Drawing.Point(3, 3)
        Me.ctlEditExternalCADReference.Name = "ctlEditExternalCADReference"
        Me.ctlEditExternalCADReference.Size = New System.Drawing.Size(1012, 452)
        Me.ctlEditExternalCADReference.TabIndex = 35
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.ctlEditDocument)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1018, 458)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.BackColor = System.Drawing.SystemColors.Control
        Me.ctlEditDocument.ControlEnabled = True
        Me.ctlEditDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEditDocument.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditDocument.Location = New System.Drawing.Point(3, 3)
        Me.ctlEditDocument.Name = "ctlEditDocument"
        Me.ctlEditDocument.RoleType = "RL_DOCCHAPTER"
        Me.ctlEditDocument.Size = New System.Drawing.Size(1012, 452)
        Me.ctlEditDocument.TabIndex = 8
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.ctlChildList)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1018, 458)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'ctlChildList: the child parts a detail binds together
        '
        Me.ctlChildList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlChildList.Name = "ctlChildList"
        Me.ctlChildList.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.ctlProps)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1018, 458)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'ctlProps
        '
        Me.ctlProps.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ctlProps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlProps.Enabled = False
        Me.ctlProps.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProps.Location = New System.Drawing.Point(3, 3)
        Me.ctlProps.Name = "ctlProps"
        Me.ctlProps.SearchMode = False
        Me.ctlProps.Size = New System.Drawing.Size(1012, 452)
        Me.ctlProps.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.ctlEditWorkDescr)
        Me.TabPage1.Controls.Add(Me.lblSfbKlassifisering)
        Me.TabPage1.Controls.Add(Me.txtIDogNavn)
        Me.TabPage1.Controls.Add(Me.txtSfb2)
        Me.TabPage1.Controls.Add(Me.txtID)
        Me.TabPage1.Controls.Add(Me.btnSfb2)
        Me.TabPage1.Controls.Add(Me.lblID)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1018, 458)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'ctlEditWorkDescr
        '
        Me.ctlEditWorkDescr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEditWorkDescr.ControlEnabled = False
        Me.ctlEditWorkDescr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditWorkDescr.Location = New System.Drawing.Point(-2, 58)
        Me.ctlEditWorkDescr.Name = "ctlEditWorkDescr"
        Me.ctlEditWorkDescr.Size = New System.Drawing.Size(1026, 389)
        Me.ctlEditWorkDescr.TabIndex = 32
        '
        'lblSfbKlassifisering
        '
        Me.lblSfbKlassifisering.BackColor = System.Drawing.SystemColors.Control
        Me.lblSfbKlassifisering.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSfbKlassifisering.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSfbKlassifisering.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSfbKlassifisering.Location = New System.Drawing.Point(6, 8)
        Me.lblSfbKlassifisering.Name = "lblSfbKlassifisering"
        Me.lblSfbKlassifisering.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSfbKlassifisering.Size = New System.Drawing.Size(97, 18)
        Me.lblSfbKlassifisering.TabIndex = 24
        Me.lblSfbKlassifisering.Text = "SfB klassificering"
        Me.lblSfbKlassifisering.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSfb2
        '
        Me.txtSfb2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSfb2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSfb2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSfb2.Location = New System.Drawing.Point(110, 8)
        Me.txtSfb2.MaxLength = 0
        Me.txtSfb2.MultiLine = 0
        Me.txtSfb2.Name = "txtSfb2"
        Me.txtSfb2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSfb2.RegularExpression = Nothing
        Me.txtSfb2.ShowBorder = False
        Me.txtSfb2.Size = New System.Drawing.Size(357, 15)
        Me.txtSfb2.TabIndex = 25
        Me.txtSfb2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSfb2.ViewOnly = False
        '
        'btnSfb2
        '
        Me.btnSfb2.BackColor = System.Drawing.SystemColors.Window
        Me.btnSfb2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSfb2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSfb2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSfb2.Location = New System.Drawing.Point(473, 6)
        Me.btnSfb2.Name = "btnSfb2"
        Me.btnSfb2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSfb2.Size = New System.Drawing.Size(72, 22)
        Me.btnSfb2.TabIndex = 27
        Me.btnSfb2.Text = "<&Vælg...>"
        Me.btnSfb2.UseVisualStyleBackColor = False
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.TabPage5)
        Me.TabMain.Controls.Add(Me.TabPage1)
        Me.TabMain.Controls.Add(Me.TabPage2)
        Me.TabMain.Controls.Add(Me.TabPage3)
        Me.TabMain.Controls.Add(Me.TabPage4)
        Me.TabMain.Controls.Add(Me.TabPage6)
        Me.TabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabMain.Location = New System.Drawing.Point(0, 0)
        Me.TabMain.Name = "TabMain"
        Me.TabMain.Padding = New System.Drawing.Point(3, 3)
        Me.TabMain.SelectedIndex = 1
        Me.TabMain.Size = New System.Drawing.Size(1026, 484)
        Me.TabMain.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.CtlPicture1)
        Me.TabPage5.Controls.Add(Me.vsElastic6)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1018, 457)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TabPage5"
        '
        'CtlPicture1
        '
        Me.CtlPicture1.BackColor = System.Drawing.Color.White
        Me.CtlPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CtlPicture1.Dock = System.Windows.Forms.DockStyle.Left
        Me.CtlPicture1.FileName = Nothing
        Me.CtlPicture1.FilenamePNGhRes = Nothing
        Me.CtlPicture1.FilenamePNGlRes = Nothing
        Me.CtlPicture1.FilenamePNGthumb = Nothing
        Me.CtlPicture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlPicture1.hdc = 3474952
        Me.CtlPicture1.Location = New System.Drawing.Point(3, 3)
        Me.CtlPicture1.Name = "CtlPicture1"
        Me.CtlPicture1.Picture = Nothing
        Me.CtlPicture1.PictureDWG = Nothing
        Me.CtlPicture1.PicturePNGhRes = Nothing
        Me.CtlPicture1.PicturePNGlRes = Nothing
        Me.CtlPicture1.PicturePNGthumb = Nothing
        Me.CtlPicture1.PictureType = ObvaFen.ctlPicture.enmPicType.PNGthumb
        Me.CtlPicture1.PictureTypeSource = ObvaFen.ctlPicture.enmPicTypeSource.Unknown
        Me.CtlPicture1.Size = New System.Drawing.Size(250, 350)
        Me.CtlPicture1.TabIndex = 41
        '
        'vsElastic6
        '
        Me.vsElastic6.BackColor = System.Drawing.SystemColors.Control
        Me.vsElastic6.Controls.Add(Me.btnDWG)
        Me.vsElastic6.Controls.Add(Me.ctlEditPrice)
        Me.vsElastic6.Controls.Add(Me.btnDelPic)
        Me.vsElastic6.Controls.Add(Me.btnAutoCad)
        Me.vsElastic6.Controls.Add(Me.Command2)
        Me.vsElastic6.Controls.Add(Me.Command1)
        Me.vsElastic6.Controls.Add(Me.txtProductURL)
        Me.vsElastic6.Controls.Add(Me.txtProducentURL)
        Me.vsElastic6.Controls.Add(Me.lblStampLabel)
        Me.vsElastic6.Controls.Add(Me.lblIllustration)
        Me.vsElastic6.Controls.Add(Me.lblWWW)
        Me.vsElastic6.Controls.Add(Me.lblManufacturer)
        Me.vsElastic6.Controls.Add(Me.Line1)
        Me.vsElastic6.Controls.Add(Me.lblProduct)
        Me.vsElastic6.Controls.Add(Me.Line4)
        Me.vsElastic6.Controls.Add(Me.lblStamp)
        Me.vsElastic6.Controls.Add(Me.lblProducentName)
        Me.vsElastic6.Controls.Add(Me.lblProductNo)
        Me.vsElastic6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vsElastic6.Location = New System.Drawing.Point(3, 3)
        Me.vsElastic6.MaximumSize = New System.Drawing.Size(0, 1000)
        Me.vsElastic6.Name = "vsElastic6"
        Me.vsElastic6.Size = New System.Drawing.Size(1012, 451)
        Me.vsElastic6.TabIndex = 42
        '
        'btnDWG
        '
        Me.btnDWG.BackColor = System.Drawing.SystemColors.Window
        Me.btnDWG.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDWG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDWG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDWG.Location = New System.Drawing.Point(390, 388)
        Me.btnDWG.Name = "btnDWG"
        Me.btnDWG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDWG.Size = New System.Drawing.Size(103, 27)
        Me.btnDWG.TabIndex = 14
        Me.btnDWG.Text = "<I&mportér billede...>"
        Me.btnDWG.UseVisualStyleBackColor = False
        '
        'ctlEditPrice
        '
        Me.ctlEditPrice.BackColor = System.Drawing.SystemColors.Control
        Me.ctlEditPrice.ExpPrice1 = ""
        Me.ctlEditPrice.ExpPrice1Desc = ""
        Me.ctlEditPrice.ExpPrice2 = ""
        Me.ctlEditPrice.ExpPrice2Desc = ""
        Me.ctlEditPrice.ExpPricePercentage1 = ""
        Me.ctlEditPrice.ExpPricePercentage2 = ""
        Me.ctlEditPrice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditPrice.Location = New System.Drawing.Point(257, 4)
        Me.ctlEditPrice.Name = "ctlEditPrice"
        Me.ctlEditPrice.Quantity = ""
        Me.ctlEditPrice.Size = New System.Drawing.Size(449, 281)
        Me.ctlEditPrice.TabIndex = 40
        Me.ctlEditPrice.UnitPrice = ""
        Me.ctlEditPrice.VSPrice = ""
        Me.ctlEditPrice.VSPriceDesc = ""
        Me.ctlEditPrice.VSPriceID = ""
        '
        'btnDelPic
        '
        Me.btnDelPic.BackColor = System.Drawing.SystemColors.Window
        Me.btnDelPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelPic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelPic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelPic.Location = New System.Drawing.Point(495, 388)
        Me.btnDelPic.Name = "btnDelPic"
        Me.btnDelPic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelPic.Size = New System.Drawing.Size(104, 27)
        Me.btnDelPic.TabIndex = 13
        Me.btnDelPic.Text = "<Slet &billede>"
        Me.btnDelPic.UseVisualStyleBackColor = False
        '
        'btnAutoCad
        '
        Me.btnAutoCad.BackColor = System.Drawing.SystemColors.Window
        Me.btnAutoCad.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAutoCad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoCad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAutoCad.Location = New System.Drawing.Point(285, 388)
        Me.btnAutoCad.Name = "btnAutoCad"
        Me.btnAutoCad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAutoCad.Size = New System.Drawing.Size(103, 27)
        Me.btnAutoCad.TabIndex = 12
        Me.btnAutoCad.Text = "<&AutoCAD >>>"
        Me.btnAutoCad.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Enabled = False
        Me.Command2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Image = CType(resources.GetObject("Command2.Image"), System.Drawing.Image)
        Me.Command2.Location = New System.Drawing.Point(653, 333)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(30, 23)
        Me.Command2.TabIndex = 10
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Enabled = False
        Me.Command1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Image = CType(resources.GetObject("Command1.Image"), System.Drawing.Image)
        Me.Command1.Location = New System.Drawing.Point(653, 307)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(30, 23)
        Me.Command1.TabIndex = 9
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Command1.UseVisualStyleBackColor = False
        '
        'txtProductURL
        '
        Me.txtProductURL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtProductURL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProductURL.Location = New System.Drawing.Point(388, 313)
        Me.txtProductURL.MaxLength = 0
        Me.txtProductURL.MultiLine = 0
        Me.txtProductURL.Name = "txtProductURL"
        Me.txtProductURL.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtProductURL.RegularExpression = Nothing
        Me.txtProductURL.ShowBorder = False
        Me.txtProductURL.Size = New System.Drawing.Size(253, 15)
        Me.txtProductURL.TabIndex = 11
        Me.txtProductURL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProductURL.ViewOnly = False
        '
        'txtProducentURL
        '
        Me.txtProducentURL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtProducentURL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProducentURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProducentURL.Location = New System.Drawing.Point(388, 339)
        Me.txtProducentURL.MaxLength = 0
        Me.txtProducentURL.MultiLine = 0
        Me.txtProducentURL.Name = "txtProducentURL"
        Me.txtProducentURL.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtProducentURL.RegularExpression = Nothing
        Me.txtProducentURL.ShowBorder = False
        Me.txtProducentURL.Size = New System.Drawing.Size(253, 15)
        Me.txtProducentURL.TabIndex = 15
        Me.txtProducentURL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProducentURL.ViewOnly = False
        '
        'lblStampLabel
        '
        Me.lblStampLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblStampLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStampLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStampLabel.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblStampLabel.Location = New System.Drawing.Point(509, 399)
        Me.lblStampLabel.Name = "lblStampLabel"
        Me.lblStampLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStampLabel.Size = New System.Drawing.Size(177, 17)
        Me.lblStampLabel.TabIndex = 23
        Me.lblStampLabel.Text = "<&Stempel>"
        Me.lblStampLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIllustration
        '
        Me.lblIllustration.BackColor = System.Drawing.Color.Transparent
        Me.lblIllustration.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIllustration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIllustration.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblIllustration.Location = New System.Drawing.Point(277, 360)
        Me.lblIllustration.Name = "lblIllustration"
        Me.lblIllustration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIllustration.Size = New System.Drawing.Size(256, 17)
        Me.lblIllustration.TabIndex = 22
        Me.lblIllustration.Text = "<Illustration>"
        '
        'lblWWW
        '
        Me.lblWWW.BackColor = System.Drawing.Color.Transparent
        Me.lblWWW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWWW.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWWW.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblWWW.Location = New System.Drawing.Point(277, 288)
        Me.lblWWW.Name = "lblWWW"
        Me.lblWWW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWWW.Size = New System.Drawing.Size(280, 17)
        Me.lblWWW.TabIndex = 21
        Me.lblWWW.Text = "<Hjemmesider>"
        '
        'lblManufacturer
        '
        Me.lblManufacturer.BackColor = System.Drawing.Color.Transparent
        Me.lblManufacturer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblManufacturer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblManufacturer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblManufacturer.Location = New System.Drawing.Point(282, 340)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblManufacturer.Size = New System.Drawing.Size(79, 17)
        Me.lblManufacturer.TabIndex = 20
        Me.lblManufacturer.Text = "<P&roducent>"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Location = New System.Drawing.Point(277, 304)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(408, 1)
        Me.Line1.TabIndex = 34
        '
        'lblProduct
        '
        Me.lblProduct.BackColor = System.Drawing.Color.Transparent
        Me.lblProduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProduct.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProduct.Location = New System.Drawing.Point(282, 316)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProduct.Size = New System.Drawing.Size(81, 17)
        Me.lblProduct.TabIndex = 19
        Me.lblProduct.Text = "<&Produkt>"
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line4.Location = New System.Drawing.Point(277, 376)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(408, 1)
        Me.Line4.TabIndex = 35
        '
        'lblStamp
        '
        Me.lblStamp.BackColor = System.Drawing.Color.Transparent
        Me.lblStamp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStamp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStamp.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblStamp.Location = New System.Drawing.Point(525, 189)
        Me.lblStamp.Name = "lblStamp"
        Me.lblStamp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStamp.Size = New System.Drawing.Size(153, 17)
        Me.lblStamp.TabIndex = 18
        Me.lblStamp.Text = "Ukendt"
        Me.lblStamp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProducentName
        '
        Me.lblProducentName.BackColor = System.Drawing.Color.Transparent
        Me.lblProducentName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProducentName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProducentName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProducentName.Location = New System.Drawing.Point(264, 205)
        Me.lblProducentName.Name = "lblProducentName"
        Me.lblProducentName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProducentName.Size = New System.Drawing.Size(337, 25)
        Me.lblProducentName.TabIndex = 17
        '
        'lblProductNo
        '
        Me.lblProductNo.BackColor = System.Drawing.Color.Transparent
        Me.lblProductNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProductNo.Location = New System.Drawing.Point(265, 175)
        Me.lblProductNo.Name = "lblProductNo"
        Me.lblProductNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductNo.Size = New System.Drawing.Size(329, 28)
        Me.lblProductNo.TabIndex = 16
        '
        'ctlEditBuildingPart
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TabMain)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditBuildingPart"
        Me.Size = New System.Drawing.Size(1026, 484)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabMain.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.vsElastic6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtID As ObvaFen.ctlTextBox
    Friend WithEvents txtIDogNavn As ObvaFen.ctlTextBox
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditExternalCADReference As ObvaFen.ctlEditExternalCADReference
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditDocument As ObvaFen.ctlEditDocument
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ctlChildList As ObvaFen.ctlChildListlll
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ctlProps As ObvaFen.cltProperties
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditPrice As ObvaFen.ctlEditPrice
    Friend WithEvents CtlPicture1 As ObvaFen.ctlPicture
    Friend WithEvents vsElastic6 As System.Windows.Forms.Panel
    Friend WithEvents btnDWG As System.Windows.Forms.Button
    Friend WithEvents btnDelPic As System.Windows.Forms.Button
    Friend WithEvents btnAutoCad As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents txtProductURL As ObvaFen.ctlTextBox
    Friend WithEvents txtProducentURL As ObvaFen.ctlTextBox
    Friend WithEvents lblStampLabel As System.Windows.Forms.Label
    Friend WithEvents lblIllustration As System.Windows.Forms.Label
    Friend WithEvents lblWWW As System.Windows.Forms.Label
    Friend WithEvents lblManufacturer As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents Line4 As System.Windows.Forms.Label
    Friend WithEvents lblStamp As System.Windows.Forms.Label
    Friend WithEvents lblProducentName As System.Windows.Forms.Label
    Friend WithEvents lblProductNo As System.Windows.Forms.Label
    Friend WithEvents lblSfbKlassifisering As System.Windows.Forms.Label
    Friend WithEvents txtSfb2 As ObvaFen.ctlTextBox
    Friend WithEvents btnSfb2 As System.Windows.Forms.Button
    Friend WithEvents ctlEditWorkDescr As ObvaFen.ctlEditWorkDescr
End Class
