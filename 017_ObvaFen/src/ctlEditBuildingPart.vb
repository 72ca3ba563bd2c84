''' <summary>
''' A user control that edits one entity's named properties across six tab pages, filling only the
''' selected tab and writing edits back as its controls change. SetEntity stores the entity and
''' calls SetTabProperties, which TabMain_SelectedIndexChanged calls again on each tab switch.
''' mFillingControls is the shared flag that stops the Change and price handlers from writing
''' freshly loaded values back into the entity. Item actions from the work-description and
''' child-list editors are raised again as this control's own ItemAction. mTabsCollection keeps all
''' six pages in a fixed order, so pages can be hidden and shown again by index; SetLanguage fills
''' it and must run before PageVisible or SetTabProperties.
''' </summary>
Public Class ctlEditBuildingPart
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' UserControl_Initialize must come after InitializeComponent, because it reads TabMain and
    ''' TabPage1 to TabPage6, which the designer code creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        UserControl_Initialize()

    End Sub
    ''' <summary>
    ''' Copies refItem and dwAction from the work-description editor's event into this control's own
    ''' event args and raises ItemAction with Me as Sender, so listeners see this control and not
    ''' the inner editor.
    ''' </summary>
    Private Sub ctlEditWorkDescr_ItemAction(ByVal Sender As Object, ByVal e As ObvaFen.ctlEditWorkDescr.ItemActionEventArgs) Handles ctlEditWorkDescr.ItemAction
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions
        Dim refItem As NodeLib.INode = e.refItem
        dwAction = e.dwAction
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
    End Sub
    ''' <summary>
    ''' Passes the child list's action on, with this control as Sender.
    ''' </summary>
    Private Sub ctlChildList_ItemAction(ByVal Sender As Object, ByVal e As ObvaFen.ctlChildListlll.ItemActionEventArgs) Handles ctlChildList.ItemAction
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(e.refItem, e.dwAction))
    End Sub
#End Region
    ''' <summary>
    ''' Event data for ItemAction; both fields are public and are set only through the constructor.
    ''' btnConnect_Click raises it with the entity itself as refItem and action code 8.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits System.EventArgs
        Public refItem As NodeLib.INode
        Public dwAction As Integer
        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Integer)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class


    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)

    ''' <summary>
    ''' The entity being edited. It is Nothing after SetEntity(Nothing); the button and Change
    ''' handlers read it without a check, so they rely on an entity having been set.
    ''' </summary>
    Dim mEntity As Velvotro.IEntity
    Dim mLang As Velvotro.Language
    ''' <summary>
    ''' True while code is loading entity values into controls; the Change handlers and the price
    ''' and external-reference handlers skip their write-back while it is set.
    ''' </summary>
    Dim mFillingControls As Boolean

    ''' <summary>
    ''' Holds all six pages in creation order. Removing a page from TabMain leaves it in this list,
    ''' so IndexOf(TabMain.SelectedTab) gives the same index for a page whichever pages are hidden.
    ''' </summary>
    Private mTabsCollection As Collections.Generic.IList(Of TabPage) = New Collections.Generic.List(Of TabPage)

    Public Delegate Sub PriceDisplayChangedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event PriceDisplayChanged As PriceDisplayChangedEventHandler

    Public Delegate Sub ExternalReferencesPriceDisplayChangedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event ExternalReferencesPriceDisplayChanged As ExternalReferencesPriceDisplayChangedEventHandler

    ''' <summary>
    ''' Passes the detach on to the document and work-description editors;
    ''' ctlEditBuildingPart_ParentChanged calls it when the control loses its parent.
    ''' </summary>
    Public Sub DetachFromDeskTop()
        Me.ctlEditDocument.DetachFromDeskTop()
        Me.ctlEditWorkDescr.DetachFromDesktop()
    End Sub

    Private Sub btnAutoCad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAutoCad.Click
        ' Loads the stored AutoCAD file property into the picture control before starting the
        ' drawing program, so the program opens the file this entity holds.
        CtlPicture1.PictureDWG = mEntity.Properties.Item("PROP_AUTOCADFILE").Value
        CtlPicture1.RunAcad()
    End Sub

    ''' <summary>
    ''' Clears the drawing and all three PNG renderings together, so the entity keeps no image that
    ''' belongs to a removed drawing; DBNull marks each value as absent.
    ''' </summary>
    Private Sub btnDelPic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelPic.Click
        mEntity.Properties.Item("PROP_AUTOCADFILE").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGLARGE").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGSMALL").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGTHUMB").Value = System.DBNull.Value
        CtlPicture1.DeletePicture()
    End Sub
    Private Function p_fixhttp(ByVal strURL As String) As String
        If UCase(Microsoft.VisualBasic.Left(strURL, 5)) <> "HTTP:" AndAlso UCase(Microsoft.VisualBasic.Left(strURL, 6)) <> "HTTPS:" Then
            p_fixhttp = "http://" & strURL
        Else
            p_fixhttp = strURL
        End If
    End Function
    ''' <summary>
    ''' Uses the current SfB class as the starting node of the tree picker and writes the picked
    ''' node back only when its Key differs from the old one (an empty key when there was none).
    ''' This avoids writing when the same node is picked. The SfB texts are refreshed in either
    ''' case.
    ''' </summary>
    Private Sub btnSfb2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSfb2.Click
        Dim refNode As Velvotro.RegistryNode
        Dim refOldNode As Velvotro.RegistryNode
        Dim strOldSfbCode As String
        refOldNode = mEntity.Properties.Item("PROP_SFBCLASS").Value
        If refOldNode Is Nothing Then
            strOldSfbCode = ""
        Else
            strOldSfbCode = refOldNode.Key
        End If
        refNode = SelectTreeNode(mEntity.DataBase.RegistryNodes("SFB"), refOldNode)
        If refNode.Key <> strOldSfbCode Then
            mEntity.Properties.Item("PROP_SFBCLASS").Value = refNode
        End If
        Call p_SetSFBText2()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' The product URL text is given a scheme by p_fixhttp before the shell opens it; Command1
        ' is enabled only while that text is non-empty.
        Utility.Shell.Open(p_fixhttp(txtProductURL.Text))
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Utility.Shell.Open(p_fixhttp(txtProducentURL.Text))
    End Sub

    ''' <summary>
    ''' Copies back only the key and the description, and only when the entity has those properties,
    ''' so entity types without them are left untouched. Location and reference are loaded in
    ''' SetTabProperties but are not written here.
    ''' </summary>
    Private Sub ctlEditExternalCADReference_ExternalReferencesPriceDisplayChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlEditExternalCADReference.ExternalReferencesPriceDisplayChanged
        If Not mFillingControls Then
            If mEntity.Properties.Contains("PROP_EXTERNALSTRINGKEY") Then mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY").Value = Me.ctlEditExternalCADReference.ExternalStringKey
            If mEntity.Properties.Contains("PROP_EXTERNALDESCRIPTION") Then mEntity.Properties.Item("PROP_EXTERNALDESCRIPTION").Value = Me.ctlEditExternalCADReference.ExternalDescription
        End If
    End Sub

    ''' <summary>
    ''' Any change in the price editor copies all twelve price fields into the entity at once.
    ''' Unlike the external-reference handler there is no Contains check, so the entity must have
    ''' every one of these properties.
    ''' </summary>
    Private Sub ctlEditPrice_PriceDisplayChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlEditPrice.PriceDisplayChanged
        If Not mFillingControls Then
            mEntity.Properties.Item("PROP_QTYUNIT").Value = Me.ctlEditPrice.Unit
            mEntity.Properties.Item("PROP_UNITQUANTITY").Value = Me.ctlEditPrice.Quantity
            mEntity.Properties.Item("PROP_UNITPRICE").Value = Me.ctlEditPrice.UnitPrice

            mEntity.Properties.Item("PROP_EXPPRICEA").Value = Me.ctlEditPrice.ExpPrice1
            mEntity.Properties.Item("PROP_EXPPRICEB").Value = Me.ctlEditPrice.ExpPrice2
            mEntity.Properties.Item("PROP_EXPPRICEADESC").Value = Me.ctlEditPrice.ExpPrice1Desc
            mEntity.Properties.Item("PROP_EXPPRICEBDESC").Value = Me.ctlEditPrice.ExpPrice2Desc

            mEntity.Properties.Item("PROP_EXPPRICEAPERCENTAGE").Value = Me.ctlEditPrice.ExpPricePercentage1
            mEntity.Properties.Item("PROP_EXPPRICEBPERCENTAGE").Value = Me.ctlEditPrice.ExpPricePercentage2

            mEntity.Properties.Item("PROP_VSPRICE").Value = Me.ctlEditPrice.VSPrice
            mEntity.Properties.Item("PROP_VSPRICEID").Value = Me.ctlEditPrice.VSPriceID
            mEntity.Properties.Item("PROP_VSPRICEDESC").Value = Me.ctlEditPrice.VSPriceDesc
        End If
    End Sub

    Private Sub ctlPicture1_DblClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CtlPicture1.DblClick
        CtlPicture1.PictureDWG = mEntity.Properties.Item("PROP_AUTOCADFILE").Value
        CtlPicture1.RunAcad()
    End Sub

    Public Sub OpenInNewPanel(ByVal link As Velvotro.Link)
        Me.ctlEditDocument.OpenInNewPanel(link)
    End Sub

    ''' <summary>
    ''' The getter reports only ctlProps.Enabled. The setter spreads the state to the child editors
    ''' and hides, rather than disables, the picture and SfB buttons. SetTabProperties and
    ''' p_SetSFBText2 read this property to pass the same state to the editors they fill.
    ''' </summary>
    Public Property ControlEnabled() As Boolean
        Get
            ControlEnabled = ctlProps.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ctlProps.Enabled = Value
            Me.ctlEditDocument.ControlEnabled = Value
            btnDelPic.Visible = Value
            btnSfb2.Visible = Value
            btnDWG.Visible = Value
            txtProducentURL.Enabled = Value
            txtProductURL.Enabled = Value
            txtID.Enabled = Value
            Me.ctlEditPrice.ControlEnabled = Value
            Me.ctlEditExternalCADReference.ControlEnabled = Value
        End Set
    End Property


    ''' <summary>
    ''' A fixed constant; nothing here derives it from the layout.
    ''' </summary>
    Public ReadOnly Property MinHeight() As Integer
        Get
            MinHeight = 6090
        End Get
    End Property

    Private Sub btnConnect_Click()
        ' The CType requires the entity to implement NodeLib.INode.
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(CType(mEntity, NodeLib.INode), 8))
    End Sub


    ''' <summary>
    ''' The open dialog starts in the current directory and is filtered by PIC_FILE_FORMATS. After
    ''' the picture control browses the file, all four properties are taken from what that control
    ''' now holds, so the drawing and its PNG renderings stay matched. SetTabProperties then
    ''' refreshes the selected tab. Any exception goes to SHOWALERT instead of propagating.
    ''' </summary>
    Private Sub btnDWG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDWG.Click
        Dim strfn As String
        Try
            If CMDLG_OpenFile(Handle.ToInt32, CurDir, PIC_FILE_FORMATS, strfn) Then
                CtlPicture1.Browse(strfn)
                frmPreview.Close()
                mEntity.Properties.Item("PROP_AUTOCADFILE").Value = CtlPicture1.PictureDWG
                mEntity.Properties.Item("PROP_PNGLARGE").Value = CtlPicture1.PicturePNGhRes
                mEntity.Properties.Item("PROP_PNGSMALL").Value = CtlPicture1.PicturePNGlRes
                mEntity.Properties.Item("PROP_PNGTHUMB").Value = CtlPicture1.PicturePNGthumb
                SetTabProperties()
            End If
        Catch ex As Exception
            Call SHOWALERT(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same compare-then-write flow as btnSfb2_Click, but passes node names to
    ''' SelectTreeNode and casts the result to a RegistryNode.
    ''' </summary>
    Private Sub btnSfBSelect_Click()
        Dim refNode As Velvotro.RegistryNode
        Dim refOldNode As Velvotro.RegistryNode
        Dim strOldSfbCode As String
        refOldNode = mEntity.Properties.Item("PROP_SFBCLASS").Value
        If refOldNode Is Nothing Then
            strOldSfbCode = ""
        Else
            strOldSfbCode = refOldNode.Key
        End If
        refNode = CType(SelectTreeNode(mEntity.DataBase.RegistryNodes("SFB").NodeName, refOldNode.NodeName), Velvotro.RegistryNode)
        If refNode.Key <> strOldSfbCode Then
            mEntity.Properties.Item("PROP_SFBCLASS").Value = refNode
        End If
        Call p_SetSFBText2()
    End Sub


    ''' <summary>
    ''' Sets and clears mFillingControls itself around the txtID writes rather than restoring the previous
    ''' value, so mFillingControls is False when this returns.
    ''' </summary>
    Private Sub p_SetSFBText2()

        Dim refSfB As Velvotro.RegistryNode
        Dim strSfbNumber As String
        ' Builds the display name from the SfB number and the revision number. For example, SfB
        ' number " 21 " is trimmed to "21", and with revision "003" and entity name "Wall" this
        ' gives "21.003 Wall". With no class, or a class whose key is "NULLREF", the number is
        ' "x". A revision of "000" together with "x", or a DBNull revision, shows only the name
        ' and clears txtID. If the entity has no revision property, both boxes are disabled.
        refSfB = CType(mEntity.Properties.Item("PROP_SFBCLASS").Value, Velvotro.RegistryNode)
        txtSfb2.Enabled = False
        If Not refSfB Is Nothing Then
            txtSfb2.Text = refSfB.NodeName
        Else
            txtSfb2.Text = "(ingen SfB reference)"
        End If
        If Not mEntity.Properties.Item("PROP_SFBREVISIONNO") Is Nothing Then

            mFillingControls = True
            txtID.Text = mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText
            ' txtID follows ControlEnabled only when the revision property exists; otherwise the
            ' Else branch keeps it disabled.
            txtID.Enabled = ControlEnabled
            mFillingControls = False


            If refSfB Is Nothing OrElse refSfB.Key = "NULLREF" Then
                strSfbNumber = "x"
            Else
                strSfbNumber = Trim(refSfB.SfBNumber)
            End If

            txtIDogNavn.Enabled = False
            If IsDBNull(mEntity.Properties.Item("PROP_SFBREVISIONNO").Value) Then
                txtIDogNavn.Text = mEntity.EntityName
                mFillingControls = True
                txtID.Text = ""
                mFillingControls = False
            Else
                If (mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText = "000") And (strSfbNumber = "x") Then
                    txtIDogNavn.Text = mEntity.EntityName
                    mFillingControls = True
                    txtID.Text = ""
                    mFillingControls = False
                Else
                    txtIDogNavn.Text = strSfbNumber & "." & mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText & " " & mEntity.EntityName
                    mFillingControls = True
                    txtID.Text = mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText
                    mFillingControls = False
                End If
            End If
        Else
            txtID.Enabled = False
            txtIDogNavn.Enabled = False
        End If
    End Sub

    Private Sub tmrPicture_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrPicture.Tick
        ' The timer fires once per start because it disables itself. SetTabProperties starts it
        ' when the product tab is filled, so the thumbnail is loaded on a later tick and not
        ' during the fill.
        tmrPicture.Enabled = False
        x_SetPictureData()
    End Sub

    Private Sub txtID_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtID.Change
        If Not mFillingControls Then
            ' Stores the raw text as the revision number with no format check; p_SetSFBText2 later
            ' compares this text with "000".
            mEntity.Properties.Item("PROP_SFBREVISIONNO").Value = (txtID.Text)
        End If
    End Sub


    Private Sub txtProducentURL_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtProducentURL.Change
        If Not mFillingControls Then mEntity.Properties.Item("PROP_CONTACTURL").Value = txtProducentURL.Text
        ' The button state is updated even while mFillingControls suppresses the write to the entity.
        Command2.Enabled = Len(txtProducentURL.Text) > 0
    End Sub


    Private Sub txtProductURL_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtProductURL.Change
        ' Follows the same pattern as txtProducentURL_Change: the entity write waits on
        ' mFillingControls, but the button state is always updated.
        If Not mFillingControls Then mEntity.Properties.Item("PROP_PRODUCTURL").Value = txtProductURL.Text
        Command1.Enabled = Len(txtProductURL.Text) > 0
    End Sub


    ''' <summary>
    ''' Both checks make the call do nothing when the page is already in the requested state. A page
    ''' that is shown again is added at the end of TabMain, not at its first position. The index
    ''' must be in the range 0 to 5, and it is only valid after SetLanguage has filled
    ''' mTabsCollection.
    ''' </summary>
    Private Sub PageVisible(ByVal index As Integer, ByVal visible As Boolean)

        If TabMain.TabPages.Contains(mTabsCollection.Item(index)) And Not visible Then
            TabMain.TabPages.Remove(mTabsCollection.Item(index))
        End If

        If Not TabMain.TabPages.Contains(mTabsCollection.Item(index)) And visible Then
            TabMain.TabPages.Add(mTabsCollection.Item(index))
        End If

    End Sub

    ''' <summary>
    ''' Fills mTabsCollection in a fixed order, so it must run only once: a second call would add
    ''' duplicate pages. The tab captions and labels come from resource strings named "str" followed
    ''' by a number, and some pass through NOAMP. The page at index 1 is hidden at once.
    ''' </summary>
    Private Sub SetLanguage()

        mTabsCollection.Add(TabPage1)
        mTabsCollection.Add(TabPage2)
        mTabsCollection.Add(TabPage3)
        mTabsCollection.Add(TabPage4)
        mTabsCollection.Add(TabPage5)
        mTabsCollection.Add(TabPage6)


        mTabsCollection.Item(0).Text = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & CStr(170)))
        mTabsCollection.Item(1).Text = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & CStr(156)))


        PageVisible(1, False)
        mTabsCollection.Item(2).Text = "Specifikationer"
        mTabsCollection.Item(3).Text = "Drift og vedligehold mv."
        mTabsCollection.Item(4).Text = "Produkt && Priser"
        mTabsCollection.Item(5).Text = "Eksterne referencer"


        lblStampLabel.Text = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & CStr(123)))
        lblWWW.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(260))
        lblProduct.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(261))
        lblIllustration.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(252))
        btnAutoCad.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(253)) & " >>"
        btnDWG.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(254))
        btnDelPic.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(255))
        lblManufacturer.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(235))
        btnSfb2.Text = My.Resources.Resources.ResourceManager.GetString("str" & CStr(198))

    End Sub

    ''' <summary>
    ''' Removes the pages at indexes 4 and 5 from TabMain directly, while leaving them in
    ''' mTabsCollection. After SetLanguage has also hidden index 1, only the pages at indexes 0, 2
    ''' and 3 start out visible.
    ''' </summary>
    Private Sub UserControl_Initialize()

        SetLanguage()

        TabMain.TabPages.Remove(TabPage5)
        TabMain.TabPages.Remove(TabPage6)

    End Sub

    ''' <summary>
    ''' The flag is set first so that nothing written into the controls during the fill goes back to
    ''' the entity. The picture control stays in its loading state until the timer tick. The
    ''' child-list page at index 2 is shown only when the entity is not a Velvotro.BuildingPart.
    ''' Passing Nothing hides TabMain, and SetTabProperties then fills nothing.
    ''' </summary>
    Public Sub SetEntity(ByVal refEntity As Velvotro.IEntity)
        mEntity = refEntity
        mFillingControls = True
        CtlPicture1.Loading(True)
        Me.Refresh()
        If Not refEntity Is Nothing Then
            TabMain.Visible = True
            PageVisible(2, Not TypeOf refEntity Is Velvotro.BuildingPart)
        Else
            TabMain.Visible = False
        End If
        SetTabProperties()
        mFillingControls = False
    End Sub
    ''' <summary>
    ''' Ends the picture control's loading state and shows the thumbnail property; it needs mEntity
    ''' to be set when the timer fires.
    ''' </summary>
    Private Sub x_SetPictureData()
        CtlPicture1.Loading(False)
        CtlPicture1.PicturePNGthumb = mEntity.Properties.Item("PROP_PNGTHUMB").Value
        CtlPicture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Fills only the tab that is selected; other tabs are filled when chosen, through
    ''' TabMain_SelectedIndexChanged. mFillingControls is held True throughout so the Change and
    ''' PriceDisplayChanged handlers don't write the loaded values back to the entity.
    ''' </summary>
    Private Sub SetTabProperties()

        mFillingControls = True
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If Not mEntity Is Nothing Then


            ' The case is picked by the page's index in mTabsCollection, not by its index in
            ' TabMain. For example, with indexes 1, 4 and 5 hidden, the second visible tab has
            ' TabMain index 1 but IndexOf returns 2, so the child-list case runs.
            Select Case mTabsCollection.IndexOf(TabMain.SelectedTab)
                Case 0 'Beskrivelser               
                    With Me.ctlEditWorkDescr
                        .ControlEnabled = ControlEnabled
                        ' Takes item 1 of the RL_WORKDESCR children. When that is Nothing, the
                        ' work-description editor keeps whatever it showed before.
                        Dim rl As Velvotro.Link = mEntity.Children("RL_WORKDESCR").Item(1)

                        If Not rl Is Nothing Then .SetEntity(rl.ChildEntity, False)
                    End With
                    p_SetSFBText2()

                Case 4
                    If mEntity.Properties.Contains("PROP_AUTOCADFILE") Then
                        btnAutoCad.Enabled = mEntity.Properties.Item("PROP_AUTOCADFILE").BlobExists
                    Else
                        btnAutoCad.Enabled = False
                    End If
                    txtProducentURL.Text = mEntity.Properties.Item("PROP_CONTACTURL").ValueText
                    txtProductURL.Text = mEntity.Properties.Item("PROP_PRODUCTURL").ValueText
                    Command1.Enabled = Len(txtProductURL.Text) > 0
                    Command2.Enabled = Len(txtProducentURL.Text) > 0
                    lblStamp.Text = mEntity.GuarantyStamp
                    lblProducentName.Text = mEntity.Properties.Item("PROP_PRODUCENT").ValueText
                    lblProductNo.Text = mEntity.Properties.Item("PROP_PRODUCTNO").ValueText
                    tmrPicture.Enabled = True

                    ' Each price field is set only when its property is not empty. An empty
                    ' property leaves the editor's field as it was.
                    If Not mEntity.Properties.Item("PROP_UNITQUANTITY").IsEmpty Then
                        ctlEditPrice.Quantity = mEntity.Properties.Item("PROP_UNITQUANTITY").ValueText
                    End If
                    Dim QtyUnit As Velvotro.RegistryNode

                    QtyUnit = mEntity.Properties.Item("PROP_QTYUNIT").Value

                    ' SetUnit is called only when the unit-type registry exists. Otherwise
                    ' Me.ctlEditPrice.Unit, written below for an entity with no unit, is whatever
                    ' the editor held before.
                    If Not mEntity.DataBase.RegistryNodes("REG_UNITTYPES") Is Nothing Then
                        Me.ctlEditPrice.SetUnit(mEntity.DataBase.RegistryNodes("REG_UNITTYPES").SortedNode, QtyUnit)
                    End If

                    ' This writes to the entity even though mFillingControls is set, so just opening this
                    ' tab can give an entity a unit. The value is whatever unit ctlEditPrice holds
                    ' after SetUnit.
                    If QtyUnit Is Nothing Then 'Writes default unit to this item.
                        mEntity.Properties.Item("PROP_QTYUNIT").Value = Me.ctlEditPrice.Unit
                    End If

                    QtyUnit = mEntity.Properties.Item("PROP_QTYUNIT").Value

                    If Not mEntity.Properties.Item("PROP_UNITPRICE").IsEmpty Then
                        ctlEditPrice.UnitPrice = mEntity.Properties.Item("PROP_UNITPRICE").ValueText
                    End If

                    If Not mEntity.Properties.Item("PROP_EXPPRICEA").IsEmpty Then
                        ctlEditPrice.ExpPrice1 = mEntity.Properties.Item("PROP_EXPPRICEA").ValueText
                    End If
                    If Not mEntity.Properties.Item("PROP_EXPPRICEB").IsEmpty Then
                        ctlEditPrice.ExpPrice2 = mEntity.Properties.Item("PROP_EXPPRICEB").ValueText
                    End If
                    If Not mEntity.Properties.Item("PROP_EXPPRICEADESC").IsEmpty Then
                        ctlEditPrice.ExpPrice1Desc = mEntity.Properties.Item("PROP_EXPPRICEADESC").ValueText
                    End If
                    If Not mEntity.Properties.Item("PROP_EXPPRICEBDESC").IsEmpty Then
                        ctlEditPrice.ExpPrice2Desc = mEntity.Properties.Item("PROP_EXPPRICEBDESC").ValueText
                    End If


                    If Not mEntity.Properties.Item("PROP_EXPPRICEAPERCENTAGE").IsEmpty Then
                        ctlEditPrice.ExpPricePercentage1 = mEntity.Properties.Item("PROP_EXPPRICEAPERCENTAGE").ValueText
                    End If
                    If Not mEntity.Properties.Item("PROP_EXPPRICEBPERCENTAGE").IsEmpty Then
                        ctlEditPrice.ExpPricePercentage2 = mEntity.Properties.Item("PROP_EXPPRICEBPERCENTAGE").ValueText
                    End If


                    If Not mEntity.Properties.Item("PROP_VSPRICE").IsEmpty Then
                        ctlEditPrice.VSPrice = mEntity.Properties.Item("PROP_VSPRICE").ValueText
                    End If
                    If Not mEntity.Properties.Item("PROP_VSPRICEID").IsEmpty Then
                        ctlEditPrice.VSPriceID = mEntity.Properties.Item("PROP_VSPRICEID").ValueText
                    End If
                    If Not mEntity.Properties.Item("PROP_VSPRICEDESC").IsEmpty Then
                        ctlEditPrice.VSPriceDesc = mEntity.Properties.Item("PROP_VSPRICEDESC").ValueText
                    End If

                    If Not mEntity.Properties.Item("PROP_SFBCLASS").IsEmpty Then
                        ' The price editor receives the SfB class node itself, not its text.
                        ctlEditPrice.SfB = CType(mEntity.Properties.Item("PROP_SFBCLASS").Value, Velvotro.RegistryNode)
                    End If
                Case 1 'TabPage2                   
                    Me.ctlProps.SetEntity(mEntity)
                Case 2 'TabPage3
                    Me.ctlChildList.ControlEnabled = ControlEnabled
                    Me.ctlChildList.SetEntity(mEntity)
                Case 3 'TabPage4
                    ' The document editor is given the RL_CHAPTER link name for this entity.
                    Me.ctlEditDocument.SetEntity(mEntity, "RL_CHAPTER", True)
                Case 5
                    ' The key is copied only when the property is present and not empty. Location,
                    ' reference and description are copied whenever they are present, even when
                    ' empty.
                    If mEntity.Properties.Contains("PROP_EXTERNALSTRINGKEY") AndAlso Not mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY").IsEmpty Then ctlEditExternalCADReference.ExternalStringKey = CStr(mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY").ValueText)
                    If mEntity.Properties.Contains("PROP_EXTERNALLOCATION") Then ctlEditExternalCADReference.ExternalLocation = CStr(mEntity.Properties.Item("PROP_EXTERNALLOCATION").ValueText)
                    If mEntity.Properties.Contains("PROP_EXTERNALREFERENCE") Then ctlEditExternalCADReference.ExternalReference = CStr(mEntity.Properties.Item("PROP_EXTERNALREFERENCE").ValueText)
                    If mEntity.Properties.Contains("PROP_EXTERNALDESCRIPTION") Then ctlEditExternalCADReference.ExternalDescription = CStr(mEntity.Properties.Item("PROP_EXTERNALDESCRIPTION").ValueText)
                Case Else

            End Select
        End If

        ' The wait cursor and the flag are restored only at the end, after the whole fill.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        mFillingControls = False

    End Sub

    ''' <summary>
    ''' The SfB texts are always refreshed, but the document editor is redisplayed only while its
    ''' page (index 3) is selected.
    ''' </summary>
    Public Sub Redisplay()
        Me.p_SetSFBText2()
        If (mTabsCollection.IndexOf(TabMain.SelectedTab) = 3) Then Me.ctlEditDocument.Redisplay()
    End Sub

    Private Sub ctlPicture1_Load(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub TabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabMain.SelectedIndexChanged
        SetTabProperties()
    End Sub

    Private Sub ctlEditBuildingPart_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged

        ' Losing the parent detaches the child editors; gaining a new parent does nothing here.
        If Me.Parent Is Nothing Then DetachFromDeskTop()

    End Sub
End Class
