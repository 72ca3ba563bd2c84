' Edits the properties of a project entity in a tabbed user control with pages for general data,
' comments, documents and external references, all kept in mTabPages so pages can be hidden and
' shown again. SetEntity decides which pages an entity gets, picks the starting page and calls
' SetTabProperties, which loads only the page currently selected; a later tab switch loads the new
' page the same way. Each edit box, the date picker and the external-references control write
' straight back into the entity's Properties as soon as they change. The shared mFillingControls
' flag must be set whenever code rather than the user fills those controls, or the fill itself
' would be written back into the entity. Pictures are stored as a high-resolution and thumbnail
' PNG pair for each of the two picture types.
Imports Velvotro.Constants

Friend Class ctlEditProject
    Inherits System.Windows.Forms.UserControl

    Private mmEntity As Velvotro.Project
    Private mMyCount As Integer
    ''' <summary>
    ''' True while code is filling controls; every change handler checks it and skips its
    ''' write-back. SetEntity, UpdateGeneralTab and the comments case of SetTabProperties raise and
    ''' clear it.
    ''' </summary>
    Private mFillingControls As Boolean
    ''' <summary>
    ''' Exposes the stored project as IEntity, while the setter stores the incoming IEntity in a
    ''' Velvotro.Project field, so the value is converted on assignment; Nothing passes through as
    ''' Nothing.
    ''' </summary>
    Private Property mEntity() As Velvotro.IEntity
        Get
            mEntity = mmEntity
        End Get
        Set(ByVal Value As Velvotro.IEntity)
            mmEntity = Value
        End Set
    End Property

    ''' <summary>
    ''' Every page of tabMain in a fixed order: 0 general, 1 comments, 2 documents, 3 external
    ''' references. Indexes passed to TabVisible and matched in SetTabProperties refer to this list,
    ''' not to the pages currently shown, which can be fewer and in another order.
    ''' </summary>
    Private mTabPages As List(Of TabPage)

    Private Shared mCount As Integer = 0

    ''' <summary>
    ''' Add appends at the end of tabMain, so a page hidden and shown again moves behind the others.
    ''' The Contains checks make a second call with the same value do nothing.
    ''' </summary>
    Private Sub TabVisible(ByVal index As Integer, ByVal visible As Boolean)
        If visible And Not tabMain.TabPages.Contains(mTabPages(index)) Then
            tabMain.TabPages.Add(mTabPages(index))
        End If
        If Not visible And tabMain.TabPages.Contains(mTabPages(index)) Then
            tabMain.TabPages.Remove(mTabPages(index))
        End If
    End Sub

    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    ''' <summary>
    ''' Event data for ItemAction: the node the action concerns and an integer action code, both
    ''' public fields set by the constructor.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits System.EventArgs
        Public refItem As NodeLib.INode
        Public dwAction As Integer
        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Integer)
            mybase.New()
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class
    ''' <summary>
    ''' Clears both the full-size and thumbnail PNG of the picture type chosen in cmbPicturesTypes:
    ''' index 0 is the project picture, any other index the PROP_PNGORG pair. SetPictureData then
    ''' reads the now DBNull thumbnail and empties ctlPicture1.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelete.Click

        If cmbPicturesTypes.SelectedIndex = 0 Then
            mEntity.Properties.Item("PROP_PNGPROJECT").value = System.DBNull.Value
            mEntity.Properties.Item("PROP_PNGPROJECTTHUMB").value = System.DBNull.Value
        Else
            mEntity.Properties.Item("PROP_PNGORG").value = System.DBNull.Value
            mEntity.Properties.Item("PROP_PNGORGTHUMB").value = System.DBNull.Value
        End If
        SetPictureData()

    End Sub

    Private Sub btnSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelect.Click
        Dim strFilename As String
        ' strFilename is used only when the file dialog returns True. ctlPicture1 loads the file
        ' and produces both PNG versions, which go into the property pair chosen by the same index
        ' rule as btnDelete. SetTabProperties then reloads the selected page, so on the general
        ' tab UpdateGeneralTab shows the new thumbnail.
        If cmdlg_OpenFile(Me.Handle.ToInt32, CurDir, PIC_FILE_FORMATS, strFilename) Then
            ctlPicture1.Browse(strFilename)
            frmPreview.Close()
            If cmbPicturesTypes.SelectedIndex = 0 Then
                mEntity.Properties.Item("PROP_PNGPROJECT").value = ctlPicture1.PicturePNGhRes
                mEntity.Properties.Item("PROP_PNGPROJECTTHUMB").value = ctlPicture1.PicturePNGthumb
            Else
                mEntity.Properties.Item("PROP_PNGORG").value = ctlPicture1.PicturePNGhRes
                mEntity.Properties.Item("PROP_PNGORGTHUMB").value = ctlPicture1.PicturePNGthumb
            End If
            SetTabProperties()
        End If
    End Sub

    Private Sub cmbPicturesTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPicturesTypes.SelectedIndexChanged
        ' SetEntity changes SelectedIndex while mFillingControls is set, and loads the picture through
        ' SetTabProperties instead.
        If Not mFillingControls Then
            SetPictureData()
        End If
    End Sub
    ''' <summary>
    ''' The getter reads ctlEditDocument, so the document editor holds the state. Me.Controls lists
    ''' only this control's direct children, so only text boxes placed directly on it are
    ''' recoloured. ctlEditExternalReferences.ControlEnabled is set to True whatever Value is.
    ''' </summary>
    Public Property ControlEnabled() As Boolean
        Get
            ControlEnabled = Me.ctlEditDocument.ControlEnabled
        End Get
        Set(ByVal Value As Boolean)
            Dim ctlControl As Control
            Me.ctlEditDocument.ControlEnabled = Value
            btnDelete.Visible = Value
            btnSelect.Visible = Value

            For Each ctlControl In Me.Controls
                If TypeOf ctlControl Is System.Windows.Forms.TextBox Then
                    If Not Value Then
                        ctlControl.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
                    Else
                        ctlControl.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483643)
                    End If
                End If
            Next ctlControl

            Me.ctlEditExternalReferences.ControlEnabled = True

        End Set
    End Property
    ''' <summary>
    ''' A fixed figure, the same whichever pages are visible.
    ''' </summary>
    Public ReadOnly Property MinHeight() As Integer
        Get
            MinHeight = 7600
        End Get

    End Property

    Private Sub ctlEditExternalReferences_ExternalReferencesDisplayChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlEditExternalReferences.ExternalReferencesDisplayChanged
        ' All five reference values are copied back together whenever the control reports a
        ' change. The null check covers an event arriving before any entity is set, and the fill
        ' guard stops UpdateGeneralTab's field-by-field assignments from being written back if
        ' they raise this event.
        If Not (mFillingControls Or IsNothing(mEntity)) Then
            mEntity.Properties.Item("PROP_EXTERNALXMLLOCATION").value = Me.ctlEditExternalReferences.ExternalXMLLocation
            mEntity.Properties.Item("PROP_REPDATABASENAME").value = Me.ctlEditExternalReferences.RepDatabaseName
            mEntity.Properties.Item("PROP_REPSERVERNAME").value = Me.ctlEditExternalReferences.RepServerName
            mEntity.Properties.Item("PROP_REPPROJECTGUID").value = Me.ctlEditExternalReferences.RepProjectGUID
            mEntity.Properties.Item("PROP_REPPROJECTNAME").value = Me.ctlEditExternalReferences.RepProjectName
        End If
    End Sub
    ''' <summary>
    ''' The picker holds a Date, so after any user change the property holds a Date even if the
    ''' entity held something else before.
    ''' </summary>
    Private Sub dtProject_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dtProject.ValueChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_PROJECTDATE").value = dtProject.Value
        End If
    End Sub

    Private Sub tabMain_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabMain.SelectedIndexChanged

        ' SetEntity adds, removes and selects pages while mFillingControls is set, which can raise
        ' this event; the guard leaves loading to SetEntity's own SetTabProperties call so the
        ' page is filled once. A user tab change loads the new page under a wait cursor.
        If Not mFillingControls Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            SetTabProperties()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The mFillingControls guard lets UpdateGeneralTab fill the box without writing back. The handlers below
    ''' follow the same rule.
    ''' </summary>
    Private Sub txtAddress_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_ADDRESS").value = txtAddress.Text
        End If

    End Sub

    Private Sub txtAdviserAddress_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtAdviserAddress.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_ADVISERADDRESS").value = txtAdviserAddress.Text
        End If
    End Sub

    Private Sub txtAdviserCity_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtAdviserCity.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_ADVISERCITY").value = txtAdviserCity.Text
        End If
    End Sub

    Private Sub txtAdviserCountry_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtAdviserCountry.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_ADVISERCOUNTRY").value = txtAdviserCountry.Text
        End If
    End Sub

    Private Sub txtAdviserName_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtAdviserName.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_ADVISERNAME").value = txtAdviserName.Text
        End If
    End Sub

    Private Sub txtAdviserZip_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtAdviserZip.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_ADVISERZIP").value = txtAdviserZip.Text
        End If
    End Sub

    Private Sub txtCaseNo_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtCaseNo.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_CASENO").value = txtCaseNo.Text
        End If
    End Sub

    Private Sub txtCity_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtCity.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_CITYNAME").value = txtCity.Text
        End If
    End Sub

    Private Sub txtComments_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtComments.Change
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_COMMENT").value = txtComments.Text
        End If
    End Sub
    Private Sub txtCountry_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtCountry.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_COUNTRY").value = txtCountry.Text
        End If
    End Sub

    Private Sub txtCustomerNo_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtCustomerNo.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_CUSTOMERNO").value = txtCustomerNo.Text
        End If
    End Sub
    Private Sub txtCustomerName_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtCustomerName.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_CUSTOMERNAME").value = txtCustomerName.Text
        End If
    End Sub

    Private Sub txtMatricleNo_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtMatricleNo.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_MATRICLENO").value = txtMatricleNo.Text
        End If
    End Sub

    Private Sub txtReviewer_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtReviewer.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_REVIEWER").value = txtReviewer.Text
        End If
    End Sub

    Private Sub txtBuildingCase_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtBuildingCase.TextChanged
        ' And does not short-circuit, so the property lookup runs even while mFillingControls is set. Unlike
        ' the other handlers, this one writes only when the entity has the property.
        If Not mFillingControls And Not mEntity.Properties.Item("PROP_BUILDINGCASE") Is Nothing Then
            mEntity.Properties.Item("PROP_BUILDINGCASE").value = txtBuildingCase.Text
        End If
    End Sub

    Private Sub txtZip_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtZip.TextChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_ZIPCODE").value = txtZip.Text
        End If
    End Sub
    ''' <summary>
    ''' Tab captions are addressed by position in tabMain.TabPages, not through mTabPages, so they
    ''' follow the pages' current order in tabMain. Tab captions go through NOAMP, while labels and
    ''' buttons take the resource text as it is.
    ''' </summary>
    Private Sub SetLanguage()
        tabMain.TabPages(0).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 182))
        tabMain.TabPages(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 251))
        tabMain.TabPages(2).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 268))
        tabMain.TabPages(3).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 452))

        lblSelectIllustration.Text = My.Resources.ResourceManager.GetString("str" & 294)
        lblCaseNo.Text = My.Resources.ResourceManager.GetString("str" & 297)
        lblCustomerAddr.Text = My.Resources.ResourceManager.GetString("str" & 181)
        lblCustomerCity.Text = My.Resources.ResourceManager.GetString("str" & 300) & "/" & _
            My.Resources.ResourceManager.GetString("str" & 301)
        lblCustomerCountry.Text = My.Resources.ResourceManager.GetString("str" & 302)
        lblCustomerInfo.Text = My.Resources.ResourceManager.GetString("str" & 296)
        lblCustomerName.Text = My.Resources.ResourceManager.GetString("str" & 299)
        lblCustomerNo.Text = My.Resources.ResourceManager.GetString("str" & 303)
        lblMatricleNo.Text = My.Resources.ResourceManager.GetString("str" & 298)
        lblProjectInfo.Text = My.Resources.ResourceManager.GetString("str" & 295)

        btnSelect.Text = My.Resources.ResourceManager.GetString("str" & 254) & "..."
        btnDelete.Text = My.Resources.ResourceManager.GetString("str" & 255)

    End Sub

    ''' <summary>
    ''' tabMain stays hidden until SetEntity has filled a page.
    ''' </summary>
    Private Sub UserControl_Initialize()
        SetLanguage()
        tabMain.Visible = False
    End Sub
    Public Sub SetEntity(ByVal refEntity As Velvotro.IEntity)
        mEntity = refEntity
        ' The picture control is switched to thumbnails whether or not an entity is given.
        ctlPicture1.PictureType = ctlPicture.enmPicType.PNGthumb

        ' With no entity, the document editor is cleared and the tabs are hidden, as before the
        ' first entity. They keep the previous entity's values.
        If refEntity Is Nothing Then
            Me.ctlEditDocument.SetEntity(Nothing, "", True)
            tabMain.Visible = False
        Else
            ' The flag is raised before any page is shown, hidden or selected, so the events those
            ' steps raise neither write into the new entity nor load a page early; tabMain stays
            ' hidden until the chosen page is filled.
            mFillingControls = True
            tabMain.Visible = False

            Dim refProjectype As Velvotro.RegistryNode
            ' PROP_PROJECTYPE holds a RegistryNode whose Key tells the kind of entity; Key is read
            ' below without a null check.
            refProjectype = mEntity.Properties.Item("PROP_PROJECTYPE").value
            ' Projects and folders get the general tab with the project illustration chosen. Any
            ' other type starts on the comments tab.
            If refProjectype.Key = "PT_PROJECT" Or refProjectype.Key = "ET_FOLDER" Then
                TabVisible(0, True)
                TabVisible(3, True)
                tabMain.SelectedTab = mTabPages(0)
                cmbPicturesTypes.SelectedIndex = 0
                With tabMain
                    Me.ctlEditDocument.Visible = True
                End With
            Else
                TabVisible(0, False)
                ' Hides the external references page until a project or folder is loaded again.
                TabVisible(3, False)
                tabMain.SelectedTab = mTabPages(1)
            End If
            ' The document page is shown when the project user has security level 4 or the
            ' database user has level 2. Or evaluates both sides, so both lookups run for every
            ' entity. Example: project level 4 with database level 1 gives True and the page
            ' appears.
            TabVisible(2, MACRO_ITEMPROJECT(refEntity).ProjectUser.SecurityLevel = 4 Or MACRO_ITEMDATABASE(refEntity).UserSecurityLevel = 2)
            ' The tab must be chosen before this call, because SetTabProperties loads whichever
            ' page SelectedTab names. UpdateGeneralTab and the comments case clear mFillingControls
            ' themselves, so any step added after this call runs with the handlers live.
            SetTabProperties()
            ' Clears the flag for the cases in which SetTabProperties leaves it set: the document
            ' page, or a selection that matches no case.
            mFillingControls = False
            tabMain.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Only the thumbnail of the chosen picture type is read here, never the full-size PNG. vTemp
    ''' starts as DBNull and On Error Resume Next skips a failing lookup, so if reading the property
    ''' raises an error vTemp stays DBNull and the picture is cleared rather than the error reaching
    ''' the caller.
    ''' </summary>
    Private Sub SetPictureData()
        Dim vTemp As Object = DBNull.Value

        On Error Resume Next
        If cmbPicturesTypes.SelectedIndex = 0 Then
            vTemp = mEntity.Properties.Item("PROP_PNGPROJECTTHUMB").value
        Else
            vTemp = mEntity.Properties.Item("PROP_PNGORGTHUMB").value
        End If

        If IsDBNull(vTemp) Then
            ctlPicture1.DeletePicture()
            ctlPicture1.Invalidate()
        Else
            ctlPicture1.PicturePNGthumb = vTemp
            ctlPicture1.Invalidate()
        End If

    End Sub
    Private Sub UpdateGeneralTab()
        mFillingControls = True

        Dim prpProperties As Velvotro.Properties
        Dim blnEnabled As Boolean
        prpProperties = mEntity.Properties
        'Case No
        If prpProperties.Contains("PROP_CASENO") Then
            txtCaseNo.Text = prpProperties.Item("PROP_CASENO").value.ToString()
        End If
        'Matricle No
        If prpProperties.Contains("PROP_MATRICLENO") Then
            txtMatricleNo.Text = prpProperties.Item("PROP_MATRICLENO").value.ToString()
        End If

        'Customer No
        If prpProperties.Contains("PROP_CUSTOMERNO") Then
            txtCustomerNo.Text = prpProperties.Item("PROP_CUSTOMERNO").value.ToString()
        End If
        'Customer Name
        If prpProperties.Contains("PROP_CUSTOMERNAME") Then
            txtCustomerName.Text = prpProperties.Item("PROP_CUSTOMERNAME").value.ToString()
        End If

        'Customer Address
        If prpProperties.Contains("PROP_ADDRESS") Then
            txtAddress.Text = prpProperties.Item("PROP_ADDRESS").value.ToString()
        End If
        'Zip Code
        If prpProperties.Contains("PROP_ZIPCODE") Then
            txtZip.Text = prpProperties.Item("PROP_ZIPCODE").value.ToString()
        End If
        'City
        If prpProperties.Contains("PROP_CITYNAME") Then
            txtCity.Text = prpProperties.Item("PROP_CITYNAME").value.ToString()
        End If
        'Country
        If prpProperties.Contains("PROP_COUNTRY") Then
            txtCountry.Text = prpProperties.Item("PROP_COUNTRY").value.ToString()
        End If
        'Adviser name
        If prpProperties.Contains("PROP_ADVISERNAME") Then
            txtAdviserName.Text = prpProperties.Item("PROP_ADVISERNAME").value.ToString()
        End If
        'Adviser address
        If prpProperties.Contains("PROP_ADVISERADDRESS") Then
            txtAdviserAddress.Text = prpProperties.Item("PROP_ADVISERADDRESS").value.ToString()
        End If
        'Adviser zip
        If prpProperties.Contains("PROP_ADVISERZIP") Then
            txtAdviserZip.Text = prpProperties.Item("PROP_ADVISERZIP").value.ToString()
        End If
        'Adviser city
        If prpProperties.Contains("PROP_ADVISERCITY") Then
            txtAdviserCity.Text = prpProperties.Item("PROP_ADVISERCITY").value.ToString()
        End If
        'Adviser country
        If prpProperties.Contains("PROP_ADVISERCOUNTRY") Then
            txtAdviserCountry.Text = prpProperties.Item("PROP_ADVISERCOUNTRY").value.ToString()
        End If
        'Reviewer
        If prpProperties.Contains("PROP_REVIEWER") Then
            txtReviewer.Text = prpProperties.Item("PROP_REVIEWER").value.ToString()
        End If
        'Building case
        If prpProperties.Contains("PROP_BUILDINGCASE") Then
            txtBuildingCase.Text = prpProperties.Item("PROP_BUILDINGCASE").value.ToString()
        End If
        'Project date
        If prpProperties.Contains("PROP_PROJECTDATE") Then
            ' A value that is not a date, for example DBNull, is replaced by today's date in both
            ' the picker and the entity. dtProject_Change is suppressed while the flag is set, so
            ' the property is written here explicitly.
            If IsDate(prpProperties.Item("PROP_PROJECTDATE").value) Then
                dtProject.Value = CType(prpProperties.Item("PROP_PROJECTDATE").value, Date)
            Else
                dtProject.Value = Date.Today
                prpProperties.Item("PROP_PROJECTDATE").value = Date.Today
            End If
        End If
        'Picture
        SetPictureData()

        ' Only security level 4 may edit these fields, and the cast needs a Velvotro.Project. The
        ' picture buttons and external references are not switched here.
        blnEnabled = CType(mEntity, Velvotro.Project).ProjectUser.SecurityLevel = 4
        dtProject.Enabled = blnEnabled
        txtCaseNo.Enabled = blnEnabled
        txtMatricleNo.Enabled = blnEnabled
        txtCustomerNo.Enabled = blnEnabled
        txtCustomerName.Enabled = blnEnabled
        txtAddress.Enabled = blnEnabled
        txtZip.Enabled = blnEnabled
        txtCity.Enabled = blnEnabled
        txtCountry.Enabled = blnEnabled
        txtReviewer.Enabled = blnEnabled
        txtBuildingCase.Enabled = blnEnabled
        txtAdviserAddress.Enabled = blnEnabled
        txtAdviserCity.Enabled = blnEnabled
        txtAdviserCountry.Enabled = blnEnabled
        txtAdviserName.Enabled = blnEnabled
        txtAdviserZip.Enabled = blnEnabled

        ' External references are filled here, on the general page, because SetTabProperties has
        ' no case for page 3; that page shows what the last general-page load put into
        ' ctlEditExternalReferences.
        If prpProperties.Contains("PROP_EXTERNALXMLLOCATION") Then
            Me.ctlEditExternalReferences.ExternalXMLLocation = prpProperties.Item("PROP_EXTERNALXMLLOCATION").value.ToString()
        End If
        If prpProperties.Contains("PROP_REPDATABASENAME") Then
            Me.ctlEditExternalReferences.RepDatabaseName = prpProperties.Item("PROP_REPDATABASENAME").value.ToString()
        End If
        If prpProperties.Contains("PROP_REPSERVERNAME") Then
            Me.ctlEditExternalReferences.RepServerName = prpProperties.Item("PROP_REPSERVERNAME").value.ToString()
        End If
        If prpProperties.Contains("PROP_REPPROJECTGUID") Then
            Me.ctlEditExternalReferences.RepProjectGUID = prpProperties.Item("PROP_REPPROJECTGUID").value.ToString()
        End If
        If prpProperties.Contains("PROP_REPPROJECTNAME") Then
            Me.ctlEditExternalReferences.RepProjectName = prpProperties.Item("PROP_REPPROJECTNAME").value.ToString()
        End If
        Me.ctlEditExternalReferences.SetDesktop(mEntity.Desktop)

        txtCaseNo.Focus()

        mFillingControls = False
    End Sub
    ''' <summary>
    ''' Dispatches on the selected page's index in mTabPages, so the right loader runs whatever
    ''' position the page has in tabMain. With no entity nothing loads; with no selection IndexOf
    ''' gives -1 and, like page 3, matches no case.
    ''' </summary>
    Private Sub SetTabProperties()
        If Not mEntity Is Nothing Then
            Select Case mTabPages.IndexOf(tabMain.SelectedTab)
                Case 0
                    UpdateGeneralTab()
                Case 1
                    mFillingControls = True
                    ' Concatenating with "" turns the stored value into text for the box, and the
                    ' flag keeps txtComments_Change from writing it straight back.
                    txtComments.Text = mEntity.Properties.Item("PROP_COMMENT").value & ""
                    ' The comments box follows the document editor's enabled state through
                    ' ControlEnabled, not the security level that governs the general page.
                    txtComments.Enabled = ControlEnabled
                    mFillingControls = False
                Case 2
                    ' The document editor receives the whole entity with the RL_CHAPTER argument.
                    ' This case leaves mFillingControls as it was.
                    Me.ctlEditDocument.SetEntity(mEntity, "RL_CHAPTER", True)
            End Select
        End If
    End Sub
End Class
