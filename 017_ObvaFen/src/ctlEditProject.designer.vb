<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditProject
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Call UserControl_Initialize()

        'get all tabpages in a list!
        mTabPages = New List(Of TabPage)
        For Each lTabPage As TabPage In tabMain.TabPages
            mTabPages.Add(lTabPage)
        Next

        mMyCount = mCount

        'increment the count
        mCount = mCount + 1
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.dtProject = New System.Windows.Forms.DateTimePicker
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtZip = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtCustomerName = New System.Windows.Forms.TextBox
        Me.txtCustomerNo = New System.Windows.Forms.TextBox
        Me.txtMatricleNo = New System.Windows.Forms.TextBox
        Me.txtCaseNo = New System.Windows.Forms.TextBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.ctlPicture1 = New ctlPicture
        Me.cmbPicturesTypes = New System.Windows.Forms.ComboBox
        Me.txtReviewer = New System.Windows.Forms.TextBox
        Me.txtBuildingCase = New System.Windows.Forms.TextBox
        Me.txtAdviserName = New System.Windows.Forms.TextBox
        Me.txtAdviserAddress = New System.Windows.Forms.TextBox
        Me.txtAdviserCity = New System.Windows.Forms.TextBox
        Me.txtAdviserZip = New System.Windows.Forms.TextBox
        Me.txtAdviserCountry = New System.Windows.Forms.TextBox
        Me.lblCountry = New System.Windows.Forms.Label
        Me.lblAdviserCity = New System.Windows.Forms.Label
        Me.lblAdviserAddress = New System.Windows.Forms.Label
        Me.lblAdviserName = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.lblAdviser = New System.Windows.Forms.Label
        Me.lblBuildingCase = New System.Windows.Forms.Label
        Me.lblReviewer = New System.Windows.Forms.Label
        Me.lblProjectDate = New System.Windows.Forms.Label
        Me.Shape1 = New System.Windows.Forms.Label
        Me.lblCustomerInfo = New System.Windows.Forms.Label
        Me.lblProjectInfo = New System.Windows.Forms.Label
        Me.lblCustomerNo = New System.Windows.Forms.Label
        Me.Line3 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblCustomerCountry = New System.Windows.Forms.Label
        Me.lblCustomerCity = New System.Windows.Forms.Label
        Me.lblCustomerAddr = New System.Windows.Forms.Label
        Me.lblCustomerName = New System.Windows.Forms.Label
        Me.lblMatricleNo = New System.Windows.Forms.Label
        Me.lblSelectIllustration = New System.Windows.Forms.Label
        Me.lblCaseNo = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtComments = New ctlMultiTextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.ctlEditDocument = New ctlEditDocument
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ctlEditExternalReferences = New ctlEditExternalReferences
        Me.tabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage3)
        Me.tabMain.Controls.Add(Me.TabPage4)
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(725, 545)
        Me.tabMain.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.dtProject)
        Me.TabPage1.Controls.Add(Me.txtCountry)
        Me.TabPage1.Controls.Add(Me.txtCity)
        Me.TabPage1.Controls.Add(Me.txtZip)
        Me.TabPage1.Controls.Add(Me.txtAddress)
        Me.TabPage1.Controls.Add(Me.txtCustomerName)
        Me.TabPage1.Controls.Add(Me.txtCustomerNo)
        Me.TabPage1.Controls.Add(Me.txtMatricleNo)
        Me.TabPage1.Controls.Add(Me.txtCaseNo)
        Me.TabPage1.Controls.Add(Me.btnDelete)
        Me.TabPage1.Controls.Add(Me.btnSelect)
        Me.TabPage1.Controls.Add(Me.ctlPicture1)
        Me.TabPage1.Controls.Add(Me.cmbPicturesTypes)
        Me.TabPage1.Controls.Add(Me.txtReviewer)
        Me.TabPage1.Controls.Add(Me.txtBuildingCase)
        Me.TabPage1.Controls.Add(Me.txtAdviserName)
        Me.TabPage1.Controls.Add(Me.txtAdviserAddress)
        Me.TabPage1.Controls.Add(Me.txtAdviserCity)
        Me.TabPage1.Controls.Add(Me.txtAdviserZip)
        Me.TabPage1.Controls.Add(Me.txtAdviserCountry)
        Me.TabPage1.Controls.Add(Me.lblCountry)
        Me.TabPage1.Controls.Add(Me.lblAdviserCity)
        Me.TabPage1.Controls.Add(Me.lblAdviserAddress)
        Me.TabPage1.Controls.Add(Me.lblAdviserName)
        Me.TabPage1.Controls.Add(Me.Line2)
        Me.TabPage1.Controls.Add(Me.lblAdviser)
        Me.TabPage1.Controls.Add(Me.lblBuildingCase)
        Me.TabPage1.Controls.Add(Me.lblReviewer)
        Me.TabPage1.Controls.Add(Me.lblProjectDate)
        Me.TabPage1.Controls.Add(Me.Shape1)
        Me.TabPage1.Controls.Add(Me.lblCustomerInfo)
        Me.TabPage1.Controls.Add(Me.lblProjectInfo)
        Me.TabPage1.Controls.Add(Me.lblCustomerNo)
        Me.TabPage1.Controls.Add(Me.Line3)
        Me.TabPage1.Controls.Add(Me.Line1)
        Me.TabPage1.Controls.Add(Me.lblCustomerCountry)
        Me.TabPage1.Controls.Add(Me.lblCustomerCity)
        Me.TabPage1.Controls.Add(Me.lblCustomerAddr)
        Me.TabPage1.Controls.Add(Me.lblCustomerName)
        Me.TabPage1.Controls.Add(Me.lblMatricleNo)
        Me.TabPage1.Controls.Add(Me.lblSelectIllustration)
        Me.TabPage1.Controls.Add(Me.lblCaseNo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(717, 518)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'dtProject
        '
        Me.dtProject.Location = New System.Drawing.Point(372, 64)
        Me.dtProject.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtProject.CustomFormat = "dd'-'MM'-'yyyy"
        Me.dtProject.Name = "dtProject"
        Me.dtProject.Size = New System.Drawing.Size(233, 20)
        Me.dtProject.TabIndex = 3
        '
        'txtCountry
        '
        Me.txtCountry.BackColor = System.Drawing.SystemColors.Window
        Me.txtCountry.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCountry.Location = New System.Drawing.Point(372, 329)
        Me.txtCountry.MaxLength = 0
        Me.txtCountry.Multiline = False
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCountry.Size = New System.Drawing.Size(233, 18)
        Me.txtCountry.TabIndex = 13
        '
        'txtCity
        '
        Me.txtCity.BackColor = System.Drawing.SystemColors.Window
        Me.txtCity.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCity.Location = New System.Drawing.Point(460, 305)
        Me.txtCity.MaxLength = 0
        Me.txtCity.Multiline = False
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCity.Size = New System.Drawing.Size(145, 18)
        Me.txtCity.TabIndex = 12
        '
        'txtZip
        '
        Me.txtZip.BackColor = System.Drawing.SystemColors.Window
        Me.txtZip.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZip.Location = New System.Drawing.Point(372, 305)
        Me.txtZip.MaxLength = 0
        Me.txtZip.Multiline = False
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtZip.Size = New System.Drawing.Size(81, 18)
        Me.txtZip.TabIndex = 11
        '
        'txtAddress
        '
        Me.txtAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress.Location = New System.Drawing.Point(372, 281)
        Me.txtAddress.MaxLength = 0
        Me.txtAddress.Multiline = False
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAddress.Size = New System.Drawing.Size(233, 18)
        Me.txtAddress.TabIndex = 10
        '
        'txtCustomerName
        '
        Me.txtCustomerName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCustomerName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCustomerName.Location = New System.Drawing.Point(372, 257)
        Me.txtCustomerName.MaxLength = 0
        Me.txtCustomerName.Multiline = False
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCustomerName.Size = New System.Drawing.Size(233, 18)
        Me.txtCustomerName.TabIndex = 9
        '
        'txtCustomerNo
        '
        Me.txtCustomerNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCustomerNo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomerNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCustomerNo.Location = New System.Drawing.Point(372, 233)
        Me.txtCustomerNo.MaxLength = 0
        Me.txtCustomerNo.Multiline = False
        Me.txtCustomerNo.Name = "txtCustomerNo"
        Me.txtCustomerNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCustomerNo.Size = New System.Drawing.Size(233, 18)
        Me.txtCustomerNo.TabIndex = 8
        '
        'txtMatricleNo
        '
        Me.txtMatricleNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtMatricleNo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMatricleNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMatricleNo.Location = New System.Drawing.Point(372, 141)
        Me.txtMatricleNo.MaxLength = 0
        Me.txtMatricleNo.Multiline = False
        Me.txtMatricleNo.Name = "txtMatricleNo"
        Me.txtMatricleNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtMatricleNo.Size = New System.Drawing.Size(233, 18)
        Me.txtMatricleNo.TabIndex = 6
        '
        'txtCaseNo
        '
        Me.txtCaseNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCaseNo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaseNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCaseNo.Location = New System.Drawing.Point(372, 88)
        Me.txtCaseNo.MaxLength = 0
        Me.txtCaseNo.Multiline = False
        Me.txtCaseNo.Name = "txtCaseNo"
        Me.txtCaseNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCaseNo.Size = New System.Drawing.Size(233, 18)
        Me.txtCaseNo.TabIndex = 4
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Window
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelete.Location = New System.Drawing.Point(116, 412)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelete.Size = New System.Drawing.Size(107, 27)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Slet &billede"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnSelect
        '
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Window
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelect.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelect.Location = New System.Drawing.Point(4, 412)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelect.Size = New System.Drawing.Size(107, 27)
        Me.btnSelect.TabIndex = 1
        Me.btnSelect.Text = "I&mportér billede..."
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'ctlPicture1
        '
        Me.ctlPicture1.BackColor = System.Drawing.Color.White
        Me.ctlPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ctlPicture1.FileName = Nothing
        Me.ctlPicture1.FilenamePNGhRes = Nothing
        Me.ctlPicture1.FilenamePNGlRes = Nothing
        Me.ctlPicture1.FilenamePNGthumb = Nothing
        Me.ctlPicture1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlPicture1.hdc = 328398
        Me.ctlPicture1.Location = New System.Drawing.Point(8, 48)
        Me.ctlPicture1.Name = "ctlPicture1"
        Me.ctlPicture1.Picture = Nothing
        Me.ctlPicture1.PictureDWG = Nothing
        Me.ctlPicture1.PicturePNGhRes = Nothing
        Me.ctlPicture1.PicturePNGlRes = Nothing
        Me.ctlPicture1.PicturePNGthumb = Nothing
        Me.ctlPicture1.PictureType = ctlPicture.enmPicType.PNGthumb
        Me.ctlPicture1.PictureTypeSource = ctlPicture.enmPicTypeSource.Unknown
        Me.ctlPicture1.Size = New System.Drawing.Size(250, 350)
        Me.ctlPicture1.TabIndex = 14
        '
        'cmbPicturesTypes
        '
        Me.cmbPicturesTypes.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPicturesTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPicturesTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPicturesTypes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPicturesTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPicturesTypes.Items.AddRange(New Object() {"Projekt illustration", "Organisations diagram"})
        Me.cmbPicturesTypes.Location = New System.Drawing.Point(8, 24)
        Me.cmbPicturesTypes.Name = "cmbPicturesTypes"
        Me.cmbPicturesTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPicturesTypes.Size = New System.Drawing.Size(250, 21)
        Me.cmbPicturesTypes.TabIndex = 0
        '
        'txtReviewer
        '
        Me.txtReviewer.BackColor = System.Drawing.SystemColors.Window
        Me.txtReviewer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReviewer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtReviewer.Location = New System.Drawing.Point(372, 167)
        Me.txtReviewer.MaxLength = 0
        Me.txtReviewer.Multiline = False
        Me.txtReviewer.Name = "txtReviewer"
        Me.txtReviewer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtReviewer.Size = New System.Drawing.Size(233, 18)
        Me.txtReviewer.TabIndex = 7
        '
        'txtBuildingCase
        '
        Me.txtBuildingCase.BackColor = System.Drawing.SystemColors.Window
        Me.txtBuildingCase.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingCase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuildingCase.Location = New System.Drawing.Point(372, 115)
        Me.txtBuildingCase.MaxLength = 0
        Me.txtBuildingCase.Multiline = False
        Me.txtBuildingCase.Name = "txtBuildingCase"
        Me.txtBuildingCase.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBuildingCase.Size = New System.Drawing.Size(233, 18)
        Me.txtBuildingCase.TabIndex = 5
        '
        'txtAdviserName
        '
        Me.txtAdviserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdviserName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdviserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdviserName.Location = New System.Drawing.Point(372, 400)
        Me.txtAdviserName.MaxLength = 0
        Me.txtAdviserName.Multiline = False
        Me.txtAdviserName.Name = "txtAdviserName"
        Me.txtAdviserName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAdviserName.Size = New System.Drawing.Size(233, 18)
        Me.txtAdviserName.TabIndex = 14
        '
        'txtAdviserAddress
        '
        Me.txtAdviserAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdviserAddress.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdviserAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdviserAddress.Location = New System.Drawing.Point(372, 424)
        Me.txtAdviserAddress.MaxLength = 0
        Me.txtAdviserAddress.Multiline = False
        Me.txtAdviserAddress.Name = "txtAdviserAddress"
        Me.txtAdviserAddress.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAdviserAddress.Size = New System.Drawing.Size(233, 18)
        Me.txtAdviserAddress.TabIndex = 15
        '
        'txtAdviserCity
        '
        Me.txtAdviserCity.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdviserCity.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdviserCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdviserCity.Location = New System.Drawing.Point(460, 448)
        Me.txtAdviserCity.MaxLength = 0
        Me.txtAdviserCity.Multiline = False
        Me.txtAdviserCity.Name = "txtAdviserCity"
        Me.txtAdviserCity.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAdviserCity.Size = New System.Drawing.Size(145, 18)
        Me.txtAdviserCity.TabIndex = 17
        '
        'txtAdviserZip
        '
        Me.txtAdviserZip.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdviserZip.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdviserZip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdviserZip.Location = New System.Drawing.Point(372, 448)
        Me.txtAdviserZip.MaxLength = 0
        Me.txtAdviserZip.Multiline = False
        Me.txtAdviserZip.Name = "txtAdviserZip"
        Me.txtAdviserZip.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAdviserZip.Size = New System.Drawing.Size(81, 18)
        Me.txtAdviserZip.TabIndex = 16
        '
        'txtAdviserCountry
        '
        Me.txtAdviserCountry.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdviserCountry.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdviserCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdviserCountry.Location = New System.Drawing.Point(371, 472)
        Me.txtAdviserCountry.MaxLength = 0
        Me.txtAdviserCountry.Multiline = False
        Me.txtAdviserCountry.Name = "txtAdviserCountry"
        Me.txtAdviserCountry.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAdviserCountry.Size = New System.Drawing.Size(233, 18)
        Me.txtAdviserCountry.TabIndex = 18
        '
        'lblCountry
        '
        Me.lblCountry.BackColor = System.Drawing.SystemColors.Control
        Me.lblCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCountry.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCountry.Location = New System.Drawing.Point(284, 472)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCountry.Size = New System.Drawing.Size(81, 25)
        Me.lblCountry.TabIndex = 42
        Me.lblCountry.Text = "Land"
        '
        'lblAdviserCity
        '
        Me.lblAdviserCity.BackColor = System.Drawing.SystemColors.Control
        Me.lblAdviserCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdviserCity.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdviserCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAdviserCity.Location = New System.Drawing.Point(284, 448)
        Me.lblAdviserCity.Name = "lblAdviserCity"
        Me.lblAdviserCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdviserCity.Size = New System.Drawing.Size(73, 17)
        Me.lblAdviserCity.TabIndex = 41
        Me.lblAdviserCity.Text = "Postnr/by"
        '
        'lblAdviserAddress
        '
        Me.lblAdviserAddress.BackColor = System.Drawing.SystemColors.Control
        Me.lblAdviserAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdviserAddress.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdviserAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAdviserAddress.Location = New System.Drawing.Point(284, 424)
        Me.lblAdviserAddress.Name = "lblAdviserAddress"
        Me.lblAdviserAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdviserAddress.Size = New System.Drawing.Size(73, 25)
        Me.lblAdviserAddress.TabIndex = 40
        Me.lblAdviserAddress.Text = "Adresse"
        '
        'lblAdviserName
        '
        Me.lblAdviserName.BackColor = System.Drawing.SystemColors.Control
        Me.lblAdviserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdviserName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdviserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAdviserName.Location = New System.Drawing.Point(284, 400)
        Me.lblAdviserName.Name = "lblAdviserName"
        Me.lblAdviserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdviserName.Size = New System.Drawing.Size(81, 17)
        Me.lblAdviserName.TabIndex = 39
        Me.lblAdviserName.Text = "Rådgivernavn"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line2.Location = New System.Drawing.Point(272, 381)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(416, 1)
        Me.Line2.TabIndex = 43
        '
        'lblAdviser
        '
        Me.lblAdviser.BackColor = System.Drawing.SystemColors.Control
        Me.lblAdviser.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdviser.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdviser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAdviser.Location = New System.Drawing.Point(272, 365)
        Me.lblAdviser.Name = "lblAdviser"
        Me.lblAdviser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdviser.Size = New System.Drawing.Size(289, 17)
        Me.lblAdviser.TabIndex = 38
        Me.lblAdviser.Text = "Rådgiverinformation"
        '
        'lblBuildingCase
        '
        Me.lblBuildingCase.BackColor = System.Drawing.SystemColors.Control
        Me.lblBuildingCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBuildingCase.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBuildingCase.Location = New System.Drawing.Point(284, 116)
        Me.lblBuildingCase.Name = "lblBuildingCase"
        Me.lblBuildingCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBuildingCase.Size = New System.Drawing.Size(89, 25)
        Me.lblBuildingCase.TabIndex = 37
        Me.lblBuildingCase.Text = "Byggesag"
        '
        'lblReviewer
        '
        Me.lblReviewer.BackColor = System.Drawing.SystemColors.Control
        Me.lblReviewer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReviewer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReviewer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReviewer.Location = New System.Drawing.Point(284, 168)
        Me.lblReviewer.Name = "lblReviewer"
        Me.lblReviewer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReviewer.Size = New System.Drawing.Size(89, 17)
        Me.lblReviewer.TabIndex = 36
        Me.lblReviewer.Text = "Gennemlæses af"
        '
        'lblProjectDate
        '
        Me.lblProjectDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblProjectDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProjectDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProjectDate.Location = New System.Drawing.Point(284, 66)
        Me.lblProjectDate.Name = "lblProjectDate"
        Me.lblProjectDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProjectDate.Size = New System.Drawing.Size(89, 17)
        Me.lblProjectDate.TabIndex = 35
        Me.lblProjectDate.Text = "Projekt dato"
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.Color.Transparent
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Location = New System.Drawing.Point(7, 49)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(252, 352)
        Me.Shape1.TabIndex = 44
        '
        'lblCustomerInfo
        '
        Me.lblCustomerInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomerInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCustomerInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCustomerInfo.Location = New System.Drawing.Point(272, 200)
        Me.lblCustomerInfo.Name = "lblCustomerInfo"
        Me.lblCustomerInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCustomerInfo.Size = New System.Drawing.Size(417, 15)
        Me.lblCustomerInfo.TabIndex = 25
        Me.lblCustomerInfo.Text = "<Kunde information>"
        '
        'lblProjectInfo
        '
        Me.lblProjectInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblProjectInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProjectInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProjectInfo.Location = New System.Drawing.Point(272, 36)
        Me.lblProjectInfo.Name = "lblProjectInfo"
        Me.lblProjectInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProjectInfo.Size = New System.Drawing.Size(417, 16)
        Me.lblProjectInfo.TabIndex = 22
        Me.lblProjectInfo.Text = "<Projekt information>"
        '
        'lblCustomerNo
        '
        Me.lblCustomerNo.BackColor = System.Drawing.SystemColors.Control
        Me.lblCustomerNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCustomerNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustomerNo.Location = New System.Drawing.Point(284, 235)
        Me.lblCustomerNo.Name = "lblCustomerNo"
        Me.lblCustomerNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCustomerNo.Size = New System.Drawing.Size(89, 15)
        Me.lblCustomerNo.TabIndex = 26
        Me.lblCustomerNo.Text = "<K&unde nr.>"
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line3.Location = New System.Drawing.Point(272, 52)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(416, 1)
        Me.Line3.TabIndex = 45
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Location = New System.Drawing.Point(272, 216)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(416, 1)
        Me.Line1.TabIndex = 46
        '
        'lblCustomerCountry
        '
        Me.lblCustomerCountry.BackColor = System.Drawing.SystemColors.Control
        Me.lblCustomerCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCustomerCountry.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerCountry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustomerCountry.Location = New System.Drawing.Point(284, 332)
        Me.lblCustomerCountry.Name = "lblCustomerCountry"
        Me.lblCustomerCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCustomerCountry.Size = New System.Drawing.Size(89, 17)
        Me.lblCustomerCountry.TabIndex = 30
        Me.lblCustomerCountry.Text = "<&Land>"
        '
        'lblCustomerCity
        '
        Me.lblCustomerCity.BackColor = System.Drawing.SystemColors.Control
        Me.lblCustomerCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCustomerCity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustomerCity.Location = New System.Drawing.Point(284, 308)
        Me.lblCustomerCity.Name = "lblCustomerCity"
        Me.lblCustomerCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCustomerCity.Size = New System.Drawing.Size(89, 17)
        Me.lblCustomerCity.TabIndex = 29
        Me.lblCustomerCity.Text = "<&Post nr / by>"
        '
        'lblCustomerAddr
        '
        Me.lblCustomerAddr.BackColor = System.Drawing.SystemColors.Control
        Me.lblCustomerAddr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCustomerAddr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerAddr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustomerAddr.Location = New System.Drawing.Point(284, 282)
        Me.lblCustomerAddr.Name = "lblCustomerAddr"
        Me.lblCustomerAddr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCustomerAddr.Size = New System.Drawing.Size(89, 17)
        Me.lblCustomerAddr.TabIndex = 28
        Me.lblCustomerAddr.Text = "<G&ade / nr.>"
        '
        'lblCustomerName
        '
        Me.lblCustomerName.BackColor = System.Drawing.SystemColors.Control
        Me.lblCustomerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCustomerName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustomerName.Location = New System.Drawing.Point(284, 259)
        Me.lblCustomerName.Name = "lblCustomerName"
        Me.lblCustomerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCustomerName.Size = New System.Drawing.Size(89, 21)
        Me.lblCustomerName.TabIndex = 27
        Me.lblCustomerName.Text = "<Kunde &navn>"
        '
        'lblMatricleNo
        '
        Me.lblMatricleNo.BackColor = System.Drawing.SystemColors.Control
        Me.lblMatricleNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMatricleNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMatricleNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMatricleNo.Location = New System.Drawing.Point(284, 142)
        Me.lblMatricleNo.Name = "lblMatricleNo"
        Me.lblMatricleNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMatricleNo.Size = New System.Drawing.Size(89, 17)
        Me.lblMatricleNo.TabIndex = 24
        Me.lblMatricleNo.Text = "<&Matrikel nr.>"
        '
        'lblSelectIllustration
        '
        Me.lblSelectIllustration.BackColor = System.Drawing.SystemColors.Control
        Me.lblSelectIllustration.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectIllustration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectIllustration.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectIllustration.Location = New System.Drawing.Point(8, 8)
        Me.lblSelectIllustration.Name = "lblSelectIllustration"
        Me.lblSelectIllustration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectIllustration.Size = New System.Drawing.Size(241, 17)
        Me.lblSelectIllustration.TabIndex = 21
        Me.lblSelectIllustration.Text = "<&Vælg illustration>"
        '
        'lblCaseNo
        '
        Me.lblCaseNo.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaseNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaseNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaseNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaseNo.Location = New System.Drawing.Point(284, 91)
        Me.lblCaseNo.Name = "lblCaseNo"
        Me.lblCaseNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaseNo.Size = New System.Drawing.Size(89, 17)
        Me.lblCaseNo.TabIndex = 23
        Me.lblCaseNo.Text = "<S&ags nr.>"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.txtComments)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(717, 518)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'txtComments
        '
        Me.txtComments.BackColor = System.Drawing.SystemColors.Window
        Me.txtComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComments.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComments.Location = New System.Drawing.Point(3, 3)
        Me.txtComments.MaxLength = 0
        Me.txtComments.MultiLine = -1
        Me.txtComments.Name = "txtComments"
        Me.txtComments.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtComments.ShowBorder = False
        Me.txtComments.Size = New System.Drawing.Size(711, 512)
        Me.txtComments.TabIndex = 33
        Me.txtComments.ViewOnly = False
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.ctlEditDocument)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(717, 518)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.BackColor = System.Drawing.SystemColors.Control
        Me.ctlEditDocument.ControlEnabled = True
        Me.ctlEditDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEditDocument.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditDocument.Location = New System.Drawing.Point(3, 3)
        Me.ctlEditDocument.Name = "ctlEditDocument"
        Me.ctlEditDocument.RoleType = "RL_DOCCHAPTER"
        Me.ctlEditDocument.Size = New System.Drawing.Size(711, 512)
        Me.ctlEditDocument.TabIndex = 35
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.ctlEditExternalReferences)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(717, 518)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'ctlEditExternalReferences
        '
        Me.ctlEditExternalReferences.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEditExternalReferences.ExternalXMLLocation = ""
        Me.ctlEditExternalReferences.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditExternalReferences.Location = New System.Drawing.Point(3, 3)
        Me.ctlEditExternalReferences.Name = "ctlEditExternalReferences"
        Me.ctlEditExternalReferences.RepDatabaseName = ""
        Me.ctlEditExternalReferences.RepProjectGUID = Nothing
        Me.ctlEditExternalReferences.RepProjectName = ""
        Me.ctlEditExternalReferences.RepServerName = ""
        Me.ctlEditExternalReferences.Size = New System.Drawing.Size(711, 512)
        Me.ctlEditExternalReferences.TabIndex = 44
        '
        'ctlEditProject
        '
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlEditProject"
        Me.Size = New System.Drawing.Size(725, 545)
        Me.tabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dtProject As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerNo As System.Windows.Forms.TextBox
    Friend WithEvents txtMatricleNo As System.Windows.Forms.TextBox
    Friend WithEvents txtCaseNo As System.Windows.Forms.TextBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents ctlPicture1 As ctlPicture
    Friend WithEvents cmbPicturesTypes As System.Windows.Forms.ComboBox
    Friend WithEvents txtReviewer As System.Windows.Forms.TextBox
    Friend WithEvents txtBuildingCase As System.Windows.Forms.TextBox
    Friend WithEvents txtAdviserName As System.Windows.Forms.TextBox
    Friend WithEvents txtAdviserAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtAdviserCity As System.Windows.Forms.TextBox
    Friend WithEvents txtAdviserZip As System.Windows.Forms.TextBox
    Friend WithEvents txtAdviserCountry As System.Windows.Forms.TextBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblAdviserCity As System.Windows.Forms.Label
    Friend WithEvents lblAdviserAddress As System.Windows.Forms.Label
    Friend WithEvents lblAdviserName As System.Windows.Forms.Label
    Friend WithEvents Line2 As System.Windows.Forms.Label
    Friend WithEvents lblAdviser As System.Windows.Forms.Label
    Friend WithEvents lblBuildingCase As System.Windows.Forms.Label
    Friend WithEvents lblReviewer As System.Windows.Forms.Label
    Friend WithEvents lblProjectDate As System.Windows.Forms.Label
    Friend WithEvents Shape1 As System.Windows.Forms.Label
    Friend WithEvents lblCustomerInfo As System.Windows.Forms.Label
    Friend WithEvents lblProjectInfo As System.Windows.Forms.Label
    Friend WithEvents lblCustomerNo As System.Windows.Forms.Label
    Friend WithEvents Line3 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents lblCustomerCountry As System.Windows.Forms.Label
    Friend WithEvents lblCustomerCity As System.Windows.Forms.Label
    Friend WithEvents lblCustomerAddr As System.Windows.Forms.Label
    Friend WithEvents lblCustomerName As System.Windows.Forms.Label
    Friend WithEvents lblMatricleNo As System.Windows.Forms.Label
    Friend WithEvents lblSelectIllustration As System.Windows.Forms.Label
    Friend WithEvents lblCaseNo As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditExternalReferences As ctlEditExternalReferences
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents txtComments As ctlMultiTextBox
    Friend WithEvents ctlEditDocument As ObvaFen.ctlEditDocument
#End Region
End Class
