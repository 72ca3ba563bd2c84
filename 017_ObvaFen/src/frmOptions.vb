' An options form that copies a settings object into its controls, lets the user edit them, and on
' OK writes them back and saves. The Settings setter must run first: it fills the controls while
' mInit is raised so guarded change handlers skip their side effects, and btnOK_Click later reads
' the same controls back into that object. The driver combo drives the rest: its text picks a
' template extension, which chooses the templates listed in ctlStyles, and the PreviewTemplate
' property converts between that list's selection and a template name. Domain removal writes to
' settings at once rather than waiting for OK.
Imports Velvotro
Imports System.Xml
Imports AlvaLor
Imports NodeLib
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Settings being edited; assigned by the Settings property and used by the OK, domain and
    ''' template code, so it must be set before any of them run.
    ''' </summary>
    Private mSettings As Velvotro.Settings
    ''' <summary>
    ''' True only while the Settings setter fills controls; handlers that check it skip their side
    ''' effects for those programmatic changes.
    ''' </summary>
    Private mInit As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Item order matters: btnOK_Click maps SelectedIndex 0, 1 and 2 to the LDXML, LDDOCX and
        ' LDPDF driver codes, and frmOptions_Load maps those codes back to these texts.
        cmbDrivers.Items.Insert(0, "XML")
        cmbDrivers.Items.Insert(1, "MSWORD")
        cmbDrivers.Items.Insert(2, "PDF")
    End Sub

#Region "Upgrade Support "
    Private Shared mInstance As frmOptions
    Public Shared ReadOnly Property DefaultInstance() As frmOptions
        Get
            ' Created on first access and then reused, so every caller of DefaultInstance shares
            ' one form and its control state.
            If mInstance Is Nothing Then
                mInstance = New frmOptions
            End If
            Return mInstance
        End Get
    End Property
