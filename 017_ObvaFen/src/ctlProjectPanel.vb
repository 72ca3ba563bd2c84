''' <summary>
''' Shows a project's search tools on four tabs: a filter panel, an SfB tree, a works tree and a
''' files tree. It passes the queries they produce to the host through ItemAction or through
''' EventManager. SetProject swaps the project, initializes the MAIN, SFB, WORK and FILES query
''' objects if needed, selects the tab that matches the project's ActiveQuery and clears the per-tab
''' load flags. SetTabProperties then fills the selected tab only the first time it is shown for
''' that project. Tree selections run a search on the matching query and raise a Query_Opening
''' action, and a user tab switch writes the tab's query name back to ActiveQuery.
''' </summary>
Friend Class ctlProjectPanel

    ''' <summary>
    ''' Raised synchronously with a query or node and an action; every raise here uses
    ''' VelvotroAction_Query_Opening except the works tree, whose own action is passed through
    ''' unchanged.
    ''' </summary>
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)

#Region " Data "
    ''' <summary>
    ''' True only while SetProject sets TabMain.SelectedIndex itself, so tabMain_Switch neither
    ''' rewrites ActiveQuery nor raises a second Query_Opening for that change.
    ''' </summary>
    Private mByPass As Boolean
    ''' <summary>
    ''' WithEvents makes mProject_WorksUpdated follow whichever project is currently assigned;
    ''' reassigning the field moves the handler to the new project.
    ''' </summary>
    Private WithEvents mProject As Velvotro.Project
    ''' <summary>
    ''' One flag per tab index 0 to 3, True once that tab's content has been loaded for the current
    ''' project; SetProject clears all four.
    ''' </summary>
    Private mTabInit(3) As Boolean
#End Region

#Region " Construction - Destruction "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call Me.UserControl_Initialize()

        ' The SfB tree gets ExpandNode as a callback, which answers True only for top-level nodes.
        CtlTreeSfb.SetExpandNode = AddressOf ExpandNode
        CtlTreeSfb.ShowProgress = True

    End Sub
#End Region

#Region " IDesktopWindow "

    ''' <summary>
    ''' Does nothing until a project is set; otherwise the double-click goes straight to the search
    ''' panel.
    ''' </summary>
    Public Sub DblClick()

        If mProject Is Nothing Then
            Exit Sub
        End If

        Me.CtlSearchPanel.DblClick()

    End Sub

#End Region

