<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDescriptionEditOnly
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            UserControl_Terminate()

            If Not (components Is Nothing) Then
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDescriptionEditOnly))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtFloor = New ObvaFen.ctlTextBox
        Me.txtComment = New ObvaFen.ctlMultiTextBox
        Me.btnAutoCad = New System.Windows.Forms.Button
        Me.ctlPicture1 = New ObvaFen.ctlPicture
        Me.btnDWG = New System.Windows.Forms.Button
        Me.btnDelPic = New System.Windows.Forms.Button
        Me.Shape1 = New System.Windows.Forms.Label
        Me.lblFloorname = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblComments = New System.Windows.Forms.Label
        Me.Line4 = New System.Windows.Forms.Label
        Me.lblIllustration = New System.Windows.Forms.Label
        Me.ctlEditDocument = New ObvaFen.ctlEditDocument
        Me.tabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 1
        Me.tabMain.Size = New System.Drawing.Size(689, 423)
        Me.tabMain.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtFloor)
        Me.TabPage1.Controls.Add(Me.txtComment)
        Me.TabPage1.Controls.Add(Me.btnAutoCad)
        Me.TabPage1.Controls.Add(Me.ctlPicture1)
        Me.TabPage1.Controls.Add(Me.btnDWG)
        Me.TabPage1.Controls.Add(Me.btnDelPic)
        Me.TabPage1.Controls.Add(Me.Shape1)
        Me.TabPage1.Controls.Add(Me.lblFloorname)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.lblComments)
        Me.TabPage1.Controls.Add(Me.Line4)
        Me.TabPage1.Controls.Add(Me.lblIllustration)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(681, 396)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ctlEditDocument)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(681, 396)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtFloor
        '
        Me.txtFloor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtFloor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFloor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFloor.Location = New System.Drawing.Point(320, 184)
        Me.txtFloor.MaxLength = 0
        Me.txtFloor.MultiLine = 0
        Me.txtFloor.Name = "txtFloor"
        Me.txtFloor.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtFloor.ShowBorder = False
        Me.txtFloor.Size = New System.Drawing.Size(57, 18)
        Me.txtFloor.TabIndex = 5
        Me.txtFloor.ViewOnly = False
        '
        'txtComment
        '
        Me.txtComment.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtComment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComment.Location = New System.Drawing.Point(272, 24)
        Me.txtComment.MaxLength = 0
        Me.txtComment.MultiLine = -1
        Me.txtComment.Name = "txtComment"
        Me.txtComment.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtComment.ShowBorder = False
        Me.txtComment.Size = New System.Drawing.Size(353, 145)
        Me.txtComment.TabIndex = 3
        Me.txtComment.ViewOnly = False
        '
        'btnAutoCad
        '
        Me.btnAutoCad.BackColor = System.Drawing.SystemColors.Control
        Me.btnAutoCad.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAutoCad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoCad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAutoCad.Location = New System.Drawing.Point(267, 287)
        Me.btnAutoCad.Name = "btnAutoCad"
        Me.btnAutoCad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAutoCad.Size = New System.Drawing.Size(103, 27)
        Me.btnAutoCad.TabIndex = 8
        Me.btnAutoCad.Text = "<AutoCAD >>>"
        Me.btnAutoCad.UseVisualStyleBackColor = False
        '
        'ctlPicture1
        '
        Me.ctlPicture1.BackColor = System.Drawing.Color.White
        Me.ctlPicture1.FileName = Nothing
        Me.ctlPicture1.FilenamePNGhRes = Nothing
        Me.ctlPicture1.FilenamePNGlRes = Nothing
        Me.ctlPicture1.FilenamePNGthumb = Nothing
        Me.ctlPicture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlPicture1.hdc = 264054
        Me.ctlPicture1.Location = New System.Drawing.Point(8, 8)
        Me.ctlPicture1.Name = "ctlPicture1"
        Me.ctlPicture1.Picture = Nothing
        Me.ctlPicture1.PictureDWG = Nothing
        Me.ctlPicture1.PicturePNGhRes = Nothing
        Me.ctlPicture1.PicturePNGlRes = Nothing
        Me.ctlPicture1.PicturePNGthumb = Nothing
        Me.ctlPicture1.PictureType = ObvaFen.ctlPicture.enmPicType.PNGthumb
        Me.ctlPicture1.PictureTypeSource = ObvaFen.ctlPicture.enmPicTypeSource.Unknown
        Me.ctlPicture1.Size = New System.Drawing.Size(250, 350)
        Me.ctlPicture1.TabIndex = 9
        '
        'btnDWG
        '
        Me.btnDWG.BackColor = System.Drawing.SystemColors.Control
        Me.btnDWG.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDWG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDWG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDWG.Location = New System.Drawing.Point(375, 287)
        Me.btnDWG.Name = "btnDWG"
        Me.btnDWG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDWG.Size = New System.Drawing.Size(103, 27)
        Me.btnDWG.TabIndex = 9
        Me.btnDWG.Text = "<&Importer billed...>"
        Me.btnDWG.UseVisualStyleBackColor = False
        '
        'btnDelPic
        '
        Me.btnDelPic.BackColor = System.Drawing.SystemColors.Control
        Me.btnDelPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelPic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelPic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelPic.Location = New System.Drawing.Point(483, 287)
        Me.btnDelPic.Name = "btnDelPic"
        Me.btnDelPic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelPic.Size = New System.Drawing.Size(104, 27)
        Me.btnDelPic.TabIndex = 10
        Me.btnDelPic.Text = "<&Slet billed>"
        Me.btnDelPic.UseVisualStyleBackColor = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.Color.Transparent
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Location = New System.Drawing.Point(7, 7)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(252, 352)
        Me.Shape1.TabIndex = 11
        '
        'lblFloorname
        '
        Me.lblFloorname.BackColor = System.Drawing.SystemColors.Control
        Me.lblFloorname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFloorname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFloorname.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblFloorname.Location = New System.Drawing.Point(392, 185)
        Me.lblFloorname.Name = "lblFloorname"
        Me.lblFloorname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFloorname.Size = New System.Drawing.Size(145, 17)
        Me.lblFloorname.TabIndex = 6
        Me.lblFloorname.Text = "Stuen"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(272, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "&Etage"
        '
        'lblComments
        '
        Me.lblComments.BackColor = System.Drawing.SystemColors.Control
        Me.lblComments.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComments.Location = New System.Drawing.Point(272, 8)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComments.Size = New System.Drawing.Size(329, 17)
        Me.lblComments.TabIndex = 2
        Me.lblComments.Text = "<&Projekt kommentarer>"
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line4.Location = New System.Drawing.Point(267, 274)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(360, 1)
        Me.Line4.TabIndex = 12
        '
        'lblIllustration
        '
        Me.lblIllustration.BackColor = System.Drawing.SystemColors.Control
        Me.lblIllustration.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIllustration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIllustration.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIllustration.Location = New System.Drawing.Point(267, 258)
        Me.lblIllustration.Name = "lblIllustration"
        Me.lblIllustration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIllustration.Size = New System.Drawing.Size(185, 17)
        Me.lblIllustration.TabIndex = 7
        Me.lblIllustration.Text = "<&Illustration>"
        '
        'ctlEditDocument
        '
        Me.ctlEditDocument.ControlEnabled = True
        Me.ctlEditDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEditDocument.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlEditDocument.Location = New System.Drawing.Point(3, 3)
        Me.ctlEditDocument.Name = "ctlEditDocument"
        Me.ctlEditDocument.RoleType = "RL_DOCCHAPTER"
        Me.ctlEditDocument.Size = New System.Drawing.Size(675, 390)
        Me.ctlEditDocument.TabIndex = 13
        '
        'ctlDescriptionEditOnly
        '
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlDescriptionEditOnly"
        Me.Size = New System.Drawing.Size(689, 423)
        Me.tabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtFloor As ObvaFen.ctlTextBox
    Friend WithEvents txtComment As ObvaFen.ctlMultiTextBox
    Friend WithEvents btnAutoCad As System.Windows.Forms.Button
    Friend WithEvents ctlPicture1 As ObvaFen.ctlPicture
    Friend WithEvents btnDWG As System.Windows.Forms.Button
    Friend WithEvents btnDelPic As System.Windows.Forms.Button
    Friend WithEvents Shape1 As System.Windows.Forms.Label
    Friend WithEvents lblFloorname As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents Line4 As System.Windows.Forms.Label
    Friend WithEvents lblIllustration As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditDocument As ObvaFen.ctlEditDocument
End Class
