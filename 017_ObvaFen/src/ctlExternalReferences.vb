' Links CAD building-part definitions from one or more external XML locations to building-part
' entities in Velvotro projects, and cleans up links whose CAD element has gone. BuildElementList
' fills the list from mXMLExternalLocations and calls UpdateData. UpdateData copies the focused
' row into ExtID, SelectedXMLExternalLocation and FriendlyName, then calls
' BuildProjectBuildingParts. That method finds the project bound to the row's location and fills
' the project and product-bank combos, each with parallel GUID collections and key arrays.
' UpdateData then either offers to remove a stale link or preselects a matching building part
' through SelectBuildingPart. CreateExternalReference picks, creates or clones an entity according
' to the checked option, writes the star-delimited reference properties, saves the entity and
' records the VelvotroID in the XML, so mLocation and XMLExternalLocation must be assigned before
' BuildElementList runs.
Imports System.Data.Common
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Imports VB = Microsoft.VisualBasic
Imports Velvotro

Partial Friend Class ctlExternalReferences
    Inherits System.Windows.Forms.UserControl
#Region "Private variables"
    ''' <summary>
    ''' Every XML lookup and write (unreferenced lists, VelvotroID insert and delete) goes through
    ''' this object; it is assigned only by the Location_Renamed setter.
    ''' </summary>
    Private mLocation As Velvotro.Location
    ''' <summary>
    ''' ExtID of the focused row, taken from its Tag; a leading "*" marks a definition whose CAD
    ''' occurrences are gone.
    ''' </summary>
    Private mExtID As String
    Private mFriendlyName As String
    Private mFileName As String
    ''' <summary>
    ''' 1-based index into mXMLExternalLocations, read back from the row's first subitem, which
    ''' BuildElementList sets to its loop counter k.
    ''' </summary>
    Private mSelectedXMLExternalLocation As Integer
    ''' <summary>
    ''' One XML location string per external source; a project is tied to one of them when its
    ''' PROP_EXTERNALXMLLOCATION text equals that string.
    ''' </summary>
    Private mXMLExternalLocations As Collection

    ''' <summary>
    ''' Entity GUIDs parallel to cbProjectBP. Item 1 is a placeholder for the create-new row, so
    ''' combo index i maps to collection item i + 1.
    ''' </summary>
    Private mEntityGUIDs As New Collection
    ''' <summary>
    ''' Entity GUIDs parallel to cbProductbankBP with no placeholder; combo index i still maps to
    ''' item i + 1 because Collection is 1-based.
    ''' </summary>
    Private mPBEntityGUIDs As New Collection

    ''' <summary>
    ''' Project whose external XML location matches the focused row; entities that are created,
    ''' cloned or unlinked all end up here.
    ''' </summary>
    Private mSelectedProject As Project
    Private mSelectedProductBank As Project
    ''' <summary>
    ''' Project last picked in the tree view; the manual option clones its entity from this project.
    ''' </summary>
    Private mSelectedManualProject As Project
    ''' <summary>
    ''' Key of the node last picked in the main view, used as the entity GUID by the manual option.
    ''' </summary>
    Private mSelectedBPGUID As String

    ''' <summary>
    ''' Shared by ctlTreeView_ItemSelected and CreateExternalReference, which run the MAIN query
    ''' before looking up entities by GUID.
    ''' </summary>
    Private mQuery As Query
    ''' <summary>
    ''' Tree node last selected; CreateExternalReference replays this selection to refresh the
    ''' views.
    ''' </summary>
    Private mItem As NodeLib.INode
    ''' <summary>
    ''' External string keys parallel to cbProductbankBP. The key at index i + 1 belongs to combo
    ''' index i, index 0 is unused, and a missing key is "".
    ''' </summary>
    Private mProductBankKeys() As String
    ''' <summary>
    ''' Same layout for cbProjectBP, where index 1 holds "" for the create-new row, so the first
    ''' real key sits at index 2.
    ''' </summary>
    Private mProjectKeys() As String
#End Region
#Region "Constants"
    ''' <summary>
    ''' Same values as the image indexes passed literally in BuildElementList: 1 for unlinked CAD
    ''' elements, 2 for links whose element was deleted.
    ''' </summary>
    Private Const IMAGE_ADT As Short = 1
    Private Const IMAGE_DELETED As Short = 2
#End Region

    ''' <summary>
    ''' Raised by the close button, and by UpdateData when no rows remain, so the host can hide the
    ''' control.
    ''' </summary>
    Public Event CloseExternalReferences(ByVal Sender As Object, ByVal e As System.EventArgs)

