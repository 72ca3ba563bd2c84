' Lists one entity's children for a given role in the embedded ctlChilds list and runs a toolbar
' of new, clone, delete, move up and move down actions on them. SetEntity stores the entity and
' role key, fills the list, and then calls ctlChilds_ItemSelected directly. Every other path that
' can change the selection or the allowed actions calls it too: toolbar clicks, list item actions
' and the ControlEnabled setter. That is how button states keep up with the current selection and
' the enabled flag. List actions not handled here are raised again as ItemAction, and the
' desktop's ChildsAdded event reloads the list when its entity key and role match the ones shown.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Velvotro.Enums
Imports Velvotro
Imports NodeLib
Friend Class ctlChildEntities
	Inherits System.Windows.Forms.UserControl
	
    ''' <summary>
    ''' Control EventArgs
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
    Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' The node the list action applies to, passed on unchanged from the inner list's event.
        ''' </summary>
        Public refItem As INode
        ''' <summary>
        ''' The action code from the inner list. Only the codes not handled locally by
        ''' ctlChilds_ItemAction reach listeners.
        ''' </summary>
        Public dwAction As enmVelvotroFunctions
        Public Sub New(ByVal refItem As INode, ByVal dwAction As enmVelvotroFunctions)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class
	
	
	
    Public Event AutoUpdateChange()
    Public Event ControlEnabledChange()
	''' <summary>
	''' Starts False, so every toolbar button stays disabled until ControlEnabled is set to True.
	''' </summary>
	Private mEnabled As Boolean
	Private mRoleType As String
	Private mEntity As Velvotro.IEntity
	Private mSelectedLink As Velvotro.Link
    Private mInit As Boolean
	Private mAutoUpdate As Boolean
	Private mClip As Velvotro.Link
    ''' <summary>
    ''' Declared WithEvents so that mDesktop_ChildsAdded and mDesktop_RedrawItem receive this
    ''' object's events.
    ''' </summary>
    Private WithEvents mDesktop As Velvotro.Desktop
	
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Property AutoUpdate() As Boolean
        Get

            AutoUpdate = mAutoUpdate

        End Get
        Set(ByVal Value As Boolean)

            mAutoUpdate = Value
            ' Raised on every assignment, even when the value does not change.
            RaiseEvent AutoUpdateChange()

        End Set
    End Property
    Public Property ControlEnabled() As Boolean
        Get

            ControlEnabled = mEnabled

        End Get
        Set(ByVal Value As Boolean)

            ' Acts only on a real change. It then reruns the selection logic so the toolbar
            ' reflects the new enabled state.
            If Value <> mEnabled Then
                mEnabled = Value
                RaiseEvent ControlEnabledChange()
                ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(ctlChilds.SelectedItem))
            End If

        End Set
    End Property
    Public Sub SetEntity(ByVal refEntity As Velvotro.IEntity, ByVal strRoleKey As String)

        mInit = True
        mRoleType = strRoleKey
        mEntity = refEntity
        ' Clears the previous selection so the toolbar logic cannot act on a child of the old
        ' entity.
        mSelectedLink = Nothing


		

        ' With no entity, the list, role icon and caption are all emptied, and the toolbar is left
        ' as it was.
        If refEntity Is Nothing Then

            ctlChilds.SetListData(Nothing, strRoleKey, Nothing, Nothing)
            imgRole.Image = Nothing
            lblRole.Text = ""

        Else

            Dim refNode As Velvotro.RegistryNode
            ' Looks up the role's registry node by the role key, and uses it for the caption and
            ' the small icon.
            refNode = refEntity.DataBase.RegistryNodes.item(strRoleKey)
            lblRole.Text = refNode.NodeName
            With imgRole
                .Visible = False
                .Image = InitSmallNodeImages.Images(NodeIcon(refNode))
                .Visible = True
            End With
            Refresh()
            ctlChilds.SetListData((refEntity), strRoleKey, Nothing, Nothing)
            ' Must follow SetListData so the toolbar is computed from the freshly loaded list's
            ' selection.
            ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(ctlChilds.SelectedItem))

        End If
        mInit = False

    End Sub
	Private Sub btnDelete_Click()
        ' Routed through the action handler, which ends in the DELETELINK toolbar case and its
        ' confirmation prompt.
        ctlChilds_ItemAction(ctlChilds, New ctlList.ItemActionEventArgs(ctlChilds.SelectedItem, enmVelvotroFunctions.DEL))
    End Sub
    
    Private Sub btnNew_Click()
        Dim refLink As Link
        ' Unlike the toolbar's NEWLINK case, this skips the RL_CHILDPART search dialog and the
        ' RL_WORKDESCR name prefill.
        refLink = mEntity.CreateChild(mRoleType, Nothing)
        modVelvotro.ShowEntityForm(refLink, False)
    End Sub
    Private Sub ctlChilds_ItemAction(ByVal Sender As Object, ByVal e As ctlList.ItemActionEventArgs) Handles ctlChilds.ItemAction
        Dim refChild As NodeLib.INode
        Dim lFunction As Velvotro.Enums.enmVelvotroFunctions
        Dim refLink As Velvotro.Link
        refChild = e.refItem
        lFunction = e.dwAction
        Select Case lFunction
            Case Velvotro.Enums.enmVelvotroFunctions.DEL
                ' Deletes the list's current selection, not e.refItem, because the toolbar handler
                ' reads ctlChilds.SelectedItem.
                tlbChapters_ButtonClick(tlbChapters.Items("DELETELINK"), New System.Windows.Forms.ToolStripItemClickedEventArgs(tlbChapters.Items("DELETELINK")))
            Case Velvotro.Enums.enmVelvotroFunctions.NEXT
                ' Stores the node in the shared ChildClip of the default Desktop instance, so
                ' other controls can see it as well.
                Desktop.DefaultInstance.ChildClip = refChild
            Case Velvotro.Enums.enmVelvotroFunctions.PREVIOUS
                ' Needs both a clip and its child entity. A duplicate of that entity is then added
                ' under mEntity and opened in the entity form.
                If Not Desktop.DefaultInstance.ChildClip Is Nothing Then
                    If Not Desktop.DefaultInstance.ChildClip.ChildEntity Is Nothing Then
                        refLink = mEntity.AddChild(Desktop.DefaultInstance.ChildClip.ChildEntity.Duplicate())
                        modVelvotro.ShowEntityForm(refLink, False)
                        ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(ctlChilds.SelectedItem))
                    End If
                End If
            Case Else
                ' Every other action code is passed outward unchanged, wrapped in this control's
                ' own event args.
                RaiseEvent ItemAction(Me, New ItemActionEventArgs(refChild, lFunction))
        End Select

    End Sub
    Private Sub ctlChilds_ItemSelected(ByVal Sender As Object, ByVal e As ctlList.ItemSelectedEventArgs) Handles ctlChilds.ItemSelected
        Dim refChild As NodeLib.INode
        refChild = e.refItem
        mSelectedLink = refChild
        ' When the control is disabled or has no entity, all five buttons are switched off and
        ' nothing else is evaluated.
        If Not mEnabled Or mEntity Is Nothing Then
            tlbChapters.Items("NEWLINK").Enabled = False
            tlbChapters.Items("CLONELINK").Enabled = False
            tlbChapters.Items("DELETELINK").Enabled = False
            tlbChapters.Items("MOVEDOWN").Enabled = False
            tlbChapters.Items("MOVEUP").Enabled = False
            Exit Sub
        End If
        If Not mEntity Is Nothing Then tlbChapters.Items("NEWLINK").Enabled = MACRO_GETITEM(mEntity).QueryFunctionality(enmVelvotroFunctions.CAN_CREATE_LINK)
        If Not mSelectedLink Is Nothing Then
            ' Cloning adds a child to the same kind of parent, so it follows the NEWLINK
            ' permission.
            tlbChapters.Items("CLONELINK").Enabled = tlbChapters.Items("NEWLINK").Enabled
            tlbChapters.Items("DELETELINK").Enabled = (refChild.QueryFunctionality(enmVelvotroFunctions.DEL))
            ' The move buttons are updated only for Link selections. For any other node type they
            ' keep their previous state.
            If TypeOf refChild Is Link Then
                tlbChapters.Items("MOVEDOWN").Enabled = (mSelectedLink.CanMoveDown()) And refChild.QueryFunctionality(enmVelvotroFunctions.CAN_CREATE_LINK)
                tlbChapters.Items("MOVEUP").Enabled = (mSelectedLink.CanMoveUp()) And refChild.QueryFunctionality(enmVelvotroFunctions.CAN_CREATE_LINK)
            End If
        Else
            tlbChapters.Items("CLONELINK").Enabled = False
            tlbChapters.Items("DELETELINK").Enabled = False
            tlbChapters.Items("MOVEDOWN").Enabled = False
            tlbChapters.Items("MOVEUP").Enabled = False
        End If

    End Sub
    Private Sub mDesktop_ChildsAdded(ByVal refRoot As Velvotro.IEntity, ByVal strRole As String) Handles mDesktop.ChildsAdded

        ' Reloads only when both the entity key and the role match what this control shows.
        If refRoot.Key = mEntity.Key And strRole = mRoleType Then ctlChilds.SetListData((mEntity), strRole, Nothing, Nothing)

    End Sub
    
    Private Sub mDesktop_RedrawItem(ByRef refItem As NodeLib.INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String) Handles mDesktop.RedrawItem

    End Sub
    
	Private Sub tlbChapters_ButtonClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbChapters.ItemClicked

        Dim Button As System.Windows.Forms.ToolStripItem = eventArgs.ClickedItem
        Dim refLink As Velvotro.Link
        Dim refQueryObj As Velvotro._IQueryObject
        Dim refQuery As Velvotro.Query

        ' May be Nothing. The CLONELINK, DELETELINK and MOVE cases rely on ctlChilds_ItemSelected
        ' having disabled those buttons when nothing is selected.
        refLink = ctlChilds.SelectedItem

        Select Case Button.Name

            Case "NEWLINK"

                ' Building-part children are picked through the advanced search dialog instead of
                ' being created directly.
                If mRoleType = "RL_CHILDPART" Then

                    ' Building Part Esine tilføjes føst efter links er determineret

                    refQueryObj = mEntity.Project

                    refQuery = refQueryObj.QueryObject("DETAILSEARCH")
                    ' The project's DETAILSEARCH query is initialized only once, limited to
                    ' ET_BUILDINGPART. Later openings reuse its existing state.
                    If Not refQuery.Initialized() Then refQuery.Initialize(False, False, New Object() {"ET_BUILDINGPART"}, True)


                    frmAdvancedSearch.Initialize(mEntity, mEntity.Project, refQuery)
                    frmAdvancedSearch.ShowDialog()
                    ' The parts added in the dialog are listed at once.
                    ctlChilds.SetListData(mEntity, mRoleType, Nothing, Nothing)
                    ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(ctlChilds.SelectedItem))
                Else
                    refLink = mEntity.CreateChild(mRoleType, Nothing)
                    ' A new work description is given the parent entity's name as its PROP_NAME.
                    If mRoleType = "RL_WORKDESCR" Then refLink.ChildEntity.Properties.item("PROP_NAME").Value = mEntity.EntityName
                    modVelvotro.ShowEntityForm(refLink, False)
                    ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(ctlChilds.SelectedItem))
                End If

            Case "CLONELINK"

                refLink = refLink.RootEntity.AddChild(refLink.ChildEntity.Duplicate())
                modVelvotro.ShowEntityForm(refLink, False)
                ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(ctlChilds.SelectedItem))

            Case "DELETELINK"

                ' The link is deleted only when the user answers Yes. The list is not reloaded
                ' here.
                If MsgBox("Slette " & refLink.ChildEntity.EntityName & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Forespørgsel") = MsgBoxResult.Yes Then refLink.Delete()

            Case "MOVEUP"

                ' The model link moves first, then the list row. Passing refLink afterwards
                ' recomputes MOVEUP and MOVEDOWN for its new position.
                refLink.MoveUp()
                ctlChilds.MoveUp()
                ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(refLink))

            Case "MOVEDOWN"

                refLink.MoveDown()
                ctlChilds.MoveDown()
                ctlChilds_ItemSelected(ctlChilds, New ctlList.ItemSelectedEventArgs(refLink))
				
        End Select

	End Sub

	
	Private Sub UserControl_ReadProperties()

        If Not Me.DesignMode Then

            ' Toolbar images and buttons are created only at run time, not in the designer.
            tlbChapters.ImageList = InitToolbarImages()

            Dim btnItem As System.Windows.Forms.ToolStripButton
            With tlbChapters.Items
                btnItem = New System.Windows.Forms.ToolStripButton()
                btnItem.Name = "NEWLINK"
                ' Tooltips come from resource strings keyed "str" plus a number, for example
                ' "str108".
                btnItem.ToolTipText = My.Resources.ResourceManager.GetString("str" & 108)
                .Add(btnItem)
                btnItem = New System.Windows.Forms.ToolStripButton()
                btnItem.Name = "CLONELINK"
                btnItem.ToolTipText = My.Resources.ResourceManager.GetString("str" & 346)
                .Add(btnItem)
                btnItem = New System.Windows.Forms.ToolStripButton()
                btnItem.Name = "DELETELINK"
                btnItem.ToolTipText = My.Resources.ResourceManager.GetString("str" & 154)
                .Add(btnItem)
                btnItem = New System.Windows.Forms.ToolStripButton()
                btnItem.Name = "MOVEUP"
                btnItem.ToolTipText = My.Resources.ResourceManager.GetString("str" & 248)
                .Add(btnItem)
                btnItem = New System.Windows.Forms.ToolStripButton()
                btnItem.Name = "MOVEDOWN"
                btnItem.ToolTipText = My.Resources.ResourceManager.GetString("str" & 249)
                .Add(btnItem)
            End With

        End If

		' The field is set directly, so AutoUpdateChange is not raised while settings are loaded.
		mAutoUpdate = My.Settings.ctlChildEntities_AutoUpdate
		
	End Sub
	
	Private Sub ctlChildEntities_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		With ctlChilds
			' The list width is the control width minus 64 twips, and Abs keeps it non-negative.
			' At 15 twips per pixel, a 200 px control gives 3000 − 64 = 2936 twips, which is about
			' 196 px.
			.Width = VB6.TwipsToPixelsX(System.Math.Abs(VB6.PixelsToTwipsX(Me.Width) - 64))
			' The list height fills the space from the list's top down to 64 twips above the
			' control's bottom edge.
			.Height = VB6.TwipsToPixelsY(Math.Abs(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY((.Top)) - 64))
		End With
		Shape1.Width = Me.Width()
    End Sub

    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)

        ' Saves the AutoUpdate value under the "AutoUpdate" key, read back through the property
        ' getter.
        PropBag.WriteProperty("AutoUpdate", AutoUpdate)

    End Sub

End Class
