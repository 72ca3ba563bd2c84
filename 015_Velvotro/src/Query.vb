' Holds the criteria, paging state and results of an entity search within one project, and exposes
' the results as a node's subnodes. Callers set criteria through the properties. Then Search,
' SearchDetails, SearchSfB or SearchFiles copies them into mSearch, resets paging through
' p_InitSearch and runs p_Search. p_Search picks a DataBase.Location call by search mode and fills
' a new Entities list. GotoPage, NextPage and PreviousPage rerun p_Search with the stored mSearch
' and a new current page. x_SetParent must supply the project first, since DataBase and every
' search go through it, and PushState and PopState save and restore the settings held in m on a
' stack.
<System.Runtime.InteropServices.ProgId("Query_NET.Query")> Partial Public Class Query
Implements NodeLib.INode

    ''' <summary>
    ''' Selects which DataBase.Location call p_Search makes; p_InitSearch stores the chosen value in
    ''' mSearch.SearchMode.
    ''' </summary>
    Enum enmSearchMode
        smNameSearch = 0
        smAdvancedSearch = 1
        smDetailSearch = 2 'Ej med i den vanliga (formulär) sökningen
        smSfBSearch = 3
        smFileSearch = 4 ' Search on file type
        smRevisionSearch = 5 ' Search entity revisions
    End Enum

    ''' <summary>
    ''' Criteria handed to the Location calls; each public search method sets these fields before
    ''' calling p_InitSearch. PushState does not save this structure, so paging after PopState
    ''' reuses the criteria of the last search run.
    ''' </summary>
    Private Structure udtSearch
        Dim SearchMode As enmSearchMode
        Dim SearchName As String
        Dim SearchSfB As String
        Dim SearchWork As String
        Dim SearchFileType As String
        Dim SearchEntityType As String
        ''' <summary>
        ''' Holds compare data from SearchProperties in advanced search, and DBNull.Value in the
        ''' other searches that set it.
        ''' </summary>
        Dim SearchPropertiesData As Object 'DataBase.CProperties
        Dim SearchSelectedEntityGUID As String
        ''' <summary>
        ''' Keys of the chosen status nodes, or Nothing when no status list was set.
        ''' </summary>
        Dim StatusTypes As System.Collections.ArrayList
    End Structure

    Private mSearch As udtSearch
    Public Event RedrawSearchFields()
    Public Event RedrawSearchResult()
    Public Event RedrawAdvancedSearch()
    ''' <summary>
    ''' Passed to every Entities list this class creates for results.
    ''' </summary>
    Private mEventManager As EventManager

    ReadOnly Property SelectableEntityTypes() As Velvotro.RegistryNodes
        Get
            Return m.SelectableEntityTypes
        End Get
    End Property
    ''' <summary>
    ''' First entry of StatusTypes, or Nothing when the list is empty; the getter creates the list
    ''' if it is missing.
    ''' </summary>
    ReadOnly Property StatusType() As Velvotro.RegistryNode
        Get
            Dim returnvalue As Velvotro.RegistryNode
            returnvalue = Nothing
            If m.StatusType Is Nothing Then m.StatusType = New System.Collections.ArrayList
            If m.StatusType.Count > 0 Then
                returnvalue = m.StatusType(0)
            End If
            Return returnvalue

        End Get
    End Property
    ''' <summary>
    ''' The getter never returns Nothing: a missing list is replaced by an empty one first, so
    ''' callers can add to it directly.
    ''' </summary>
    Property StatusTypes() As System.Collections.ArrayList
        Get
            If m.StatusType Is Nothing Then m.StatusType = New System.Collections.ArrayList

            Return m.StatusType
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            m.StatusType = Value
        End Set
    End Property
    Property RevisionSearchMode() As Boolean
        Get
            Return m.RevisionSearchMode
        End Get
        Set(ByVal bNewVal As Boolean)
            m.RevisionSearchMode = bNewVal
        End Set
    End Property
    Property AdvancedSearchMode() As Boolean
        Get
            Return m.AdvancedSearchMode
        End Get
        Set(ByVal bNewVal As Boolean)
            m.AdvancedSearchMode = bNewVal
        End Set
    End Property
    ReadOnly Property PolymorphSearch() As Boolean
        Get
            Return m.PolymorphSearch
        End Get
    End Property
    ReadOnly Property DisableDetailSearch() As Boolean
        Get
            Return m.DisableDetailSearch
        End Get
    End Property
    ReadOnly Property Initialized() As Boolean
        Get
            Return m.Initialized
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing while no project has been set through x_SetParent, because the getter then
    ''' ends without a Return.
    ''' </summary>
    ReadOnly Property DataBase() As Velvotro.Database
        Get
            If Not m.Project_Renamed Is Nothing Then
                Return m.Project_Renamed.DataBase
            End If
        End Get
    End Property

    ReadOnly Property Project() As Project
        Get
            Return m.Project_Renamed
        End Get
    End Property
    Property SelectedEntity() As Velvotro.IEntity
        Get
            Return m.SelectedEntity
        End Get
        Set(ByVal Value As IEntity)
            m.SelectedEntity = Value
        End Set
    End Property
    ReadOnly Property RecordCount() As Integer
        Get
            Return m.RecordCount
        End Get
    End Property
    ReadOnly Property CurrentPage() As Integer
        Get
            Return m.CurrentPage
        End Get
    End Property
    ''' <summary>
    ''' Created lazily, so readers such as the INode subnode list get an empty list rather than
    ''' Nothing before any search.
    ''' </summary>
    ReadOnly Property ResultEntities() As Velvotro.Entities
        Get
            If m.ResultEntities Is Nothing Then m.ResultEntities = New Velvotro.Entities(Desktop.DefaultInstance, mEventManager)
            Return m.ResultEntities
        End Get
    End Property
    Public Property SearchName() As String
        Get
            Return m.SearchName
        End Get
        Set(ByVal Data As String)
            m.SearchName = Data
        End Set
    End Property
    Public Property SearchWorkGUID() As String
        Get
            Return m.SearchWork
        End Get
        Set(ByVal Data As String)
            m.SearchWork = Data
        End Set
    End Property
    ''' <summary>
    ''' Setting a new type drops the cached SearchProperties so they are rebuilt for that type.
    ''' </summary>
    Property EntityType() As Velvotro.RegistryNode
        'Begränsa sökningen till en entitetstyp
        Get
            Return m.EntityType_Renamed
        End Get
        Set(ByVal Data As Velvotro.RegistryNode)
            m.EntityType_Renamed = Data
            m.SearchProperties = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Built on first read from the property types of the current EntityType that are marked
    ''' Searchable, each given a fresh property. EntityType and the project must therefore be set
    ''' first, and the list stays cached until EntityType is set again or ClearAll runs.
    ''' </summary>
    ReadOnly Property SearchProperties() As Velvotro.Properties
        Get
            If m.SearchProperties Is Nothing Then
                m.SearchProperties = New Properties
                Dim ptRunner As PropertyType
                For Each ptRunner In DataBase.EntityTypes(m.EntityType_Renamed.Key).PropertyTypes
                    If ptRunner.Searchable Then
                        m.SearchProperties.x_Add(ptRunner.x_CreateProperty(Nothing, DataBase))
                    End If
                Next ptRunner
            End If
            Return m.SearchProperties
        End Get
    End Property
    Property Key() As String
        Get
            Return m.Key_Renamed
        End Get
        Set(ByVal Data As String)
            m.Key_Renamed = Data
        End Set
    End Property
    ''' <summary>
    ''' m.PageCount acts as the page size here: 45 records at 20 per page give 1 + 44 \ 20 = 3
    ''' pages, and 40 give 1 + 39 \ 20 = 2. With zero records, (0 - 1) \ 20 truncates to 0, so the
    ''' result is 1 page. A page size of 0 yields 0 pages and avoids dividing by zero.
    ''' </summary>
    ReadOnly Property PageCount() As Integer
        Get
            If Me.m.PageCount = 0 Then
                PageCount = 0
            Else
                PageCount = 1 + (m.RecordCount - 1) \ m.PageCount
            End If
        End Get
    End Property
    ''' <summary>
    ''' Empty getter, so the interface always gets 0.
    ''' </summary>
    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
        End Get
    End Property
    Private ReadOnly Property sKey() As String Implements NodeLib.INode.Key
        Get
            sKey = Key
        End Get
    End Property

    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            SecondaryKey = Key
        End Get
    End Property
    ''' <summary>
    ''' Returns the fixed text regardless of UseLongName.
    ''' </summary>
    Private ReadOnly Property Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            Name = "QUERY"
        End Get
    End Property
    ''' <summary>
    ''' Exposes the current results as the node's subnodes; strRole is ignored.
    ''' </summary>
    Private ReadOnly Property Relatives(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return ResultEntities
        End Get
    End Property

    ''' <summary>
    ''' Works on resolved registry nodes, where Nothing means the children of the
    ''' REG_PROJECTENTITIES node. Without polymorph search, the query is pinned to item 1 of the
    ''' selectable types, so that list must not be empty in that case.
    ''' </summary>
    Private Sub Initialize(ByVal fAdvancedSearchMode As Boolean, ByVal fPolyMorphSearch As Boolean, ByVal vSearchableEntityTypes As RegistryNodes, ByVal fDisableDetailSearch As Boolean)
        'vSearchableEntityTypes Contains registry nodes of the actual searchable entity types
        If IsNothing(vSearchableEntityTypes) Then
            'Start at the top
            m.SelectableEntityTypes = DataBase.RegistryNodes("REG_PROJECTENTITIES").ChildNodes
        Else
            m.SelectableEntityTypes = vSearchableEntityTypes
        End If
        Dim rnRunner As RegistryNode
        WriteLog("Initializing search with types", False)
        For Each rnRunner In m.SelectableEntityTypes
            WriteLog(" name " & rnRunner.NodeName & " key " & rnRunner.Key, False)
        Next
        m.AdvancedSearchMode = fAdvancedSearchMode
        m.PolymorphSearch = fPolyMorphSearch
        m.DisableDetailSearch = fDisableDetailSearch
        ' PopState checks this flag to decide whether to rerun the setup.
        m.Initialized = True
        If Not m.PolymorphSearch Then m.EntityType_Renamed = m.SelectableEntityTypes(1)
    End Sub
    ''' <summary>
    ''' Turns the optional key array into RegistryNodes for the private overload, skipping keys not
    ''' found in the registry. A non-array value leaves an empty list rather than Nothing, so it
    ''' does not fall back to the top-level types.
    ''' </summary>
    Public Sub Initialize(Optional ByVal fAdvancedSearchMode As Boolean = False, Optional ByVal fPolyMorphSearch As Boolean = True, Optional ByVal vSearchableEntityTypes As Object = Nothing, Optional ByVal fDisableDetailSearch As Boolean = False)
        'Initialize search object
        'vSearchableEntityTypes is empty or contains array of the entity types which are enabled for search
        '   The entity types should be identified by key
        Dim I As Integer


        Dim rneRunner As RegistryNode
        Dim rnsSearchableEntityTypes As New RegistryNodes

        If IsNothing(vSearchableEntityTypes) Then
            rnsSearchableEntityTypes = Nothing
        Else
            'Create node list
            rnsSearchableEntityTypes = New RegistryNodes
            If IsArray(vSearchableEntityTypes) Then
                For I = LBound(vSearchableEntityTypes) To UBound(vSearchableEntityTypes)
                    rneRunner = DataBase.RegistryNodes(vSearchableEntityTypes(I))
                    If Not rneRunner Is Nothing Then rnsSearchableEntityTypes.x_Add(rneRunner)
                Next I
            End If
        End If
        Initialize(fAdvancedSearchMode, fPolyMorphSearch, rnsSearchableEntityTypes, fDisableDetailSearch)
    End Sub

    ''' <summary>
    ''' Only resets paging and results and records the mode, leaving the mSearch criteria alone, so
    ''' callers may fill them before or after it. Paging restarts at page 1.
    ''' </summary>
    Private Sub p_InitSearch(ByVal dwSearchMode As enmSearchMode)
        'Reset search results
        m.CurrentPage = 1
        m.RecordCount = 0
        m.PageCount = 0
        If Not m.ResultEntities Is Nothing Then
            With m.ResultEntities
                .Reset_Renamed()
            End With
        End If
        m.ResultEntities = Nothing
        mSearch.SearchMode = dwSearchMode
    End Sub
    ''' <summary>
    ''' Joins the keys of the selectable types as a quoted, comma-separated list. For example, keys
    ''' A and B give ",'A','B'", and Mid from position 2 drops the leading comma to leave "'A','B'".
    ''' With no types the variable is never assigned and is returned as is.
    ''' </summary>
    Private Function p_BuildRootEntityTypeList() As String
        Dim rnsRunner As RegistryNode
        Dim strEntityTypes As String

        For Each rnsRunner In Me.SelectableEntityTypes
            strEntityTypes = strEntityTypes & ",'" & rnsRunner.Key & "'"
        Next
        If Len(strEntityTypes) > 0 Then
            strEntityTypes = Mid(strEntityTypes, 2)
        End If
        Return strEntityTypes
    End Function
    ''' <summary>
    ''' Runs a name or advanced search over one entity type, or over all selectable types when
    ''' EntityType is Nothing. Advanced mode wins over revision mode, which wins over plain name
    ''' search.
    ''' </summary>
    Public Function Search() As _Entities
        'FUNCTIONALITY
        'Searches for entities using the search criterias set up




        'Perform search
        ' Add search criterias
        If EntityType Is Nothing Then
            mSearch.SearchEntityType = p_BuildRootEntityTypeList()
        Else
            mSearch.SearchEntityType = EntityType.Key
        End If
        mSearch.SearchFileType = ""
        mSearch.SearchName = m.SearchName
        mSearch.SearchSelectedEntityGUID = ""
        mSearch.SearchSfB = ""
        mSearch.SearchWork = m.SearchWork
        ' Copies the keys of the chosen status nodes, skipping Nothing entries; Current is Object,
        ' so Key is resolved at run time.
        If Not (m.StatusType Is Nothing) Then
            Dim statuspointer As IEnumerator = m.StatusType.GetEnumerator
            If mSearch.StatusTypes Is Nothing Then mSearch.StatusTypes = New System.Collections.ArrayList
            mSearch.StatusTypes.Clear()
            While (statuspointer.MoveNext())
                If Not (statuspointer.Current Is Nothing) Then mSearch.StatusTypes.Add((statuspointer.Current).Key)
            End While
        Else
            mSearch.StatusTypes = Nothing
        End If
        If m.AdvancedSearchMode Then
            'Include property data in search
            mSearch.SearchPropertiesData = SearchProperties.GetCompareData()
            p_InitSearch(enmSearchMode.smAdvancedSearch)
        ElseIf m.RevisionSearchMode Then
            ' Revision search leaves SearchPropertiesData as it was; p_Search passes DBNull.Value
            ' in that case instead.
            p_InitSearch(enmSearchMode.smRevisionSearch)
        Else
            mSearch.SearchPropertiesData = System.DBNull.Value
            p_InitSearch(enmSearchMode.smNameSearch)
        End If

        Return p_Search()
    End Function
    ''' <summary>
    ''' Searches ET_DETAIL entities tied to the selected entity, keeping the name filter;
    ''' SelectedEntity must be set before calling.
    ''' </summary>
    Public Function SearchDetails()
        'Perform search for a single entity
        ' Add search criterias
        mSearch.SearchEntityType = "ET_DETAIL"
        mSearch.SearchFileType = ""
        mSearch.SearchName = m.SearchName
        mSearch.SearchPropertiesData = System.DBNull.Value
        mSearch.SearchSelectedEntityGUID = m.SelectedEntity.EntityGUID
        mSearch.SearchSfB = ""
        mSearch.SearchWork = ""
        mSearch.StatusTypes = Nothing
        p_InitSearch(enmSearchMode.smDetailSearch)
        Return p_Search()
    End Function
    ''' <summary>
    ''' Searches across all selectable types by the key of the given registry node, which must not
    ''' be Nothing. Name, work and status filters are cleared.
    ''' </summary>
    Public Function SearchSfB(ByVal refSfBValue As Velvotro.RegistryNode)
        'Perform SfB search
        ' Add search criterias
        mSearch.SearchEntityType = p_BuildRootEntityTypeList()
        mSearch.SearchFileType = ""
        mSearch.SearchName = ""
        mSearch.SearchPropertiesData = System.DBNull.Value
        mSearch.SearchSelectedEntityGUID = ""
        mSearch.SearchSfB = refSfBValue.Key
        mSearch.SearchWork = ""
        mSearch.StatusTypes = Nothing
        p_InitSearch(enmSearchMode.smSfBSearch)
        Return p_Search()
    End Function
    ''' <summary>
    ''' Searches files by extension within the project, clearing entity type and the other criteria;
    ''' an empty extension is passed through unchanged.
    ''' </summary>
    Public Function SearchFiles(Optional ByVal strFileExt As String = "")
        'FUNCTIONALITY
        'Perform file search

        'Add search criterias
        mSearch.SearchEntityType = ""
        mSearch.SearchFileType = strFileExt
        mSearch.SearchName = ""
        mSearch.SearchPropertiesData = System.DBNull.Value
        mSearch.SearchSelectedEntityGUID = ""
        mSearch.SearchSfB = ""
        mSearch.SearchWork = ""
        mSearch.StatusTypes = Nothing
        p_InitSearch(enmSearchMode.smFileSearch)
        Return p_Search()
    End Function
    ' Populate result list provided by the query object according to the "criterias" provided
    ' by the search type
    Private Function p_Search() As _Entities

        ' Each Location call receives m.RecordCount, m.PageCount and m.CurrentPage alongside the
        ' criteria; the PageCount property later reads the first two back from m.
        Dim objResultRecordSet As DataTableReader

        ' GotoPage calls this directly without p_InitSearch, so the previous page's list is reset
        ' and released here too.
        If Not m.ResultEntities Is Nothing Then
            With m.ResultEntities
                .Reset_Renamed()
            End With
        End If
        m.ResultEntities = Nothing


        ' Until a search method has run, the mode holds its default 0, which is smNameSearch.
        Select Case mSearch.SearchMode
            Case Query.enmSearchMode.smRevisionSearch
                ' Sök bland den valda entitetens versioner
                WriteLog("Doing revision search " & m.SelectedEntity.EntityGUID, False)
                ' Needs SelectedEntity set; property compare data is passed as DBNull.Value
                ' whatever mSearch holds.
                objResultRecordSet = DataBase.Location.SearchRevisedEntities(DataBase, m.Project_Renamed.ProjectGUID, m.SelectedEntity.EntityGUID, mSearch.SearchName, mSearch.SearchSfB, mSearch.SearchWork, DataBase.CurrentLanguage.LanguageCode, mSearch.SearchEntityType, m.RecordCount, m.PageCount, DBNull.Value, "PROP_NAME", m.CurrentPage, False, mSearch.StatusTypes)

            ' Name, advanced and classification searches share one call and differ only in the
            ' criteria filled beforehand.
            Case Query.enmSearchMode.smNameSearch, Query.enmSearchMode.smAdvancedSearch, Query.enmSearchMode.smSfBSearch
                WriteLog("Searching for entities m.Project_Renamed.ProjectGUID: " & m.Project_Renamed.ProjectGUID & " .SearchWork " & mSearch.SearchWork, False)
                objResultRecordSet = DataBase.Location.SearchEntities(DataBase, m.Project_Renamed.ProjectGUID, mSearch.SearchName, mSearch.SearchSfB, mSearch.SearchWork, DataBase.CurrentLanguage.LanguageCode, mSearch.SearchEntityType, m.RecordCount, m.PageCount, mSearch.SearchPropertiesData, "PROP_NAME", m.CurrentPage, False, mSearch.StatusTypes)
            Case Query.enmSearchMode.smDetailSearch
                WriteLog("Detail search m.Project_Renamed.ProjectGUID:" & m.Project_Renamed.ProjectGUID, False)
                objResultRecordSet = DataBase.Location.SearchDetails(DataBase, m.Project_Renamed.ProjectGUID, mSearch.SearchName, DataBase.CurrentLanguage.LanguageCode, mSearch.SearchEntityType, mSearch.SearchSelectedEntityGUID, m.RecordCount, m.PageCount, mSearch.SearchPropertiesData, "PROP_NAME", m.CurrentPage, False)
            Case Query.enmSearchMode.smFileSearch
                WriteLog("DataBase.Location.SearchFilesByType m.Project_Renamed.ProjectGUID:" & m.Project_Renamed.ProjectGUID, False)
                objResultRecordSet = DataBase.Location.SearchFilesByType(DataBase, DataBase.CurrentLanguage.LanguageCode, m.Project_Renamed.ProjectGUID, mSearch.SearchFileType, m.RecordCount, m.PageCount, m.CurrentPage)
        End Select

        ' A fresh list is filled from the returned reader, together with the database and the
        ' parent project.
        m.ResultEntities = New Velvotro.Entities(Desktop.DefaultInstance, mEventManager)
        m.ResultEntities.x_PopulateFromRecordset2(objResultRecordSet, DataBase, Me.Project)
        Dim entities As Velvotro._Entities = m.ResultEntities

        WriteLog("Search returned " & entities.Count.ToString() & " entities ", False)
        Return entities
    End Function

    ''' <summary>
    ''' Friend setter with the same effect as setting Key.
    ''' </summary>
    Friend Sub x_SetKey(ByVal NewVal As String)
        m.Key_Renamed = NewVal
    End Sub

    ''' <summary>
    ''' Links the query to its project; DataBase, SearchProperties and every search read through it.
    ''' </summary>
    Friend Sub x_SetParent(ByRef refProject As Project)
        m.Project_Renamed = refProject
    End Sub

    ''' <summary>
    ''' Ignores pages outside 1 to PageCount, so NextPage on the last page and PreviousPage on page
    ''' 1 do nothing. Otherwise reruns p_Search with the current mSearch criteria. No return value
    ''' is set, so the function returns Nothing.
    ''' </summary>
    Public Function GotoPage(ByVal NewPage As Integer)
        If NewPage >= 1 And NewPage <= Me.PageCount Then
            m.CurrentPage = NewPage
            p_Search()
        End If
    End Function

    Public Sub NextPage()
        GotoPage(m.CurrentPage + 1)
    End Sub

    Public Sub PreviousPage()
        GotoPage(m.CurrentPage - 1)
    End Sub

    ''' <summary>
    ''' Empty body, so the interface gets the enum's zero value for every action code.
    ''' </summary>
    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality

    End Function

    ''' <summary>
    ''' Resets the result list without dropping it or touching the criteria.
    ''' </summary>
    Public Sub Reset_Renamed()
        If Not m.ResultEntities Is Nothing Then
            m.ResultEntities.Reset_Renamed()
        End If
    End Sub

    ''' <summary>
    ''' Clears results, the name and work criteria and the entity type; the field is set directly,
    ''' so the cached SearchProperties are kept.
    ''' </summary>
    Public Sub Clear()

        Reset_Renamed()
        m.ResultEntities = Nothing
        m.EntityType_Renamed = Nothing
        m.SearchName = ""
        m.SearchWork = ""

    End Sub
    ''' <summary>
    ''' Drops results, the cached search properties and the selectable types, but keeps the name,
    ''' work and entity type.
    ''' </summary>
    Public Sub ClearAll()
        Reset_Renamed()
        m.ResultEntities = Nothing
        m.SearchProperties = Nothing
        m.SelectableEntityTypes = Nothing
    End Sub

    ''' <summary>
    ''' Saved search settings with the newest on top; PopState takes them in reverse order of
    ''' PushState.
    ''' </summary>
    Dim mStateStack As New Stack(Of udtSearchSettings)
    ''' <summary>
    ''' Stores a udtSearchSettings built from m; the two log lines compare the live and stored work
    ''' values.
    ''' </summary>
    Public Sub PushState()
        Dim state As New udtSearchSettings(m)
        mStateStack.Push(state)
        WriteLog("Pushing serach state ", False)
        WriteLog(" m.SearchWork: " & m.SearchWork & " state.SearchWork " & state.SearchWork, False)

        WriteLog(" m.SearchWork: " & m.SearchWork & " mStateStack.Peek().SearchWork " & mStateStack.Peek().SearchWork, False)
    End Sub
    ''' <summary>
    ''' Peek runs before Pop, so calling this with an empty stack throws InvalidOperationException.
    ''' Only m is replaced; mSearch keeps the criteria of the last search run.
    ''' </summary>
    Public Sub PopState()
        WriteLog("popping search state", False)
        WriteLog(" m.SearchWork: " & m.SearchWork & " mStateStack.Peek().SearchWork " & mStateStack.Peek().SearchWork, False)
        m = mStateStack.Pop()
        ' The argument is typed RegistryNodes, so this binds to the private overload and uses the
        ' restored list as it is. If ClearAll left it Nothing, the top-level entity types are
        ' used. Without polymorph search, this also resets EntityType to item 1, replacing the
        ' restored one. A state pushed before the query was set up stays not set up.
        If m.Initialized Then Initialize(m.AdvancedSearchMode, m.PolymorphSearch, m.SelectableEntityTypes, m.DisableDetailSearch)
        WriteLog(" after pop m.SearchWork: " & m.SearchWork, False)

    End Sub
    ''' <summary>
    ''' Takes the event manager that result lists are created with; the query still needs
    ''' x_SetParent before any search.
    ''' </summary>
    Public Sub New(ByVal eventManager As EventManager)
        mEventManager = eventManager
        WriteLog("created query", False)
    End Sub

End Class