#Region "Properties"
    Public Property XMLExternalLocation() As Collection
        Get
            Return mXMLExternalLocations
        End Get
        Set(ByVal Value As Collection)
            mXMLExternalLocations = Value
        End Set
    End Property
    Public WriteOnly Property Location_Renamed() As Velvotro.Location
        Set(ByVal Value As Velvotro.Location)
            mLocation = Desktop.DefaultInstance.Locations.Item(1)
        End Set
    End Property
    Public Property ExtID() As String
        Get
            Return mExtID
        End Get
        Set(ByVal Value As String)
            mExtID = Value
        End Set
    End Property
    Public Property FriendlyName() As String
        Get
            Return mFriendlyName
        End Get
        Set(ByVal Value As String)
            mFriendlyName = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return mFileName
        End Get
        Set(ByVal Value As String)
            mFileName = Value
        End Set
    End Property
    Private Property SelectedXMLExternalLocation() As Integer
        Get
            Return mSelectedXMLExternalLocation
        End Get
        Set(ByVal Value As Integer)
            mSelectedXMLExternalLocation = Value
        End Set
    End Property
    ''' <summary>
    ''' Toggles every direct child control. When disabling, the caption gets a red message and is
    ''' re-enabled so it stays readable while everything else is greyed out.
    ''' </summary>
    Public WriteOnly Property ControlEnabled() As Boolean
        Set(ByVal Value As Boolean)
            Dim lCtl As Control

            For Each lCtl In Me.Controls
                lCtl.Enabled = Value
            Next
            If Value = False Then
                Me.lblVelvotroCaption.Text = My.Resources.ResourceManager.GetString("str" & 428)
                Me.lblVelvotroCaption.ForeColor = System.Drawing.Color.Red
                Me.lblVelvotroCaption.Enabled = True
            Else
                Me.lblVelvotroCaption.Text = My.Resources.ResourceManager.GetString("str" & 429)
                Me.lblVelvotroCaption.ForeColor = System.Drawing.Color.Black
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Hands the root node to the embedded tree view and hides its search panel.
    ''' </summary>
    Public Sub SetDesktop(ByVal refItem As NodeLib.INode)

        Me.ctlTreeView.SetDesktop(refItem, False)
        Me.ctlTreeView.HideSearchPanel = True

    End Sub

    ''' <summary>
    ''' Rebuilds the CAD element list from scratch for every XML location, then refreshes the
    ''' right-hand side through UpdateData. Each row carries its location index in subitem 1 and its
    ''' ExtID in Tag.
    ''' </summary>
    Public Sub BuildElementList()
        Dim mNodes As MSXML2.IXMLDOMNodeList
        Dim mItem As System.Windows.Forms.ListViewItem
        Dim strName As String
        Dim i As Object
        Dim k As Object
        Dim j As Integer

        Me.lvCADElements.Items.Clear()

        ' k runs from 1 to Count because the Collection is 1-based, and its value becomes the
        ' row's location index.
        For k = 1 To mXMLExternalLocations.Count
            ' First pass: definitions that have occurrences but no VelvotroID, meaning CAD
            ' elements not yet linked.
            mNodes = mLocation.BuildUnreferencedElementList(mXMLExternalLocations.Item(k), "BuildingPartDefinition", "Occurrences/Occurrence and not(VelvotroID)", "")
            For i = 0 To mNodes.length - 1
                ' A definition without a FriendlyName node gets an empty row text.
                strName = ""
                If mNodes.item(i).selectNodes("FriendlyName").length > 0 Then
                    strName = strName & mNodes.item(i).selectNodes("FriendlyName").item(0).text
                End If
                mItem = Me.lvCADElements.Items.Add(strName, 1)

                ' A new ListViewItem has only one subitem (its own text), so the insert branch
                ' runs on first fill and index 1 ends up holding the location.
                If mItem.SubItems.Count > 1 Then
                    mItem.SubItems(1).Text = k
                Else
                    mItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, CStr(k)))
                End If

                ' Subitem 2 collects each occurrence FileName followed by "*". For example,
                ' occurrences in "a.dwg" and "b.dwg" give "a.dwg*b.dwg*", which is later stored on
                ' the entity as PROP_EXTERNALLOCATION.
                For j = 0 To mNodes.item(i).selectNodes("Occurrences//Occurrence").length - 1
                    If mItem.SubItems.Count > 2 Then
                        mItem.SubItems(2).Text = mItem.SubItems(2).Text & mNodes.item(i).selectNodes("Occurrences//Occurrence").item(j).selectSingleNode("FileName").nodeTypedValue & "*"
                    Else
                        mItem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, mNodes.item(i).selectNodes("Occurrences//Occurrence").item(j).selectSingleNode("FileName").nodeTypedValue & "*"))
                    End If
                Next
                ' Tag holds the bare ExtID for linkable rows.
                mItem.Tag = (mNodes.item(i).selectNodes("ExtID").item(0).text)
                ' Reselects the row whose ExtID was focused before the rebuild.
                If mItem.Tag = ExtID Then mItem.Selected = True
            Next
            ' Second pass: definitions with a VelvotroID but no occurrences, meaning the CAD
            ' element was deleted while its link remained.
            mNodes = mLocation.BuildUnreferencedElementList(mXMLExternalLocations.Item(k), "BuildingPartDefinition", "not(Occurrences/Occurrence) and VelvotroID", "")
            For i = 0 To mNodes.length - 1
                strName = ""
                If mNodes.item(i).selectNodes("FriendlyName").length > 0 Then
                    strName = strName & mNodes.item(i).selectNodes("FriendlyName").item(0).text
                End If
                mItem = Me.lvCADElements.Items.Add(strName, 2)

                If mItem.SubItems.Count > 1 Then
                    mItem.SubItems(1).Text = k
                Else
                    mItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, CStr(k)))
                End If

                ' The "*" prefix marks the row as a stale link; UpdateData tests for it and strips
                ' it before looking up the VelvotroID. These rows get no subitem 2.
                mItem.Tag = ("*" & (mNodes.item(i).selectNodes("ExtID").item(0).text))
            Next
        Next

        ' When rows exist, the first one gets focus so UpdateData has something to read. When
        ' there are none, the three source options are disabled and UpdateData raises the close
        ' event.
        If Me.lvCADElements.Items.Count > 0 Then
            Me.lvCADElements.FocusedItem = Me.lvCADElements.Items.Item(0)
        Else
            Me.optProject.Enabled = False
            Me.optProductBank.Enabled = False
            Me.optManual.Enabled = False
        End If

        UpdateData()
    End Sub

    Private Sub btnCreateReference_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCreateReference.Click
        ' The button is disabled during the work; UpdateData re-enables it only when the rebuilt
        ' list has a linkable row focused.
        If Me.lvCADElements.Items.Count > 0 Then
            Me.btnCreateReference.Enabled = False
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            CreateExternalReference()
            ' The rebuild drops the newly linked element, because the list shows only elements
            ' without a VelvotroID.
            BuildElementList()
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Picking a product-bank entry checks its option. This handler also fires when
    ''' SelectBuildingPart sets SelectedIndex from code.
    ''' </summary>
    Private Sub cbProductbankBP_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbProductbankBP.SelectedIndexChanged
        Me.optProductBank.Checked = True
    End Sub

    ''' <summary>
    ''' Picking a project entry checks its option. This handler also fires when SelectBuildingPart
    ''' sets SelectedIndex from code.
    ''' </summary>
    Private Sub cbProjectBP_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbProjectBP.SelectedIndexChanged
        Me.optProject.Checked = True
    End Sub
    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        RaiseEvent CloseExternalReferences(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Picking an item in the main view switches to the manual option and remembers the item's key
    ''' as the entity GUID.
    ''' </summary>
    Private Sub ctlMainView_ItemSelected(ByVal Sender As Object, ByVal e As ObvaFen.ctlView.ItemSelectedEventArgs) Handles ctlMainView.ItemSelected
        Dim mSelectedItem As NodeLib.INode

        mSelectedItem = e.refItem
        optManual.Checked = True
        mSelectedBPGUID = mSelectedItem.Key


    End Sub

    ''' <summary>
    ''' Shows the picked node in the main view. For a project, it also runs the project's MAIN query
    ''' so that CreateExternalReference can find the manually picked entity in ResultEntities.
    ''' </summary>
    Private Sub ctlTreeView_ItemSelected(ByVal Sender As Object, ByVal e As ObvaFen.ctlTreeView.ItemSelectedEventArgs, ByVal filter As ObvaFen.ctlFolders.ShowNodeFilter) Handles ctlTreeView.ItemSelected
        Dim mItem As NodeLib.INode
        mItem = e.refItem

        Me.ctlMainView.RootItem(Nothing, Nothing) = mItem

        If TypeOf mItem Is Velvotro.Project Then
            mSelectedManualProject = mItem
            mQuery = mSelectedManualProject.QueryObject("MAIN")
            mQuery.Initialize(False, True, Nothing, False)
            mQuery.Search()
        End If

        Me.mItem = mItem

    End Sub

    Private Sub lvCADElements_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvCADElements.Click
        UpdateData()
    End Sub

    ''' <summary>
    ''' Copies the focused row into the properties, rebuilds the building-part combos for that row's
    ''' location, then either handles a stale link or preselects a target.
    ''' SelectedXMLExternalLocation must be set before BuildProjectBuildingParts reads it, and that
    ''' call must set mSelectedProject before the stale-link branch uses it.
    ''' </summary>
    Private Sub UpdateData()
        ' All three options start enabled; the stale-link branch below disables them again.
        Me.optProductBank.Enabled = True
        Me.optProject.Enabled = True
        Me.optManual.Enabled = True

        If Me.lvCADElements.FocusedItem IsNot Nothing Then
            Me.lblBPName.Text = Me.lvCADElements.FocusedItem.Text
            Me.FriendlyName = Me.lvCADElements.FocusedItem.Text

            Me.FileName = Me.lvCADElements.FocusedItem.ToolTipText
            ' Subitem 1 holds the location index that BuildElementList wrote.
            Me.SelectedXMLExternalLocation = CShort(Me.lvCADElements.FocusedItem.SubItems(1).Text)

            Me.ExtID = Me.lvCADElements.FocusedItem.Tag

            BuildProjectBuildingParts()
            ' A stale link can only be removed, not linked, so the options and the create button
            ' are disabled.
            If VB.Left(Me.ExtID, 1) = "*" Then
                Me.optProductBank.Enabled = False
                Me.optProject.Enabled = False
                Me.optManual.Enabled = False
                Me.btnCreateReference.Enabled = False
                Dim lResponse As MsgBoxResult
                Dim strEntityGUID As String

                ' Right(ExtID, Len - 1) strips the marker, so "*E17" becomes "E17". That ID is
                ' looked up in the row's XML location to get the linked entity's GUID.
                strEntityGUID = mLocation.GetVelvotroID(mXMLExternalLocations.Item(Me.SelectedXMLExternalLocation), Microsoft.VisualBasic.Right(Me.ExtID, Len(Me.ExtID) - 1))
                lResponse = MsgBox("Referencen til """ & mSelectedProject.QueryObject("MAIN").ResultEntities.Item(strEntityGUID).EntityName & """ er blevet slettet." & vbCrLf & vbCrLf & "Vil du også slette selve bygningsdelen i Velvotro?", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2, "CAD reference slettet")
                ' No removes only the link through DeleteReference; Yes deletes the entity itself.
                ' Both rebuild the list, which calls UpdateData again for the newly focused row.
                If lResponse = MsgBoxResult.No Then
                    DeleteReference(mXMLExternalLocations.Item(Me.SelectedXMLExternalLocation), Microsoft.VisualBasic.Right(Me.ExtID, Len(Me.ExtID) - 1), strEntityGUID)
                    BuildElementList()
                ElseIf lResponse = MsgBoxResult.Yes Then
                    DeleteBuildingPart(mXMLExternalLocations.Item(Me.SelectedXMLExternalLocation), strEntityGUID)
                    BuildElementList()
                End If
            Else
                ' SelectBuildingPart sets SelectedIndex, which fires the combo handlers that check
                ' an option; the explicit assignments here override whatever those handlers chose.
                Dim bProjectMatch As Boolean = SelectBuildingPart(Me.lvCADElements.FocusedItem.Text, Me.cbProjectBP, mProjectKeys)
                If bProjectMatch = True Then
                    Me.optProject.Checked = True
                Else
                    Me.optManual.Checked = True
                End If

                ' This call runs second, so a product bank match wins; otherwise a project match
                ' keeps the project option checked.
                If SelectBuildingPart(Me.lvCADElements.FocusedItem.Text, Me.cbProductbankBP, mProductBankKeys) = True Then
                    Me.optProductBank.Checked = True
                ElseIf bProjectMatch = True Then
                    Me.optProject.Checked = True
                Else
                    Me.optManual.Checked = True
                End If

                Me.btnCreateReference.Enabled = True
            End If

        Else
            Me.btnCreateReference.Enabled = False
        End If

        ' This also runs after the rebuilds above, so resolving the last stale link closes the
        ' control.
        If lvCADElements.Items.Count = 0 Then
            RaiseEvent CloseExternalReferences(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Finds the project whose PROP_EXTERNALXMLLOCATION equals the focused row's location. It fills
    ''' cbProjectBP from that project and cbProductbankBP from the project named by its
    ''' PROP_REPPROJECTGUID, keeping the GUID collections and key arrays aligned with the combo
    ''' indexes. Each source query runs with draft and OK statuses so its ResultEntities can resolve
    ''' the GUIDs from the data reader.
    ''' </summary>
    Private Sub BuildProjectBuildingParts()
        Dim lDatabases As Databases
        Dim lDatabase As Database
        Dim i As Integer
        Dim lExternalXMLLocationStr As String
        Dim lDataReader As DbDataReader
        Dim strProjectGUID As String
        Dim x As Integer
        Dim lIndex As Integer
        Dim mEntity As Velvotro.Entity
        Dim mQuery As Velvotro.Query
        Dim lProductBank As Database

        lDatabases = Me.mLocation.Desktop.ConnectedDatabases
        ' The collections are emptied by removing item 1 until Count reaches 0.
        Do While mEntityGUIDs.Count > 0
            mEntityGUIDs.Remove(1)
        Loop

        ' This placeholder aligns mEntityGUIDs with the create-new row at combo index 0.
        mEntityGUIDs.Add("<CreateNewEntity>", Nothing, Nothing, Nothing)

        ' Opsamle mulige bygningsdele.
        Me.cbProjectBP.Items.Clear()
        Me.cbProjectBP.Items.Add("<Opret ny bygningsdel>")

        Me.cbProductbankBP.Items.Clear()
        Do While mPBEntityGUIDs.Count > 0
            mPBEntityGUIDs.Remove(1)
        Loop

        ' Resetting here means a location with no matching project still leaves key index 1 as ""
        ' for the create-new row.
        ReDim mProjectKeys(1)
        mProjectKeys(1) = ""

        ' Every database and project is scanned; when several projects match, each one overwrites
        ' mSelectedProject, so the last match is kept.
        For i = 1 To lDatabases.Count
            lDatabase = lDatabases.Item(i)
            For x = 1 To lDatabase.Projects.Count
                ' Projects without the property, or with the property empty, are skipped.
                If lDatabase.Projects.Item(x).Properties.Item("PROP_EXTERNALXMLLOCATION") IsNot Nothing Then
                    If Not lDatabase.Projects.Item(x).Properties.Item("PROP_EXTERNALXMLLOCATION").IsEmpty Then
                        lExternalXMLLocationStr = lDatabase.Projects.Item(x).Properties.Item("PROP_EXTERNALXMLLOCATION").ValueText
                        If lExternalXMLLocationStr = XMLExternalLocation(Me.SelectedXMLExternalLocation) Then
                            strProjectGUID = lDatabase.Projects.Item(x).EntityGUID
                            mSelectedProject = lDatabase.Projects.Item(x)
                            Me.lblProject.Text = mSelectedProject.ProjectName
                            Me.lblCopyToProject.Text = mSelectedProject.ProjectName
                            Me.lblCopyToProject2.Text = mSelectedProject.ProjectName
                            If Not mSelectedProject.Properties.Item("PROP_REPPROJECTGUID").IsEmpty Then
                                ' lProductBank comes back ByRef as the database that holds the
                                ' product bank, which the reader query below needs.
                                mSelectedProductBank = FindProductBank(lDatabases, Me.mSelectedProject.Properties.Item("PROP_REPPROJECTGUID").ValueText, lProductBank)
                                If mSelectedProductBank IsNot Nothing Then
                                    Me.lblProductBank.Text = mSelectedProductBank.ProjectName
                                    lDataReader = mLocation.BuildProjectBuildingParts(lProductBank, Me.mSelectedProject.Properties.Item("PROP_REPPROJECTGUID").ValueText, "", "", "", "", "ET_BUILDINGPART")
                                    mQuery = mSelectedProductBank.QueryObject("MAIN")
                                    mQuery.Initialize(False, True, Nothing, False)
                                    mQuery.StatusTypes.Add(mSelectedProductBank.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
                                    mQuery.StatusTypes.Add(mSelectedProductBank.DataBase.RegistryNodes.Item("STATUS_OK"))
                                    mQuery.Search()
                                    ' Product-bank rows start at combo index 0: row n is inserted
                                    ' at n - 1, added as mPBEntityGUIDs item n and keyed at
                                    ' mProductBankKeys(n).
                                    lIndex = 1
                                    If lDataReader IsNot Nothing Then
                                        ' ReDim Preserve on each row grows the array by one, so
                                        ' its upper bound tracks the number of combo entries.
                                        ReDim mProductBankKeys(lIndex)
                                        While lDataReader.Read()
                                            mPBEntityGUIDs.Add(lDataReader("EntityGUID"))
                                            Me.cbProductbankBP.Items.Insert(lIndex - 1, lDataReader("EntityName"))

                                            mEntity = mSelectedProductBank.QueryObject("MAIN").ResultEntities.Item(lDataReader("EntityGUID"))
                                            ReDim Preserve mProductBankKeys(lIndex)
                                            mProductBankKeys(lIndex) = ""
                                            ' An entity without a non-empty PROP_EXTERNALSTRINGKEY
                                            ' keeps "", which SelectBuildingPart skips in its key
                                            ' pass.
                                            If mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY") IsNot Nothing Then
                                                If mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY").Value <> "" Then
                                                    mProductBankKeys(lIndex) = mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY").Value
                                                End If
                                            End If
                                            lIndex += 1
                                        End While
                                        lDataReader.Close()
                                    End If
                                End If
                                ' Whether the product-bank controls are enabled depends only on
                                ' whether PROP_REPPROJECTGUID is set.
                                EnableProductBank(True)
                            Else
                                EnableProductBank(False)
                            End If

                            ' Building parts of the matched project itself.
                            lDataReader = mLocation.BuildProjectBuildingParts(lDatabase, strProjectGUID, "", "", "", "", "ET_BUILDINGPART")
                            mQuery = mSelectedProject.QueryObject("MAIN")
                            mQuery.Initialize(False, True, Nothing, False)
                            mQuery.StatusTypes.Add(mSelectedProject.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
                            mQuery.StatusTypes.Add(mSelectedProject.DataBase.RegistryNodes.Item("STATUS_OK"))
                            mQuery.Search()
                            ' Starting at 2 puts row n at combo index n - 1, after the create-new
                            ' row, matching mEntityGUIDs item n and mProjectKeys(n). For example,
                            ' the first row goes to combo index 1, GUID item 2 and key index 2.
                            lIndex = 2
                            If lDataReader IsNot Nothing Then
                                ' ReDim without Preserve resets index 1 to Nothing, which VB
                                ' compares equal to "", so the create-new row still has no key.
                                ReDim mProjectKeys(lIndex)
                                While lDataReader.Read()
                                    mEntityGUIDs.Add(lDataReader("EntityGUID"))
                                    Me.cbProjectBP.Items.Insert(lIndex - 1, lDataReader("EntityName"))

                                    mEntity = mSelectedProject.QueryObject("MAIN").ResultEntities.Item(lDataReader("EntityGUID"))

                                    ReDim Preserve mProjectKeys(lIndex)
                                    mProjectKeys(lIndex) = ""
                                    If mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY") IsNot Nothing Then
                                        If mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY").Value <> "" Then
                                            mProjectKeys(lIndex) = mEntity.Properties.Item("PROP_EXTERNALSTRINGKEY").Value
                                        End If
                                    End If
                                    lIndex += 1
                                End While
                                lDataReader.Close()
                            End If
                        End If
                    End If
                End If
            Next
        Next


    End Sub

    ''' <summary>
    ''' Unlinks one ExtID from a building part: the VelvotroID is dropped from the XML and the ExtID
    ''' is removed from PROP_EXTERNALREFERENCE. This happens only when the entity still has
    ''' references and the ExtID no longer exists in the XML location.
    ''' </summary>
    Private Sub DeleteReference(ByVal strExternalXMLLocation As String, ByVal strExtID As String, ByVal strEntityGUID As String)
        Dim mEntity As Velvotro.Entity
        Dim mQuery As Velvotro.Query
        ' A fresh search is needed so the entity can be found in ResultEntities by GUID.
        mQuery = Me.mSelectedProject.QueryObject("MAIN")
        mQuery.Initialize(False, True, Nothing, False)
        mQuery.StatusTypes.Add(Me.mSelectedProject.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
        mQuery.StatusTypes.Add(Me.mSelectedProject.DataBase.RegistryNodes.Item("STATUS_OK"))
        mQuery.Search()

        mEntity = mSelectedProject.QueryObject("MAIN").ResultEntities.Item(strEntityGUID)

        If mEntity IsNot Nothing Then

            If VarType(mEntity.Properties.Item("PROP_EXTERNALREFERENCE").Value) <> vbNull Then    'Hvis bygningsdelen har andre referencer skal de slettes
                If mLocation.ExistsExtID(strExternalXMLLocation, strExtID) = False Then
                    mLocation.DeleteVelvotroID(strExternalXMLLocation, strExtID)
                    ' Removal from the star list works like this: "A*B*C*" minus "B" becomes
                    ' "*A*B*C*", then "*A*C*", then "A*C*" once Mid drops the leading star. The
                    ' added leading star lets the first ID match and stops "B" from matching
                    ' inside "AB".
                    mEntity.Properties.Item("PROP_EXTERNALREFERENCE").Value = Mid(Replace("*" & mEntity.Properties.Item("PROP_EXTERNALREFERENCE").Value, "*" & strExtID & "*", "*"), 2)
                    ' PROP_EXTERNALLOCATION is cleared as a whole rather than per file.
                    mEntity.Properties.Item("PROP_EXTERNALLOCATION").Value = ""
                    mEntity.Save()
                End If
            End If
        End If

        mQuery = Nothing
        mEntity = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the linked entity from mSelectedProject after refreshing the MAIN query; a GUID that
    ''' is missing from the results leaves everything unchanged.
    ''' </summary>
    Private Sub DeleteBuildingPart(ByVal strExternalXMLLocation As String, ByVal strEntityGUID As String)
        Dim mEntity As Velvotro.Entity
        Dim mQuery As Velvotro.Query
        mQuery = Me.mSelectedProject.QueryObject("MAIN")
        mQuery.Initialize(False, True, Nothing, False)
        mQuery.StatusTypes.Add(Me.mSelectedProject.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
        mQuery.StatusTypes.Add(Me.mSelectedProject.DataBase.RegistryNodes.Item("STATUS_OK"))
        mQuery.Search()

        mEntity = Me.mSelectedProject.QueryObject("MAIN").ResultEntities.Item(strEntityGUID)

        If mEntity IsNot Nothing Then
            mEntity.Delete()
        End If

        mQuery = Nothing
        mEntity = Nothing
    End Sub

    ''' <summary>
    ''' Returns the project whose EntityGUID equals strProjectGUID, searching the databases in
    ''' order, and sets Database to the database it came from. With no match, the function returns
    ''' Nothing and Database is left as the last database examined.
    ''' </summary>
    Private Function FindProductBank(ByVal Databases As Databases, ByVal strProjectGUID As Object, ByRef Database As Object) As Project

        For y As Object = 1 To Databases.Count
            Database = Databases.Item(y)
            For z As Integer = 1 To Database.Projects.Count
                If Database.Projects.Item(z).EntityGUID = strProjectGUID Then
                    Return Database.Projects.Item(z)
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Resolves the target entity from the checked option, links the focused CAD row to it and
    ''' writes the link back to the XML. Project with index 0 creates a new building part, while
    ''' project with any other index reuses an existing one. Product bank and manual clone their
    ''' source into mSelectedProject, so the saved entity always lives in the selected project.
    ''' </summary>
    Private Sub CreateExternalReference()
        Dim lEntity As Entity
        Dim strEntityGUID As String

        If Me.optProject.Checked = True Then
            If Me.cbProjectBP.SelectedIndex = 0 Then
                lEntity = Me.mSelectedProject.CreateRootEntity("ET_BUILDINGPART")

                strEntityGUID = lEntity.EntityGUID

                lEntity.Properties.Item("PROP_NAME").Value = Me.lvCADElements.FocusedItem.Text
                lEntity.CreateChild("RL_WORKDESCR", Nothing)

            Else
                ' Adding 1 to the combo index skips the placeholder item in mEntityGUIDs.
                strEntityGUID = Me.mEntityGUIDs(Me.cbProjectBP.SelectedIndex + 1)

                mQuery = Me.mSelectedProject.QueryObject("MAIN")
                mQuery.Initialize(False, True, Nothing, False)
                mQuery.StatusTypes.Add(Me.mSelectedProject.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
                mQuery.StatusTypes.Add(Me.mSelectedProject.DataBase.RegistryNodes.Item("STATUS_OK"))
                mQuery.Search()

                lEntity = Me.mSelectedProject.QueryObject("MAIN").ResultEntities.Item(strEntityGUID)
            End If

        ElseIf Me.optProductBank.Checked = True Then
            ' Product-bank GUIDs have no placeholder; here the + 1 only converts to the 1-based
            ' Collection.
            strEntityGUID = Me.mPBEntityGUIDs(Me.cbProductbankBP.SelectedIndex + 1)

            mQuery = Me.mSelectedProductBank.QueryObject("MAIN")
            mQuery.Initialize(False, True, Nothing, False)
            mQuery.StatusTypes.Add(Me.mSelectedProductBank.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
            mQuery.StatusTypes.Add(Me.mSelectedProductBank.DataBase.RegistryNodes.Item("STATUS_OK"))
            mQuery.Search()

            ' The clone's GUID replaces the source GUID, so the VelvotroID written below points
            ' into the project; the clone's name comes from the combo text.
            lEntity = Me.mSelectedProductBank.QueryObject("MAIN").ResultEntities.Item(strEntityGUID).Clone(Me.mSelectedProject).ClonedEntity
            lEntity.Properties.Item("PROP_NAME").Value = GetItemString(Me.cbProductbankBP, Me.cbProductbankBP.SelectedIndex)
            strEntityGUID = lEntity.EntityGUID

        ElseIf Me.optManual.Checked = True Then
            strEntityGUID = mSelectedBPGUID

            If mSelectedManualProject IsNot Nothing Then
                mQuery = mSelectedManualProject.QueryObject("MAIN")
                mQuery.Initialize(False, True, Nothing, False)
                mQuery.StatusTypes.Add(mSelectedManualProject.DataBase.RegistryNodes.Item("STATUS_DRAFT"))
                mQuery.StatusTypes.Add(mSelectedManualProject.DataBase.RegistryNodes.Item("STATUS_OK"))
                mQuery.Search()
                ' A missing entity exits silently, and a non-building-part shows a message and
                ' exits, so in both cases nothing is written.
                If mSelectedManualProject.QueryObject("MAIN").ResultEntities.Item(strEntityGUID) IsNot Nothing Then
                    If TypeOf (mSelectedManualProject.QueryObject("MAIN").ResultEntities.Item(strEntityGUID)) Is Velvotro.BuildingPart Then
                        lEntity = mSelectedManualProject.QueryObject("MAIN").ResultEntities.Item(strEntityGUID).Clone(Me.mSelectedProject).ClonedEntity
                        strEntityGUID = lEntity.EntityGUID
                    Else
                        MsgBox("Der kan kun knyttes referencer til bygningsdele. Vælg derfor en bygningsdel fra listen", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                MsgBox("Der kan kun knyttes referencer til bygningsdele. Vælg derfor en bygningsdel fra listen", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Dim strExtID As String
        ' Tag holds the ExtID without the marker, because the button is disabled while a stale row
        ' is focused.
        strExtID = Me.lvCADElements.FocusedItem.Tag

        ' PROP_EXTERNALREFERENCE gets the ExtID and PROP_EXTERNALLOCATION gets the row's file
        ' list; each is merged into its existing star list without duplicates.
        AddExternalReference(lEntity, "PROP_EXTERNALREFERENCE", Me.lvCADElements.FocusedItem.Tag)
        AddExternalReference(lEntity, "PROP_EXTERNALLOCATION", Me.lvCADElements.FocusedItem.SubItems(2).Text)
        ' The entity is saved before its VelvotroID is written into the external XML.
        lEntity.Save()
        ' Records the database server, database name and file, the project and the entity GUID
        ' under the ExtID in the selected XML location.
        mLocation.InsertVelvotroID(XMLExternalLocation.Item(mSelectedXMLExternalLocation), strExtID, mSelectedProject.DataBase.ServerName, mSelectedProject.DataBase.DatabaseName, mSelectedProject.DataBase.FileName, mSelectedProject.ProjectGUID, mSelectedProject.ProjectName, strEntityGUID, Me.lvCADElements.FocusedItem.Text)

        ' Replays the last tree selection to rerun the manual project's query and refresh the main
        ' view.
        ctlTreeView_ItemSelected(Me.ctlTreeView, New ctlTreeView.ItemSelectedEventArgs(mItem), Nothing)

    End Sub

    ''' <summary>
    ''' Merges a star-delimited reference into a property. A value with no "*" gets one appended,
    ''' and a Null property is set outright. Otherwise each piece is appended only if "*" &amp;
    ''' value does not already contain "*piece*". For example, existing "A*" with reference "A*B*"
    ''' gives the pieces "A" (skipped) and "B", so the result is "A*B*".
    ''' </summary>
    Private Sub AddExternalReference(ByRef mEntity As Velvotro.Entity, ByVal strPropertyTagCode As String, ByVal strReference As String)
        Dim lCounter As Integer
        If InStr(1, strReference, "*", CompareMethod.Text) = 0 Then
            strReference = strReference & "*"
        End If

        If VarType(mEntity.Properties.Item(strPropertyTagCode).Value) = vbNull Then
            mEntity.Properties.Item(strPropertyTagCode).Value = strReference
        Else
            lCounter = 1
            Dim lStarPosition As Integer
            lStarPosition = InStr(1, strReference, "*", CompareMethod.Text)

            ' lCounter marks the start of the current piece and lStarPosition its closing "*"; Mid
            ' takes the text between them.
            Do While lStarPosition > 0
                ' The comparison uses text mode, so pieces that differ only in case count as
                ' duplicates.
                If InStr(1, "*" & mEntity.Properties.Item(strPropertyTagCode).Value, "*" & Mid(strReference, lCounter, lStarPosition - lCounter) & "*", CompareMethod.Text) = 0 Then
                    mEntity.Properties.Item(strPropertyTagCode).Value = mEntity.Properties.Item(strPropertyTagCode).Value & Mid(strReference, lCounter, lStarPosition - lCounter) & "*"
                End If
                lCounter = lStarPosition + 1
                lStarPosition = InStr(lCounter, strReference, "*", CompareMethod.Text)
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Deletes every occurrence of strReference &amp; "*" from the property; for example, "A*B*"
    ''' minus "A" gives "B*". Nothing changes when the reference is not found.
    ''' </summary>
    Private Sub RemoveExternalReference(ByRef mEntity As Velvotro.Entity, ByVal strPropertyTagCode As String, ByVal strReference As String)
        If InStr(1, mEntity.Properties.Item(strPropertyTagCode).Value, strReference, CompareMethod.Text) > 0 Then
            mEntity.Properties.Item(strPropertyTagCode).Value = Replace(mEntity.Properties.Item(strPropertyTagCode).Value, strReference & "*", "", 1, -1, CompareMethod.Text)
        End If
    End Sub

    ''' <summary>
    ''' Preselects a combo entry for a CAD name and reports whether one matched. The first pass
    ''' matches by external string key: the key at index x + 1 must be non-empty and contained in
    ''' the name, as with name "Wall EXT 200" and key "EXT". The second pass matches names by
    ''' containment. Every miss resets the combo to index 0, so with no match the first entry stays
    ''' selected, and an empty combo returns False untouched.
    ''' </summary>
    Private Function SelectBuildingPart(ByVal strCADName As Object, ByRef cbCombo As System.Windows.Forms.ComboBox, ByRef ExternalStringKeys() As String) As Boolean
        Dim x As Integer

        For x = 0 To cbCombo.Items.Count - 1
            If InStr(1, strCADName, ExternalStringKeys(x + 1), CompareMethod.Text) > 0 And Not ExternalStringKeys(x + 1) = "" Then
                cbCombo.SelectedIndex = x
                Return True
            Else
                cbCombo.SelectedIndex = 0
            End If
        Next
        For x = 0 To cbCombo.Items.Count - 1
            ' Containment is tested both ways, so "Wall" matches "Wall 200" and the reverse; the
            ' comparisons ignore case.
            If InStr(1, strCADName, GetItemString(cbCombo, x), CompareMethod.Text) > 0 Or InStr(1, GetItemString(cbCombo, x), strCADName, CompareMethod.Text) > 0 Then
                cbCombo.SelectedIndex = x
                Return True
            Else
                cbCombo.SelectedIndex = 0
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Greys out or enables the product-bank option, its combo and its labels together, including
    ''' the copy-to-project label.
    ''' </summary>
    Private Sub EnableProductBank(ByVal bEnabled As Boolean)
        Me.lblProductBank.Enabled = bEnabled
        Me.lblCopyToProject.Enabled = bEnabled
        Me.lblProduktBankLabel.Enabled = bEnabled
        Me.lblBPLabel.Enabled = bEnabled
        Me.optProductBank.Enabled = bEnabled
        Me.cbProductbankBP.Enabled = bEnabled
    End Sub
End Class
