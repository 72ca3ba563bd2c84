''' <summary>
''' Lists the kinds of item that can be created under a chosen tree node, fills a large-icon list
''' view and reports choices through two events. SetItem first lifts an ordinary entity to its
''' project or database, then picks which entity-type keys to offer for a location, a connected
''' database or a project, and selects the first entry. Selecting an entry raises NewItemSelected
''' with its key and caption, and double-clicking raises NewItemCreate so the host can create the
''' focused kind, read back through SelectedItemKey. Icons are indices into the large image list
''' attached in the initialize routine.
''' </summary>
Friend Class ctlNewList
	Inherits System.Windows.Forms.UserControl
	
	Public Event NewItemSelected(ByVal Sender As Object, ByVal e As NewItemSelectedEventArgs)
	Public Event NewItemCreate(ByVal Sender As Object, ByVal e As System.EventArgs)
	
	Public ReadOnly Property SelectedItemKey() As String
		Get
			' Reads the focused item, which SetItem sets to the first entry; with none the key is
			' empty, and lv_DoubleClick treats that as nothing to create.
			If Not lv.FocusedItem Is Nothing Then
                SelectedItemKey = lv.FocusedItem.Name
			Else
				SelectedItemKey = ""
			End If
		End Get
	End Property
	
	Private Sub lv_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv.DoubleClick
		If Len(SelectedItemKey) > 0 Then
			RaiseEvent NewItemCreate(Me, Nothing)
		End If
	End Sub
	
    Private Sub lv_ItemClick(ByVal sender As Object, ByVal args As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lv.ItemSelectionChanged
        ' ItemSelectionChanged also fires for the item losing selection, and only the newly
        ' selected one is reported.
        If args.IsSelected Then
            RaiseEvent NewItemSelected(Me, New NewItemSelectedEventArgs(args.Item.Name, args.Item.Text))
        End If
    End Sub
	
	Sub SetItem(ByVal refItem As NodeLib.INode)
        lv.Items.Clear()

        ' An entity that is neither a database nor a project is replaced by its project, or by its
        ' database when it has none, e.g. an item inside a project offers the project's ten entity
        ' types.
        If TypeOf refItem Is Velvotro.Entity And TypeOf refItem Is Velvotro.Database = False And TypeOf refItem Is Velvotro.Project = False Then
            With DirectCast(refItem, Velvotro.Entity)
                If .Project Is Nothing Then
                    refItem = .DataBase
                Else
                    refItem = .Project
                End If
            End With
        End If

        Dim objDataBase As Velvotro.Database = MACRO_ITEMDATABASE(refItem)

        If TypeOf refItem Is Velvotro.Location Then
            With DirectCast(refItem, Velvotro.Location)
                ' Only a local location offers the two database kinds, and a remote one leaves the
                ' list empty.
                If .IsRemote = False Then
                    AddItem("ET_DATABASESQL7", NOAMP("SQL server " & My.Resources.ResourceManager.GetString("str" & CStr(115))), modControls.enmNodeIcons.viSqlServer)
                    AddItem("ET_DATABASEJET4", NOAMP("Access " & My.Resources.ResourceManager.GetString("str" & CStr(115))), modControls.enmNodeIcons.viVelvotroFile)
                End If
            End With
        ElseIf TypeOf refItem Is Velvotro.Database Then
            ' A disconnected database gets no entries, since its registry nodes supply the
            ' captions.
            If objDataBase.Connected Then
                AddItem("PT_PROJECT", objDataBase.RegistryNodes.Item("PT_PROJECT").NodeName, modControls.enmNodeIcons.viProjectPrivate)
                AddItem("PT_PRODUCTBANK", objDataBase.RegistryNodes.Item("PT_PRODUCTBANK").NodeName, modControls.enmNodeIcons.viProductBankPrivate)
            End If
        ElseIf TypeOf refItem Is Velvotro.Project Then
            ' Each caption comes from the database's registry node stored under the same key as
            ' the entry.
            AddItem("ET_VARIABLEYDELSER", objDataBase.RegistryNodes.Item("ET_VARIABLEYDELSER").NodeName, modControls.enmNodeIcons.viComponent)
            AddItem("ET_TILLAEGFRADRAG", objDataBase.RegistryNodes.Item("ET_TILLAEGFRADRAG").NodeName, modControls.enmNodeIcons.viComponent)
            AddItem("ET_BUILDINGPART", objDataBase.RegistryNodes.Item("ET_BUILDINGPART").NodeName, modControls.enmNodeIcons.viComponent)
            AddItem("ET_DETAIL", objDataBase.RegistryNodes.Item("ET_DETAIL").NodeName, modControls.enmNodeIcons.viDetail)
            AddItem("ET_DOCUMENT", objDataBase.RegistryNodes.Item("ET_DOCUMENT").NodeName, modControls.enmNodeIcons.viDocument)
            AddItem("ET_ROOM", objDataBase.RegistryNodes.Item("ET_ROOM").NodeName, modControls.enmNodeIcons.viRoom)
            AddItem("ET_CONTACT", objDataBase.RegistryNodes.Item("ET_CONTACT").NodeName, modControls.enmNodeIcons.viContact)
            AddItem("ET_FILE", objDataBase.RegistryNodes.Item("ET_FILE").NodeName, modControls.enmNodeIcons.viFileData)
            AddItem("ET_FOLDER", objDataBase.RegistryNodes.Item("ET_FOLDER").NodeName, modControls.enmNodeIcons.viFolderLarge)
            AddItem("ET_WORK", objDataBase.RegistryNodes.Item("ET_WORK").NodeName, modControls.enmNodeIcons.viDocument)
        End If

        ' Focusing the first entry and raising NewItemSelected gives the host a default choice
        ' without a click, and an empty list raises nothing.
        If lv.Items.Count > 0 Then
            Dim objItem As System.Windows.Forms.ListViewItem = lv.Items.Item(0)

            lv.FocusedItem = objItem
            RaiseEvent NewItemSelected(Me, New NewItemSelectedEventArgs(objItem.Name, objItem.Text))
        End If
    End Sub
	
	Private Sub UserControl_Initialize()
		lv.LargeImageList = InitLargeNodeImages
	End Sub
	
	Private Sub AddItem(ByVal strKey As String, ByVal strName As String, ByVal dwIcon As enmNodeIcons)
		' The key becomes the item's Name, which SelectedItemKey and the event arguments report
		' back, and the enum value is used as the image index.
		lv.Items.Add(strKey, strName, dwIcon)
	End Sub
	
    ''' <summary>
    ''' Carries the chosen entry's key, passed as strEntityType, together with its displayed
    ''' caption.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("NewItemSelectedEventArgs_NET.NewItemSelectedEventArgs")> Public NotInheritable Class NewItemSelectedEventArgs
        Inherits System.EventArgs
        Public strEntityType As String
        Public strName As String

        Public Sub New(ByVal strEntityType As String, ByVal strName As String)
            MyBase.New()
            Me.strEntityType = strEntityType
            Me.strName = strName
        End Sub
    End Class
End Class
