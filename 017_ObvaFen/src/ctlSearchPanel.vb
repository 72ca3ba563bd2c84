' A user control that edits the criteria of a bound query (name text, entity type, status and
' work) and runs it. SetQuery binds the query and fills the combos and name box from it. The
' search button copies the controls back into the query, calls Search, then raises ItemAction with
' the query. The bound query is the shared state that every handler reads or writes, and Clear
' resets both it and the controls.
Imports PrinoDex

Friend Class ctlSearchPanel
	Inherits System.Windows.Forms.UserControl
	
	Event Style3DChange()
    ''' <summary>
    ''' The bound query. It is Nothing until SetQuery is given one.
    ''' </summary>
    Private mQuery As Velvotro.Query
	
	Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
	
	
	''' <summary>
	''' Runs the search as if the button were clicked, but only while a query is bound.
	''' </summary>
	Public Sub DblClick()
		
		If Not (mQuery Is Nothing) Then
			btnSearch_Click(btnSearch, New System.EventArgs())
		End If
		
	End Sub
	
	Public Property Style3D() As Boolean
		Get
			' Any border other than None reads as True.
			Style3D = (BorderStyle <> System.Windows.Forms.BorderStyle.None)
		End Get
		Set(ByVal Value As Boolean)
			' CInt(True) is -1 in VB, so Abs gives 1 (FixedSingle), and False gives 0 (None).
			BorderStyle = System.Math.Abs(CInt(Value))
			RaiseEvent Style3DChange()
		End Set
	End Property
	
    Public Function SetQuery(ByVal refQuery As Velvotro.Query)
		
		Dim oWorkEntities As Velvotro.Entities
        Dim oStatusNode As Velvotro.RegistryNode
		
		' Passing the query that is already bound leaves the controls as they are.
		If Not (refQuery Is mQuery) Then
			
			mQuery = refQuery
			
			If mQuery Is Nothing Then
				
				cmbEntityTypes.SetRootItem(Nothing, Nothing, False)
				cmbWorks.SetRootItem(Nothing, Nothing, False)
				
				txtName.Text = ""
				
			Else
				
				mQuery.SearchWorkGUID = ""
				
				cmbWorks.SetRootItem(Nothing, Nothing, False)
				
				If Not mQuery.Initialized Then
                    ' mQuery is already assigned here, so an uninitialized query stays bound after
                    ' the error.
                    Err.Raise(-2147219504, "SetQuery", "[ctlSearchPanel::SetQuery] Query object must be initialized before use.")
				End If
				
				cmbEntityTypes.SetRootItem(mQuery.SelectableEntityTypes, mQuery.EntityType, mQuery.PolymorphSearch)
				
				' The status list is the REG_STATUS node with both revision statuses taken out.
				' Each is checked with Contains before it is removed.
				oStatusNode = mQuery.DataBase.RegistryNodes.Item("REG_STATUS").Clone(oStatusNode)
				If (oStatusNode.ChildNodes.Contains("STATUS_REVISION")) Then
					oStatusNode.ChildNodes.Remove("STATUS_REVISION")
				End If
				If (oStatusNode.ChildNodes.Contains("STATUS_REVISION_DRAFT")) Then
					oStatusNode.ChildNodes.Remove("STATUS_REVISION_DRAFT")
				End If
				cmbStatus.SetRootItem(oStatusNode, mQuery.StatusType, True)
				
				If Len(mQuery.SearchWorkGUID) > 0 Then
					oWorkEntities = refQuery.Project.WorkEntities()
					cmbWorks.SetRootItem(oWorkEntities, oWorkEntities.Item(mQuery.SearchWorkGUID).EntityName, True)
				End If
				
				txtName.Text = mQuery.SearchName
				
			End If
			
		End If
		
	End Function
	
	Private Sub btnClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClear.Click
		
		Dim oNode As Velvotro.RegistryNode
		
        ' The query is reset first, so the controls below are refilled with no selection.
        mQuery.Clear()
		
		txtName.Text = ""
		cmbEntityTypes.SetRootItem(mQuery.SelectableEntityTypes, Nothing, mQuery.PolymorphSearch)
		cmbWorks.SetRootItem(Nothing, Nothing, False)
		
        oNode = mQuery.DataBase.RegistryNodes.Item("REG_STATUS").Clone(oNode)
        If (oNode.ChildNodes.Contains("STATUS_REVISION")) Then
            oNode.ChildNodes.Remove("STATUS_REVISION")
        End If
        If (oNode.ChildNodes.Contains("STATUS_REVISION_DRAFT")) Then
            oNode.ChildNodes.Remove("STATUS_REVISION_DRAFT")
        End If
        cmbStatus.SetRootItem(oNode, Nothing, True)
		
        ' Focus moves to the name box only if it can take input.
        If (txtName.Visible = True And txtName.Enabled = True) Then
            txtName.Focus()
        End If
		
    End Sub
	
	Private Sub btnSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSearch.Click
		
		With mQuery
			.SearchName = txtName.Text
			.EntityType = cmbEntityTypes.SelectedItem
			' Any earlier status list is replaced by the single status chosen in the combo.
			.StatusTypes.Clear()
			.StatusTypes.Add(cmbStatus.SelectedItem)
			If Not (cmbWorks.SelectedItem Is Nothing) Then
				.SearchWorkGUID = cmbWorks.SelectedItem.Key
			Else
				.SearchWorkGUID = ""
			End If
			' Each search started from this panel runs with revision mode off.
			.RevisionSearchMode = False
			.Search()
		End With
		
		' The query itself is passed as the event's item, with the show-properties action.
		RaiseEvent ItemAction(Me, New ItemActionEventArgs(mQuery, Velvotro.Enums.enmVelvotroFunctions.FUNC_SHOW_PROPERTIES))
		
	End Sub
	
    Private Sub cmbWorks_DropDown(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmbWorks.DropDown
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		' The works list is loaded again on each drop-down, with a wait cursor shown while it
		' loads.
		cmbWorks.SetRootItem(mQuery.Project.WorkNodes(), Nothing, True)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
    Private Sub cmbWorks_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles cmbWorks.ItemSelected
		
		Dim oSelectedNode As NodeLib.INode
		
		oSelectedNode = e.refItem
		
		If oSelectedNode Is Nothing Then
			' The choice is written to the query at once; Search sets it again from the combo's
			' selection.
			mQuery.SearchWorkGUID = ""
		Else
			mQuery.SearchWorkGUID = oSelectedNode.Key
		End If
		
	End Sub
	
	Private Sub UserControl_ReadProperties()
		
        Style3D = My.Settings.ctlSearchPanel_Style3D
		
	End Sub
	
	Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
		
        PropBag.WriteProperty("Style3D", Style3D)
	End Sub

    ''' <summary>
    ''' Event data carrying the item acted on and the requested function.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs
        Public refItem As NodeLib.INode
        Public dwAction As Velvotro.Enums.enmVelvotroFunctions

        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class
End Class