#End Region

    Public WriteOnly Property Settings() As Velvotro.Settings
        Set(ByVal Value As Velvotro.Settings)
            mSettings = Value
            mInit = True
            With mSettings
                txtDefaultWeb.Text = .DefaultWeb
                txtDefaultWeb2.Text = .DefaultWeb2
                ' CInt of a Boolean gives -1 for True and 0 for False, so Abs yields 1 (Checked)
                ' or 0 (Unchecked); each check box below uses the same conversion.
                chkMOTD.CheckState = System.Math.Abs(CInt(.CheckMOTD))
                chkVirus.CheckState = System.Math.Abs(CInt(.CheckVirus))
                chkAutocad.CheckState = System.Math.Abs(CInt(.IncludeAutoCad))
                chkPrefetchBuildingParts.CheckState = System.Math.Abs(CInt(.PrefetchBuildingParts))
                ' Setting this to Checked runs chkBasisbeskrivelse_CheckedChanged, which skips the
                ' password dialog while mInit is True.
                chkBasisbeskrivelse.CheckState = System.Math.Abs(CInt(.TortalinMode))
                chkPreferIPLogin.CheckState = System.Math.Abs(CInt(.PreferIPLogin))
                chkUseStandardFormat.CheckState = System.Math.Abs(CInt(.UseVelvotroFontFormat))
                cmbVelvotroFont.Text = .VelvotroFont
                cmbVelvotroFontSize.Text = .VelvotroFontSize.ToString
                ' Timeouts are stored in milliseconds but shown as seconds on Slider1 and minutes
                ' on Slider2; integer division truncates, so 30500 ms shows as 30 and is saved
                ' back as 30000 on OK.
                Slider1.Value = .InternetConnectTimeout \ 1000
                Slider2.Value = .InternetTimeout \ 60000
                txtTemplateFolder.Text = .TemplatePath
                txtDocPath.Text = .DocPath
                tbXSDfil.Text = .XSDPath
                txtDatabasePath.Text = .DatabasePath
                txtSQLServer.Text = .SQLServer
                ' chkSplitFoldersChanged does not check mInit, so when this value differs from the
                ' box's current state SplitFoldersViewChanged is raised during population.
                chkSplitFolders.Checked = .SplitView
                cmbVersionNo.SelectedItem = .RevisionNoFormat
                lblIP.Text = .IPAddress(0)

                lstDomains.SetListData(mSettings.Domains, "AUTOTEXTS", Nothing, Nothing)
            End With
            mInit = False
        End Set
    End Property

    Private Sub btnAddDomain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddDomain.Click
        ' Shown modally, so the list is refreshed only after the domain dialog returns, and only
        ' when it was not cancelled; frmNewDomain is closed either way.
        VB6.ShowForm(frmNewDomain, VB6.FormShowConstants.Modal, Me)
        If Not frmNewDomain.Cancelled Then
            lstDomains.SetListData(mSettings.Domains, "AUTOTEXTS", Nothing, Nothing)
        End If
        frmNewDomain.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Hides the form without copying controls back, so edits are dropped; the next Settings
        ' assignment refills the controls.
        SetVisibilty(Me, False)
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        Utility.Shell.Open("http://support.vendor.example/")
    End Sub


    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Try
            Dim sPreviewDriver As String
            ' Maps the combo position to the stored driver code; positions follow the insertion
            ' order in the constructor.
            Select Case cmbDrivers.SelectedIndex
                Case 0 '"XML"
                    sPreviewDriver = "LDXML"
                Case 1 '"MSWord"
                    sPreviewDriver = "LDDOCX"
                Case 2 'PDF
                    sPreviewDriver = "LDPDF"
            End Select

            With mSettings

                .DefaultWeb = txtDefaultWeb.Text
                .DefaultWeb2 = txtDefaultWeb2.Text
                .CheckMOTD = chkMOTD.CheckState
                .CheckVirus = chkVirus.CheckState
                .TortalinMode = chkBasisbeskrivelse.CheckState
                .PreferIPLogin = chkPreferIPLogin.CheckState
                .UseVelvotroFontFormat = chkUseStandardFormat.CheckState
                ' Integer.Parse throws on an empty box, which the TextChanged check lets through;
                ' the catch then reports it, Save is skipped and the form stays open with the
                ' earlier fields already assigned.
                .VelvotroFontSize = Integer.Parse(cmbVelvotroFontSize.Text)
                .VelvotroFont = cmbVelvotroFont.Text
                .IncludeAutoCad = chkAutocad.CheckState
                .PrefetchBuildingParts = chkPrefetchBuildingParts.CheckState
                .InternetConnectTimeout = Slider1.Value * 1000
                .InternetTimeout = Slider2.Value * 60000
                .TemplatePath = txtTemplateFolder.Text
                .XSDPath = tbXSDfil.Text
                .DocPath = txtDocPath.Text
                .DatabasePath = txtDatabasePath.Text
                .SQLServer = txtSQLServer.Text
                .SplitView = chkSplitFolders.Checked
                ' With nothing selected the stored format is kept instead of being overwritten.
                .RevisionNoFormat = If(cmbVersionNo.SelectedItem Is Nothing, .RevisionNoFormat, cmbVersionNo.SelectedItem.ToString)
                .PreviewDriver = sPreviewDriver
                ' Read through the PreviewTemplate property, which yields an empty string for the
                ' XML driver or when no template is selected.
                .PreviewTemplate = PreviewTemplate
                .Save()
            End With
            ' Reached only when Save returned without throwing; on any error the form stays
            ' visible.
            SetVisibilty(Me, False)
        Catch ex As Exception
            ERRORHANDLER(ex)
        End Try
    End Sub

    Private Sub SetLanguage()
        ' NOAMP is applied to the title and tab captions only; indexes 0 to 4 must match tabMain's
        ' page order.
        Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str161"))
        Me.tabMain.TabPages(0).Text = NOAMP(My.Resources.ResourceManager.GetString("str182"))
        Me.tabMain.TabPages(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str183"))
        Me.tabMain.TabPages(2).Text = NOAMP(My.Resources.ResourceManager.GetString("str450"))
        Me.tabMain.TabPages(3).Text = NOAMP(My.Resources.ResourceManager.GetString("str451"))
        Me.tabMain.TabPages(4).Text = NOAMP(My.Resources.ResourceManager.GetString("str352"))  'Visning
        Me.lblStdPortal.Text = My.Resources.ResourceManager.GetString("str184")
        Me.lblStdPortal2.Text = My.Resources.ResourceManager.GetString("str376")
        Me.chkMOTD.Text = My.Resources.ResourceManager.GetString("str185")
        Me.btnOK.Text = My.Resources.RES_OK
        Me.btnCancel.Text = My.Resources.RES_CANCEL
        Me.btnHelp.Text = My.Resources.ResourceManager.GetString("str105")
        Me.lblConnectThreshold.Text = My.Resources.ResourceManager.GetString("str186")
        Me.lblReadWriteThreshold.Text = My.Resources.ResourceManager.GetString("str187")
        Me.chkVirus.Text = My.Resources.ResourceManager.GetString("str364")
        Me.chkAutocad.Text = My.Resources.ResourceManager.GetString("str377")
        Me.lblSkabeloner.Text = My.Resources.ResourceManager.GetString("str378")
        Me.lblDokumenter.Text = My.Resources.ResourceManager.GetString("str379")

        Me.chkBasisbeskrivelse.Text = My.Resources.RES_ALLOW_EDIT_BASISBESKRIVELSE

    End Sub

    Private Sub btnRemoveDomain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRemoveDomain.Click
        ' Removal goes straight to the desktop's shared settings and stays even if the form is
        ' later cancelled; it needs a selected item, and lstDomains_ItemSelected enables this
        ' button only while one is selected.
        Velvotro.Desktop.DefaultInstance.Settings.DomainDelete(lstDomains.SelectedItem.Key)
        lstDomains.SetListData(mSettings.Domains, "AUTOTEXTS", Nothing, Nothing)
    End Sub

    Private Sub chkShare_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShare.CheckedChanged
        Try
            If mInit = False Then
                Me.Cursor = Cursors.WaitCursor
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            mInit = True
            mInit = False
            Me.Cursor = Cursors.Default
            SHOWALERT(ex)
        End Try
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim Dialog As New FolderBrowserDialog
        ' Each browse button seeds its dialog with the current path and changes the box only when
        ' the user confirms with OK.
        Dialog.SelectedPath = txtTemplateFolder.Text
        If Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtTemplateFolder.Text = Dialog.SelectedPath
        End If

    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Dim Dialog As New FolderBrowserDialog
        Dialog.SelectedPath = txtDatabasePath.Text
        If Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDatabasePath.Text = Dialog.SelectedPath
        End If

    End Sub


    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim Dialog As New FolderBrowserDialog
        Dialog.SelectedPath = txtDocPath.Text
        If Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDocPath.Text = Dialog.SelectedPath
        End If
    End Sub


    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Captions are set before the driver text, whose assignment fires
        ' cmbDrivers_SelectedIndexChanged.
        SetLanguage()

        Dim sDriver As String
        sDriver = Velvotro.Desktop.DefaultInstance.Settings.PreviewDriver
        WriteLog("hvDriver current " & sDriver, False)

        ' An unknown or empty driver code falls back to XML. For a non-XML code the text change
        ' loads templates through mSettings, so Settings must be assigned before the form loads.
        Select Case sDriver
            Case "LDXML"
                cmbDrivers.Text = "XML"
            Case "LDDOCX"
                cmbDrivers.Text = "MSWORD"
            Case "LDPDF"
                cmbDrivers.Text = "PDF"
            Case Else
                cmbDrivers.Text = "XML"
        End Select
    End Sub

    Private Sub lstDomains_ItemSelected(ByVal Sender As System.Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles lstDomains.ItemSelected
        Dim refItem As INode
        refItem = e.refItem
        ' Removing is allowed only while a domain node is selected.
        btnRemoveDomain.Enabled = Not refItem Is Nothing

    End Sub


    Public Event SplitFoldersViewChanged(ByVal state As Boolean)
    ''' <summary>
    ''' Raised on every change of the box, including those made by the Settings setter.
    ''' </summary>
    Private Sub chkSplitFoldersChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSplitFolders.CheckedChanged
        RaiseEvent SplitFoldersViewChanged(chkSplitFolders.Checked)
    End Sub

    Private Sub chkBasisbeskrivelse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBasisbeskrivelse.CheckedChanged
        If mInit Then Exit Sub
        ' The password dialog gates only the switch to Checked. A failed check sets Unchecked,
        ' which fires this handler again and lands in the Else branch; setting Checked when
        ' already Checked raises nothing, so the re-entry stops there.
        If chkBasisbeskrivelse.CheckState = CheckState.Checked Then
            Dim f As New frmTortalinPassword
            f.ShowDialog(Me)
            If f.IsPassed = True Then
                chkBasisbeskrivelse.CheckState = CheckState.Checked
            Else
                chkBasisbeskrivelse.CheckState = CheckState.Unchecked
            End If
        Else
            chkBasisbeskrivelse.CheckState = CheckState.Unchecked
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Opens frmAddLogoToLayoutTemplate modally; nothing on this form is updated afterwards.
        Dim frm As New frmAddLogoToLayoutTemplate
        frm.ShowDialog()

    End Sub

    Private Sub btnGeneratePdfLayoutTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePdfLayoutTemplate.Click
        ' Exports a fresh PdfLayout as XML and writes it under a fixed file name in the template
        ' path, replacing any file already there; the path comes from mSettings, not from the
        ' unsaved text box.
        Dim layout As AlvaLor.PdfLayout = New AlvaLor.PdfLayout
        Dim XmlDoc As XmlDocument = layout.ExportXml

        XmlDoc.Save(mSettings.TemplatePath & "\\DefaultTemplate.pdft")
    End Sub

    ''' <summary>
    ''' Last font size that parsed, starting at 0; used to undo text that is not a whole number.
    ''' </summary>
    Private mVelvotroFontSizeTmp As Integer = 0
    Private Sub cmbVelvotroFontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVelvotroFontSize.TextChanged
        If cmbVelvotroFontSize.Text.Length > 0 Then
            ' Input such as 12a after 12 fails to parse and is replaced by 12; that assignment
            ' fires this handler again, which now parses. If nothing has parsed yet, the box
            ' reverts to 0.
            Try
                mVelvotroFontSizeTmp = Integer.Parse(cmbVelvotroFontSize.Text)
            Catch ex As Exception
                cmbVelvotroFontSize.Text = mVelvotroFontSizeTmp
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Wired to TextChanged despite its name, so it also runs when frmOptions_Load sets the text.
    ''' For Word or PDF it refills ctlStyles with templates of the matching extension and reselects
    ''' the stored template by name; for XML it disables and clears the list.
    ''' </summary>
    Private Sub cmbDrivers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDrivers.TextChanged
        If cmbDrivers.Text <> "XML" Then
            ctlStyles.SetRootItem(mSettings.GetTemplates(GetTemplateExt), Nothing, True)
            ctlStyles.Enabled = True
            PreviewTemplate = CStr(Velvotro.Desktop.DefaultInstance.Settings.PreviewTemplate)
        Else
            ctlStyles.Enabled = False
            ctlStyles.SelectedItem = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Getter returns the selected template's name, or an empty string for XML or no selection.
    ''' Setter looks up a template with that name among those for the current extension and selects
    ''' it; no match, or the XML driver, clears the selection.
    ''' </summary>
    Private Property PreviewTemplate() As String
        Get
            If cmbDrivers.Text <> "XML" Then
                If ctlStyles.SelectedItem Is Nothing Then
                    Return ""
                Else
                    Return ctlStyles.SelectedItem.Name(False)
                End If
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim oNode As Node = Nothing
            If cmbDrivers.Text <> "XML" Then
                ' First match by name wins; later duplicates are ignored.
                For Each oItem As Node In mSettings.GetTemplates(GetTemplateExt).DistinctNodesCollection
                    If oItem.Name(False) = value Then
                        oNode = oItem
                        Exit For
                    End If
                Next
            End If
            ctlStyles.SelectedItem = oNode
        End Set
    End Property

    Private ReadOnly Property GetTemplateExt() As String
        Get
            ' Maps the driver text to a template extension, for example PDF to pdft; any other
            ' text gives an empty string.
            If cmbDrivers.Text = "PDF" Then
                Return "pdft"
            ElseIf cmbDrivers.Text = "MSWORD" Then
                Return "docxt"
            End If
            Return ""
        End Get
    End Property

    Private Sub btnSelectXSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectXSD.Click
        Dim frm As New OpenFileDialog
        ' The dialog opens in the XSD folder under the application path, which passes through
        ' MACRO_FIXPATH before the folder name is appended; the box changes only on OK.
        frm.InitialDirectory = MACRO_FIXPATH(mSettings.ApplicationPath) & "XSD\"
        If DialogResult.OK = frm.ShowDialog Then
            tbXSDfil.Text = frm.FileName
        End If

    End Sub
End Class
