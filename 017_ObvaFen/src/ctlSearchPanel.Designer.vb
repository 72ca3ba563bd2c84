<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSearchPanel
#Region "Windows Form Designer generated code "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		UserControl_ReadProperties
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
	Friend WithEvents txtName As ObvaFen.ctlTextBox
	Friend WithEvents btnClear As System.Windows.Forms.Button
	Friend WithEvents btnSearch As System.Windows.Forms.Button
	Friend WithEvents cmbEntityTypes As ObvaFen.ctlCombo
	Friend WithEvents cmbWorks As ObvaFen.ctlCombo
	Friend WithEvents cmbStatus As ObvaFen.ctlCombo
	Friend WithEvents lblStatusType As System.Windows.Forms.Label
	Friend WithEvents lblWorkEntities As System.Windows.Forms.Label
	Friend WithEvents lblNameSearch As System.Windows.Forms.Label
	Friend WithEvents lblObjektType As System.Windows.Forms.Label
	Friend WithEvents imgSearch As System.Windows.Forms.PictureBox
	Friend WithEvents lineHeader As System.Windows.Forms.Label
	Friend WithEvents lblHeader As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSearchPanel))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.txtName = New ObvaFen.ctlTextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.cmbEntityTypes = New ObvaFen.ctlCombo
        Me.cmbWorks = New ObvaFen.ctlCombo
        Me.cmbStatus = New ObvaFen.ctlCombo
        Me.lblStatusType = New System.Windows.Forms.Label
        Me.lblWorkEntities = New System.Windows.Forms.Label
        Me.lblNameSearch = New System.Windows.Forms.Label
        Me.lblObjektType = New System.Windows.Forms.Label
        Me.imgSearch = New System.Windows.Forms.PictureBox
        Me.lineHeader = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        CType(Me.imgSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(8, 48)
        Me.txtName.MaxLength = 0
        Me.txtName.MultiLine = 0
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = vbNullChar
        Me.txtName.RegularExpression = Nothing
        Me.txtName.ShowBorder = False
        Me.txtName.Size = New System.Drawing.Size(241, 15)
        Me.txtName.TabIndex = 2
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.ViewOnly = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.SystemColors.Control
        Me.btnClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClear.Location = New System.Drawing.Point(88, 208)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClear.Size = New System.Drawing.Size(73, 25)
        Me.btnClear.TabIndex = 10
        Me.btnClear.Text = "&Ryd felter"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSearch.Location = New System.Drawing.Point(8, 208)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSearch.Size = New System.Drawing.Size(73, 25)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "&Filtrér"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'cmbEntityTypes
        '
        Me.cmbEntityTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEntityTypes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEntityTypes.Location = New System.Drawing.Point(8, 88)
        Me.cmbEntityTypes.Name = "cmbEntityTypes"
        Me.cmbEntityTypes.SelectedItem = Nothing
        Me.cmbEntityTypes.Size = New System.Drawing.Size(241, 21)
        Me.cmbEntityTypes.TabIndex = 4
        '
        'cmbWorks
        '
        Me.cmbWorks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbWorks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWorks.Location = New System.Drawing.Point(8, 128)
        Me.cmbWorks.Name = "cmbWorks"
        Me.cmbWorks.SelectedItem = Nothing
        Me.cmbWorks.Size = New System.Drawing.Size(241, 21)
        Me.cmbWorks.TabIndex = 6
        '
        'cmbStatus
        '
        Me.cmbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStatus.Location = New System.Drawing.Point(8, 168)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.SelectedItem = Nothing
        Me.cmbStatus.Size = New System.Drawing.Size(241, 21)
        Me.cmbStatus.TabIndex = 8
        '
        'lblStatusType
        '
        Me.lblStatusType.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatusType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatusType.Location = New System.Drawing.Point(8, 152)
        Me.lblStatusType.Name = "lblStatusType"
        Me.lblStatusType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatusType.Size = New System.Drawing.Size(233, 14)
        Me.lblStatusType.TabIndex = 7
        Me.lblStatusType.Text = "Status"
        '
        'lblWorkEntities
        '
        Me.lblWorkEntities.BackColor = System.Drawing.Color.Transparent
        Me.lblWorkEntities.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWorkEntities.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorkEntities.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWorkEntities.Location = New System.Drawing.Point(8, 112)
        Me.lblWorkEntities.Name = "lblWorkEntities"
        Me.lblWorkEntities.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWorkEntities.Size = New System.Drawing.Size(233, 14)
        Me.lblWorkEntities.TabIndex = 5
        Me.lblWorkEntities.Text = "Har &bygningsdelsbeskrivelse for"
        '
        'lblNameSearch
        '
        Me.lblNameSearch.BackColor = System.Drawing.Color.Transparent
        Me.lblNameSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNameSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNameSearch.Location = New System.Drawing.Point(8, 32)
        Me.lblNameSearch.Name = "lblNameSearch"
        Me.lblNameSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNameSearch.Size = New System.Drawing.Size(241, 17)
        Me.lblNameSearch.TabIndex = 1
        Me.lblNameSearch.Text = "Filtrér på &navn"
        '
        'lblObjektType
        '
        Me.lblObjektType.BackColor = System.Drawing.Color.Transparent
        Me.lblObjektType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblObjektType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObjektType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblObjektType.Location = New System.Drawing.Point(8, 72)
        Me.lblObjektType.Name = "lblObjektType"
        Me.lblObjektType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblObjektType.Size = New System.Drawing.Size(193, 14)
        Me.lblObjektType.TabIndex = 3
        Me.lblObjektType.Text = "Filtrér på &type"
        '
        'imgSearch
        '
        Me.imgSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgSearch.Image = CType(resources.GetObject("imgSearch.Image"), System.Drawing.Image)
        Me.imgSearch.Location = New System.Drawing.Point(8, 8)
        Me.imgSearch.Name = "imgSearch"
        Me.imgSearch.Size = New System.Drawing.Size(13, 15)
        Me.imgSearch.TabIndex = 11
        Me.imgSearch.TabStop = False
        '
        'lineHeader
        '
        Me.lineHeader.BackColor = System.Drawing.SystemColors.Menu
        Me.lineHeader.Location = New System.Drawing.Point(8, 29)
        Me.lineHeader.Name = "lineHeader"
        Me.lineHeader.Size = New System.Drawing.Size(240, 1)
        Me.lineHeader.TabIndex = 12
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeader.Location = New System.Drawing.Point(32, 8)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeader.Size = New System.Drawing.Size(201, 17)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Filtrér liste"
        '
        'ctlSearchPanel
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.cmbEntityTypes)
        Me.Controls.Add(Me.cmbWorks)
        Me.Controls.Add(Me.cmbStatus)
        Me.Controls.Add(Me.lblStatusType)
        Me.Controls.Add(Me.lblWorkEntities)
        Me.Controls.Add(Me.lblNameSearch)
        Me.Controls.Add(Me.lblObjektType)
        Me.Controls.Add(Me.imgSearch)
        Me.Controls.Add(Me.lineHeader)
        Me.Controls.Add(Me.lblHeader)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlSearchPanel"
        Me.Size = New System.Drawing.Size(263, 341)
        CType(Me.imgSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
