Partial Class ctlHtmlEditor
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabelEgenskaber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkrifttypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfsnitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PunktopstillingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulerBar2 As TXTextControl.RulerBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextControl2 As TXTextControl.TextControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tlbStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents _tlbStandard_Button1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tlbStandard_Button3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tlbStandard_Button7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tlbStandard_Button10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbStandard_Button18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tlbStandard_Button19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnTrackChanges As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnNextChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnPrevChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnAcceptChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnRejectChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbFormat As System.Windows.Forms.ToolStrip
    Friend WithEvents _tlbFormat_Button2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tlbFormat_Button8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tlbFormat_Button14 As System.Windows.Forms.ToolStripButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TabelEgenskaber = New System.Windows.Forms.ToolStripMenuItem
        Me.SkrifttypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AfsnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PunktopstillingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tlbStandard = New System.Windows.Forms.ToolStrip
        Me._tlbStandard_Button1 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button2 = New System.Windows.Forms.ToolStripSeparator
        Me._tlbStandard_Button3 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button4 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button5 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button6 = New System.Windows.Forms.ToolStripSeparator
        Me._tlbStandard_Button7 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button8 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button9 = New System.Windows.Forms.ToolStripSeparator
        Me._tlbStandard_Button10 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button11 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button12 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button13 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button14 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button15 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button16 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button17 = New System.Windows.Forms.ToolStripButton
        Me._tlbStandard_Button18 = New System.Windows.Forms.ToolStripSeparator
        Me._tlbStandard_Button19 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BtnTrackChanges = New System.Windows.Forms.ToolStripButton
        Me.BtnNextChange = New System.Windows.Forms.ToolStripButton
        Me.BtnPrevChange = New System.Windows.Forms.ToolStripButton
        Me.BtnAcceptChange = New System.Windows.Forms.ToolStripButton
        Me.BtnRejectChange = New System.Windows.Forms.ToolStripButton
        Me.tlbFormat = New System.Windows.Forms.ToolStrip
        Me._tlbFormat_Button2 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button3 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button4 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button5 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button6 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button7 = New System.Windows.Forms.ToolStripSeparator
        Me._tlbFormat_Button8 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button9 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button10 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button11 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button12 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button13 = New System.Windows.Forms.ToolStripSeparator
        Me._tlbFormat_Button14 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button15 = New System.Windows.Forms.ToolStripButton
        Me._tblFormat_Button20 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button16 = New System.Windows.Forms.ToolStripSeparator
        Me._tlbFormat_Button17 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button18 = New System.Windows.Forms.ToolStripButton
        Me._tlbFormat_Button19 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripBtnInsertTag = New System.Windows.Forms.ToolStripButton
        Me.ButtonBar1 = New TXTextControl.ButtonBar
        Me.BasePanel = New System.Windows.Forms.Panel
        Me.BaseTextControl = New ObvaFen.ctlTextEditor
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tlbStandard.SuspendLayout()
        Me.tlbFormat.SuspendLayout()
        Me.BasePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TabelEgenskaber, Me.SkrifttypeToolStripMenuItem, Me.AfsnitToolStripMenuItem, Me.PunktopstillingToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(170, 92)
        '
        'TabelEgenskaber
        '
        Me.TabelEgenskaber.Name = "TabelEgenskaber"
        Me.TabelEgenskaber.Text = "Tabelegenskaber..."
        '
        'SkrifttypeToolStripMenuItem
        '
        Me.SkrifttypeToolStripMenuItem.Name = "SkrifttypeToolStripMenuItem"
        Me.SkrifttypeToolStripMenuItem.Text = "Skrifttype..."
        '
        'AfsnitToolStripMenuItem
        '
        Me.AfsnitToolStripMenuItem.Name = "AfsnitToolStripMenuItem"
        Me.AfsnitToolStripMenuItem.Text = "Afsnit..."
        '
        'PunktopstillingToolStripMenuItem
        '
        Me.PunktopstillingToolStripMenuItem.Name = "PunktopstillingToolStripMenuItem"
        Me.PunktopstillingToolStripMenuItem.Text = "Punktopstilling..."
        '
        'tlbStandard
        '
        Me.tlbStandard.CanOverflow = False
        Me.tlbStandard.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlbStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._tlbStandard_Button1, Me._tlbStandard_Button2, Me._tlbStandard_Button3, Me._tlbStandard_Button4, Me._tlbStandard_Button5, Me._tlbStandard_Button6, Me._tlbStandard_Button7, Me._tlbStandard_Button8, Me._tlbStandard_Button9, Me._tlbStandard_Button10, Me._tlbStandard_Button11, Me._tlbStandard_Button12, Me._tlbStandard_Button13, Me._tlbStandard_Button14, Me._tlbStandard_Button15, Me._tlbStandard_Button16, Me._tlbStandard_Button17, Me._tlbStandard_Button18, Me._tlbStandard_Button19, Me.ToolStripSeparator1, Me.BtnTrackChanges, Me.BtnNextChange, Me.BtnPrevChange, Me.BtnAcceptChange, Me.BtnRejectChange})
        Me.tlbStandard.Location = New System.Drawing.Point(0, 0)
        Me.tlbStandard.Name = "tlbStandard"
        Me.tlbStandard.Size = New System.Drawing.Size(704, 25)
        Me.tlbStandard.TabIndex = 0
        '
        '_tlbStandard_Button1
        '
        Me._tlbStandard_Button1.Name = "_tlbStandard_Button1"
        Me._tlbStandard_Button1.Text = "ABC"
        '
        '_tlbStandard_Button2
        '
        Me._tlbStandard_Button2.Name = "_tlbStandard_Button2"
        '
        '_tlbStandard_Button3
        '
        Me._tlbStandard_Button3.Name = "_tlbStandard_Button3"
        Me._tlbStandard_Button3.Text = "Klip"
        '
        '_tlbStandard_Button4
        '
        Me._tlbStandard_Button4.Name = "_tlbStandard_Button4"
        Me._tlbStandard_Button4.Text = "Kopier"
        '
        '_tlbStandard_Button5
        '
        Me._tlbStandard_Button5.Name = "_tlbStandard_Button5"
        Me._tlbStandard_Button5.Text = "Sæt ind"
        '
        '_tlbStandard_Button6
        '
        Me._tlbStandard_Button6.Name = "_tlbStandard_Button6"
        '
        '_tlbStandard_Button7
        '
        Me._tlbStandard_Button7.Name = "_tlbStandard_Button7"
        Me._tlbStandard_Button7.Text = "Fortryd"
        '
        '_tlbStandard_Button8
        '
        Me._tlbStandard_Button8.Name = "_tlbStandard_Button8"
        Me._tlbStandard_Button8.Text = "Gentag"
        '
        '_tlbStandard_Button9
        '
        Me._tlbStandard_Button9.Name = "_tlbStandard_Button9"
        '
        '_tlbStandard_Button10
        '
        Me._tlbStandard_Button10.Name = "_tlbStandard_Button10"
        Me._tlbStandard_Button10.Text = "Tabel"
        '
        '_tlbStandard_Button11
        '
        Me._tlbStandard_Button11.Name = "_tlbStandard_Button11"
        Me._tlbStandard_Button11.Text = "+Kol. venstre"
        '
        '_tlbStandard_Button12
        '
        Me._tlbStandard_Button12.Name = "_tlbStandard_Button12"
        Me._tlbStandard_Button12.Text = "+Kol. højre"
        '
        '_tlbStandard_Button13
        '
        Me._tlbStandard_Button13.Name = "_tlbStandard_Button13"
        Me._tlbStandard_Button13.Text = "+Række over"
        '
        '_tlbStandard_Button14
        '
        Me._tlbStandard_Button14.Name = "_tlbStandard_Button14"
        Me._tlbStandard_Button14.Text = "+Række under"
        '
        '_tlbStandard_Button15
        '
        Me._tlbStandard_Button15.Name = "_tlbStandard_Button15"
        Me._tlbStandard_Button15.Text = "-Tabel"
        '
        '_tlbStandard_Button16
        '
        Me._tlbStandard_Button16.Name = "_tlbStandard_Button16"
        Me._tlbStandard_Button16.Text = "-Kolonne"
        '
        '_tlbStandard_Button17
        '
        Me._tlbStandard_Button17.Name = "_tlbStandard_Button17"
        Me._tlbStandard_Button17.Text = "-Række"
        '
        '_tlbStandard_Button18
        '
        Me._tlbStandard_Button18.Name = "_tlbStandard_Button18"
        '
        '_tlbStandard_Button19
        '
        Me._tlbStandard_Button19.Name = "_tlbStandard_Button19"
        Me._tlbStandard_Button19.Text = "¶"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'BtnTrackChanges
        '
        Me.BtnTrackChanges.Name = "BtnTrackChanges"
        Me.BtnTrackChanges.Text = "Spor ændringer"
        Me.BtnTrackChanges.CheckOnClick = True
        '
        'BtnNextChange
        '
        Me.BtnNextChange.Name = "BtnNextChange"
        Me.BtnNextChange.Text = "Næste"
        Me.BtnNextChange.Enabled = False
        '
        'BtnPrevChange
        '
        Me.BtnPrevChange.Name = "BtnPrevChange"
        Me.BtnPrevChange.Text = "Forrige"
        Me.BtnPrevChange.Enabled = False
        '
        'BtnAcceptChange
        '
        Me.BtnAcceptChange.Name = "BtnAcceptChange"
        Me.BtnAcceptChange.Text = "Godkend"
        Me.BtnAcceptChange.Enabled = False
        '
        'BtnRejectChange
        '
        Me.BtnRejectChange.Name = "BtnRejectChange"
        Me.BtnRejectChange.Text = "Afvis"
        Me.BtnRejectChange.Enabled = False
        '
        'tlbFormat
        '
        Me.tlbFormat.CanOverflow = False
        Me.tlbFormat.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlbFormat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._tlbFormat_Button2, Me._tlbFormat_Button3, Me._tlbFormat_Button4, Me._tlbFormat_Button5, Me._tlbFormat_Button6, Me._tlbFormat_Button7, Me._tlbFormat_Button8, Me._tlbFormat_Button9, Me._tlbFormat_Button10, Me._tlbFormat_Button11, Me._tlbFormat_Button12, Me._tlbFormat_Button13, Me._tlbFormat_Button14, Me._tlbFormat_Button15, Me._tblFormat_Button20, Me._tlbFormat_Button16, Me._tlbFormat_Button17, Me._tlbFormat_Button18, Me._tlbFormat_Button19, Me.ToolStripBtnInsertTag})
        Me.tlbFormat.Location = New System.Drawing.Point(0, 25)
        Me.tlbFormat.Name = "tlbFormat"
        Me.tlbFormat.Size = New System.Drawing.Size(704, 25)
        Me.tlbFormat.TabIndex = 1
        '
        '_tlbFormat_Button2
        '
        Me._tlbFormat_Button2.Name = "_tlbFormat_Button2"
        Me._tlbFormat_Button2.Text = "F"
        '
        '_tlbFormat_Button3
        '
        Me._tlbFormat_Button3.Name = "_tlbFormat_Button3"
        Me._tlbFormat_Button3.Text = "K"
        '
        '_tlbFormat_Button4
        '
        Me._tlbFormat_Button4.Name = "_tlbFormat_Button4"
        Me._tlbFormat_Button4.Text = "U"
        '
        '_tlbFormat_Button5
        '
        Me._tlbFormat_Button5.Name = "_tlbFormat_Button5"
        Me._tlbFormat_Button5.Text = "x²"
        '
        '_tlbFormat_Button6
        '
        Me._tlbFormat_Button6.Name = "_tlbFormat_Button6"
        Me._tlbFormat_Button6.Text = "x₂"
        '
        '_tlbFormat_Button7
        '
        Me._tlbFormat_Button7.Name = "_tlbFormat_Button7"
        '
        '_tlbFormat_Button8
        '
        Me._tlbFormat_Button8.Name = "_tlbFormat_Button8"
        Me._tlbFormat_Button8.Text = "Venstre"
        '
        '_tlbFormat_Button9
        '
        Me._tlbFormat_Button9.Name = "_tlbFormat_Button9"
        Me._tlbFormat_Button9.Text = "Centrer"
        '
        '_tlbFormat_Button10
        '
        Me._tlbFormat_Button10.Name = "_tlbFormat_Button10"
        Me._tlbFormat_Button10.Text = "Højre"
        '
        '_tlbFormat_Button11
        '
        Me._tlbFormat_Button11.Name = "_tlbFormat_Button11"
        Me._tlbFormat_Button11.Text = "Lige"
        '
        '_tlbFormat_Button12
        '
        Me._tlbFormat_Button12.Name = "_tlbFormat_Button12"
        Me._tlbFormat_Button12.Text = ""
        Me._tlbFormat_Button12.Visible = False
        '
        '_tlbFormat_Button13
        '
        Me._tlbFormat_Button13.Name = "_tlbFormat_Button13"
        '
        '_tlbFormat_Button14
        '
        Me._tlbFormat_Button14.Name = "_tlbFormat_Button14"
        Me._tlbFormat_Button14.Text = "1, 2, 3"
        '
        '_tlbFormat_Button15
        '
        Me._tlbFormat_Button15.Name = "_tlbFormat_Button15"
        Me._tlbFormat_Button15.Text = "•"
        '
        '_tblFormat_Button20
        '
        Me._tblFormat_Button20.Name = "_tblFormat_Button20"
        Me._tblFormat_Button20.Text = "a, b, c"
        '
        '_tlbFormat_Button16
        '
        Me._tlbFormat_Button16.Name = "_tlbFormat_Button16"
        '
        '_tlbFormat_Button17
        '
        Me._tlbFormat_Button17.Name = "_tlbFormat_Button17"
        Me._tlbFormat_Button17.Text = "Ω"
        '
        '_tlbFormat_Button18
        '
        Me._tlbFormat_Button18.Name = "_tlbFormat_Button18"
        Me._tlbFormat_Button18.Text = "Fremhæv"
        '
        '_tlbFormat_Button19
        '
        Me._tlbFormat_Button19.Name = "_tlbFormat_Button19"
        Me._tlbFormat_Button19.Text = "Billede"
        '
        'ToolStripBtnInsertTag
        '
        Me.ToolStripBtnInsertTag.Name = "ToolStripBtnInsertTag"
        Me.ToolStripBtnInsertTag.Text = "##"
        '
        'ButtonBar1
        '
        Me.ButtonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonBar1.Location = New System.Drawing.Point(0, 50)
        Me.ButtonBar1.Name = "ButtonBar1"
        Me.ButtonBar1.Size = New System.Drawing.Size(704, 25)
        Me.ButtonBar1.TabIndex = 2
        '
        'BasePanel
        '
        Me.BasePanel.Controls.Add(Me.BaseTextControl)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BasePanel.Location = New System.Drawing.Point(0, 75)
        Me.BasePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(704, 465)
        Me.BasePanel.TabIndex = 3
        '
        'BaseTextControl
        '
        Me.BaseTextControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BaseTextControl.Location = New System.Drawing.Point(0, 0)
        Me.BaseTextControl.Margin = New System.Windows.Forms.Padding(0)
        Me.BaseTextControl.Name = "BaseTextControl"
        Me.BaseTextControl.Size = New System.Drawing.Size(704, 465)
        Me.BaseTextControl.TabIndex = 0
        '
        'ctlHtmlEditor
        '
        Me.Controls.Add(Me.BasePanel)
        Me.Controls.Add(Me.ButtonBar1)
        Me.Controls.Add(Me.tlbFormat)
        Me.Controls.Add(Me.tlbStandard)
        Me.Name = "ctlHtmlEditor"
        Me.Size = New System.Drawing.Size(704, 540)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tlbStandard.ResumeLayout(False)
        Me.tlbStandard.PerformLayout()
        Me.tlbFormat.ResumeLayout(False)
        Me.tlbFormat.PerformLayout()
        Me.BasePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