#Region " Treevisning "


    ''' <summary>
    ''' Decides purely by depth: a node with no parent gives True, and any child node gives False.
    ''' </summary>
    Private Function ExpandNode(ByVal parentNode As TreeNode) As Boolean


        If parentNode.Parent IsNot Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

#End Region


#Region " Project "

    ''' <summary>
    ''' Passing the project already held returns at once, including Nothing when none is held, so
    ''' flags, tabs and events are left untouched.
    ''' </summary>
    Public Sub SetProject(ByVal refProject As Velvotro.Project)

        Const cTHIS_PROC As String = "SetProject"
        Const cTHIS_ERRC As Integer = modClientMacros.eObvaFenControls.ctlProjectPanel

        Dim Query As Velvotro.Query

        If refProject Is mProject Then
            Exit Sub
        End If

        'Skift projekt
        mProject = refProject

        ' Cleared before the Nothing check, so every tab reloads from the new project the next
        ' time it is shown.
        For i As Short = 0 To 3
            mTabInit(i) = False
        Next i

        If Not mProject Is Nothing Then
            'Kun gentegner layout, når der skiftes project

            'Sørg for at alle queryobjecterne er initialiseret før TAB-objektet vises

            Query = mProject.QueryObject("MAIN")
            ' Query objects belong to the project, so returning to a project whose queries were
            ' already initialized skips these calls.
            If Query.Initialized = False Then
                Call Query.Initialize(False, True, New Object() {"ET_BUILDINGPART", "ET_DETAIL", "ET_DOCUMENT", "ET_WORK", "ET_ROOM", "ET_CONTACT", "ET_COMPANY", "ET_FILE", "ET_BIPSBA", "ET_BIPSARB", "ET_BIPSVEJLBASIS", "ET_BIPSBV", "ET_BIPSBB", "ET_BIPSPARADIGME", "ET_TILLAEGFRADRAG", "ET_VARIABLEYDELSER"}, False)
            End If

            Query = mProject.QueryObject("SFB")
            If Query.Initialized = False Then
                Call Query.Initialize(False, True, New Object() {"ET_BUILDINGPART", "ET_DETAIL"}, False)
            End If

            Query = mProject.QueryObject("WORK")
            If Query.Initialized = False Then
                Call Query.Initialize(False, True, New Object() {"ET_BUILDINGPART", "ET_DETAIL"}, False)
            End If

            Query = mProject.QueryObject("FILES")
            If Query.Initialized = False Then
                Call Query.Initialize(False, False, New Object() {"ET_FILE"}, False)
            End If

            lblInfo.Visible = False
            TabMain.Visible = True
            ctlHeader.Visible = True
            ' The system colours (Mono's FromOle does not map them): the control face colour while
            ' a project is shown, and the dark shadow colour from the designer when none is shown.
            Me.BackColor = System.Drawing.SystemColors.Control

            ' Tab order must match this array. For example, ActiveQuery "WORK" gives index 2. An
            ' unknown name gives -1 and leaves the current tab selected, but that name is still
            ' used for the event below.
            Dim iTab As Integer = Array.IndexOf(New String() {"MAIN", "SFB", "WORK", "FILES"}, mProject.ActiveQuery)
            If iTab >= 0 Then
                ' Set around the assignment because SelectedIndexChanged fires synchronously
                ' inside it.
                mByPass = True
                TabMain.SelectedIndex = iTab
                mByPass = False
            End If
            Query = mProject.QueryObject(mProject.ActiveQuery)
            ' The host hears of the active query once per project change, after the tab is already
            ' showing.
            RaiseEvent ItemAction(Me, New ItemActionEventArgs(Query, Velvotro.Enums.enmVelvotroFunctions.VelvotroAction_Query_Opening))
        Else
            ' With no project, the search panel and all three trees are emptied and only the info
            ' label stays visible.
            Call Me.CtlSearchPanel.SetQuery(Nothing)

            Me.CtlTreeSfb.RootItem = Nothing
            Me.CtlTreeWorks.RootItem = Nothing
            Me.CtlTreeFiles.RootItem = Nothing

            Me.BackColor = System.Drawing.SystemColors.ControlDark
            ctlHeader.Visible = False
            TabMain.Visible = False
            lblInfo.Visible = True
            Me.Refresh()
        End If


        ' Runs in both branches. With no project it only hides the refresh button; otherwise it
        ' loads the tab selected above if that tab's flag is still False.
        Call SetTabProperties()


    End Sub

    ''' <summary>
    ''' Rebuilds all three trees, passing True to SFBCount and FileTypeCount where the lazy tab load
    ''' passes False. The desktop progress messages depend on the SfB tree's ShowProgress, and the
    ''' files tree's root is hidden.
    ''' </summary>
    Private Sub btnRefresh_Click()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If Me.CtlTreeSfb.ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessStart("Opdaterer træet...", True, 0)
        End If

        Me.CtlTreeSfb.RootItem = mProject.SFBCount(True)

        If Me.CtlTreeSfb.ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Træet er opdateret", Velvotro.Enums.enmMessageType.VelvotroMessageType_System, Nothing)
        End If
        If Me.CtlTreeSfb.ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessPercent(100)
        End If
        If Me.CtlTreeSfb.ShowProgress Then
            Velvotro.Desktop.DefaultInstance.x_ProcessEnd(True)
        End If

        Me.CtlTreeWorks.RootItem = mProject.EnterprisesAndWorksAndTenderlists()

        Me.CtlTreeFiles.ShowRoot = False
        Me.CtlTreeFiles.RootItem = mProject.FileTypeCount(True)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Tabs 0 and 2 have fixed captions, while tabs 1 and 3 read resources str338 and str365, with
    ''' NOAMP applied.
    ''' </summary>
    Private Sub SetLanguage()

        TabMain.TabPages.Item(0).Text = "Filter"
        TabMain.TabPages.Item(1).Text = modClientMacros.NOAMP(My.Resources.ResourceManager.GetString("str" & 338))
        TabMain.TabPages.Item(2).Text = "Entrepriser"
        TabMain.TabPages.Item(3).Text = modClientMacros.NOAMP(My.Resources.ResourceManager.GetString("str" & 365))

    End Sub


    ''' <summary>
    ''' The refresh button starts hidden and is shown only for tabs 1 to 3. Each tab loads at most
    ''' once per project, under a wait cursor that is then set back to the previous cursor.
    ''' </summary>
    Private Sub SetTabProperties()

        ctlHeader.ShowRefresh = False

        If Not mProject Is Nothing Then

            Dim mOldCursor As System.Windows.Forms.Cursor
            mOldCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Select Case TabMain.SelectedIndex
                Case 0 'Søgning
                    If mTabInit(0) = False Then
                        Me.CtlSearchPanel.SetQuery(mProject.QueryObject("MAIN"))
                        mTabInit(0) = True
                    End If
                Case 1 'SfB
                    If mTabInit(1) = False Then
                        If CtlTreeSfb.ShowProgress Then
                            Velvotro.Desktop.DefaultInstance.x_ProcessStart("Opdaterer træet...", True, 0)
                        End If

                        ' Built with False and then collapsed, so the SfB tree first appears
                        ' closed.
                        CtlTreeSfb.RootItem = mProject.SFBCount(False)
                        If CtlTreeSfb.ShowProgress Then
                            Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Træet er opdateret", Velvotro.Enums.enmMessageType.VelvotroMessageType_System, Nothing)
                        End If
                        If CtlTreeSfb.ShowProgress Then
                            Velvotro.Desktop.DefaultInstance.x_ProcessPercent(100)
                        End If
                        If CtlTreeSfb.ShowProgress Then
                            Velvotro.Desktop.DefaultInstance.x_ProcessEnd(True)
                        End If
                        Me.CtlTreeSfb.CollapseAll()
                        mTabInit(1) = True
                    End If
                    ctlHeader.ShowRefresh = True
                Case 2 'Works
                    If mTabInit(2) = False Then
                        Me.CtlTreeWorks.RootItem = mProject.EnterprisesAndWorksAndTenderlists()
                        mTabInit(2) = True
                    End If
                    ctlHeader.ShowRefresh = True
                Case 3 'Filer
                    If mTabInit(3) = False Then
                        Me.CtlTreeFiles.RootItem = mProject.FileTypeCount(False)
                        mTabInit(3) = True
                    End If
                    ctlHeader.ShowRefresh = True
            End Select

            System.Windows.Forms.Cursor.Current = mOldCursor
        End If

    End Sub

    ''' <summary>
    ''' Reloads all three trees whatever tab is selected, passing True as the refresh button does.
    ''' mTabInit is left as it is, so no tab reloads again later because of this.
    ''' </summary>
    Private Sub ctlHeader_Refresh_Renamed(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlHeader.Refresh_Renamed

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If Not mProject Is Nothing Then
            If CtlTreeSfb.ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_ProcessStart("Opdaterer træet...", True, 0)
            End If

            Me.CtlTreeSfb.RootItem = mProject.SFBCount(True)
            If CtlTreeSfb.ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_ProcessMessage("Træet er opdateret", Velvotro.Enums.enmMessageType.VelvotroMessageType_System, Nothing)
            End If
            If CtlTreeSfb.ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_ProcessPercent(100)
            End If
            If CtlTreeSfb.ShowProgress Then
                Velvotro.Desktop.DefaultInstance.x_ProcessEnd(True)
            End If

            Me.CtlTreeWorks.RootItem = mProject.EnterprisesAndWorksAndTenderlists()
            Me.CtlTreeFiles.RootItem = mProject.FileTypeCount(True)
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

#Region " CtlSearchPanel "


    ''' <summary>
    ''' The search panel's query, searched, is shown in the main view.
    ''' </summary>
    Private Sub ctlSearchPanel_ItemAction(ByVal Sender As Object, ByVal e As ctlSearchPanel.ItemActionEventArgs) Handles CtlSearchPanel.ItemAction

        Dim refItem As NodeLib.INode
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions

        refItem = e.refItem
        dwAction = e.dwAction

        ' Sent through EventManager rather than ItemAction. CType raises InvalidCastException if
        ' the item is not a Velvotro.Query.
        EventManager.DefaultInstance.Raise(New DisplayProjectDblClickEvent(CType(refItem, Velvotro.Query)))

    End Sub

#End Region

#Region " Events - CtlTreeSfb "

    ''' <summary>
    ''' The selected item is converted to a RegistryNode and searched on the SFB query. Its Dummy
    ''' takes the record count only when that count is above zero, so an empty result keeps the
    ''' earlier value.
    ''' </summary>
    Private Sub ctlTreeSfB_ItemSelected(ByVal Sender As Object, ByVal e As ctlTree.ItemSelectedEventArgs) Handles CtlTreeSfb.ItemSelected

        Const cTHIS_PROC As String = "ctlTreeSfB_ItemSelected"

        Dim refItem As NodeLib.INode
        Dim refEntity As Velvotro.EnprepriseNode
        Dim Search As Velvotro.Query
        Dim refRegNode As Velvotro.RegistryNode

        refItem = e.refItem
        refRegNode = refItem

        If Not mProject Is Nothing Then
            Search = mProject.QueryObject("SFB")
            Dim old_cursor As System.Windows.Forms.Cursor = Me.Cursor
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call Search.SearchSfB(refRegNode)
            Me.Cursor = old_cursor
            RaiseEvent ItemAction(Me, New ItemActionEventArgs(Search, Velvotro.Enums.enmVelvotroFunctions.VelvotroAction_Query_Opening))

            If Search.RecordCount > 0 Then
                refRegNode.Dummy = Search.RecordCount
            End If
        End If

    End Sub

#End Region

#Region " Events - CtlTreeFiles "

    ''' <summary>
    ''' Searches the FILES query by the selected node's Key and reports it as opening.
    ''' </summary>
    Private Sub ctlTreeFiles_ItemSelected(ByVal Sender As Object, ByVal e As ctlTree.ItemSelectedEventArgs) Handles CtlTreeFiles.ItemSelected

        Dim refItem As NodeLib.INode

        refItem = e.refItem
        If Not mProject Is Nothing Then
            Dim Search As Velvotro.Query

            Search = mProject.QueryObject("FILES")
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call Search.SearchFiles(refItem.Key)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            RaiseEvent ItemAction(Me, New ItemActionEventArgs(Search, Velvotro.Enums.enmVelvotroFunctions.VelvotroAction_Query_Opening))
        End If

    End Sub

#End Region

#Region " Events - CtlTreeWorks "


    ''' <summary>
    ''' Works-tree actions are passed on with their node and action unchanged.
    ''' </summary>
    Private Sub ctlTreeWorks_ItemAction(ByVal Sender As Object, ByVal e As ctlTree.ItemActionEventArgs) Handles CtlTreeWorks.ItemAction

        Dim refItem As NodeLib.INode
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions

        refItem = e.refItem
        dwAction = e.dwAction

        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))

    End Sub
    ''' <summary>
    ''' Only Work nodes start a search. PushState and PopState bracket the search, and listeners run
    ''' synchronously inside RaiseEvent, so they see the single-work search before the WORK query's
    ''' earlier state is restored.
    ''' </summary>
    Private Sub ctlTreeWorks_ItemSelected(ByVal Sender As Object, ByVal e As ctlTree.ItemSelectedEventArgs) Handles CtlTreeWorks.ItemSelected

        Dim refItem As NodeLib.INode

        refItem = e.refItem
        If TypeOf (refItem) Is Velvotro.Work Then
            Dim objSearch As Velvotro.Query

            objSearch = mProject.QueryObject("WORK")
            objSearch.PushState()
            objSearch.SearchWorkGUID = modClientMacros.MACRO_ENTITY(refItem).EntityGUID
            objSearch.Search()
            RaiseEvent ItemAction(Me, New ItemActionEventArgs(objSearch, Velvotro.Enums.enmVelvotroFunctions.VelvotroAction_Query_Opening))
            objSearch.PopState()
        End If

    End Sub
    ''' <summary>
    ''' The works tree is rebuilt on every WorksUpdated, whether or not its tab is showing or
    ''' loaded.
    ''' </summary>
    Private Sub mProject_WorksUpdated() Handles mProject.WorksUpdated

        Me.CtlTreeWorks.RootItem = mProject.EnterprisesAndWorksAndTenderlists()

    End Sub

#End Region
    ''' <summary>
    ''' Tab content loads from here, and from SetProject, not from SelectedIndexChanged; any
    ''' exception goes to ERRORHANDLER.
    ''' </summary>
    Private Sub tabMain_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabMain.Click


        Const cTHIS_PROC As String = "tabMain_Click"
        Const cTHIS_ERRC As Integer = modClientMacros.eObvaFenControls.ctlProjectPanel

        Try
            Call SetTabProperties()
        Catch ex As System.Exception
            Call modErrorHandler.ERRORHANDLER(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Maps the index to the same names as SetProject. An index outside 0 to 3 leaves Search as
    ''' Nothing and ActiveQuery unchanged, and the event is raised with Nothing.
    ''' </summary>
    Private Sub tabMain_Switch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabMain.SelectedIndexChanged

        Const cTHIS_PROC As String = "tabMain_SelectedIndexChanged"
        Const cTHIS_ERRC As Integer = modClientMacros.eObvaFenControls.ctlProjectPanel

        Dim Search As Velvotro.Query

        If mByPass Then
            Exit Sub
        End If

        Select Case TabMain.SelectedIndex
            Case 0 'Søgning
                Search = mProject.QueryObject("MAIN")
                mProject.ActiveQuery = "MAIN"
            Case 1 'SfB
                Search = mProject.QueryObject("SFB")
                mProject.ActiveQuery = "SFB"
            Case 2 'Works
                Search = mProject.QueryObject("WORK")
                mProject.ActiveQuery = "WORK"
            Case 3 'Filer
                Search = mProject.QueryObject("FILES")
                mProject.ActiveQuery = "FILES"
        End Select

        RaiseEvent ItemAction(Me, New ItemActionEventArgs(Search, Velvotro.Enums.enmVelvotroFunctions.VelvotroAction_Query_Opening))

    End Sub

    ''' <summary>
    ''' The starting state has the tabs hidden and the info label explaining that the search
    ''' functions appear once a database is connected.
    ''' </summary>
    Private Sub UserControl_Initialize()

        Const cTHIS_PROC As String = "UserControl_Initialize"
        Const cTHIS_ERRC As Integer = modClientMacros.eObvaFenControls.ctlProjectPanel

        TabMain.Visible = False

        Call SetLanguage()

        lblInfo.Text = "I dette vindue vil du se projektets søgefunktioner, så snart du er tilsluttet en database." & vbNewLine & vbNewLine & "For at tilslutte, markér den ønskede database i vinduet ovenfor og vælg ""Tilslut-knappen"" i værktøjslinien."

    End Sub

    ''' <summary>
    ''' Carries a node and an action as public fields. The ProgId gives the class a COM name.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits System.EventArgs

        Public refItem As NodeLib.INode
        Public dwAction As Velvotro.Enums.enmVelvotroFunctions

        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
            MyBase.New()

            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub

    End Class
End Class
