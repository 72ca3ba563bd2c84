' Implements a project as a wrapper around an inner entity (mEntity), which answers most IEntity
' members, while per-project state such as cached queries, users, counts and the report object
' lives in m. Counts, users, sub folders and work lists are read through data readers from
' Location(), then turned into node trees or Entities collections and, for counts and users,
' cached until refreshed or reset. ExportTo copies entity types in turn to another project through
' the desktop clipboard, paging an EXPORT query and relinking works by GUID, while raising
' progress and cancel events. ProjectUser must be set, by x_Initialize or by InitFromProject on
' connection, before the access checks in WriteAccess and QueryFunctionality read its security
' level.
Imports System.Data.Common

<System.Runtime.InteropServices.ProgId("Project_NET.Project")> _
Partial Public Class Project
    Inherits IEntityBase
    Implements NodeLib.INode, _IQueryObject, IEntity

    ''' <summary>
    ''' Raised only through x_WorksUpdated, so other classes in the assembly can signal that the
    ''' project's works changed.
    ''' </summary>
    Public Shadows Event WorksUpdated()

    ''' <summary>
    ''' fCanceled is passed by reference so a handler can ask to stop; the export code checks it
    ''' after every raise of this event.
    ''' </summary>
    Public Shadows Event ProcessMessage(ByVal enmMessageType As Enums.enmMessageType, ByVal strMessage As String, ByVal shtPercentCompleted As Short, ByRef fCanceled As Boolean)
    Public Shadows Event ProcessCanceled()
    ''' <summary>
    ''' The export raises this with True just before each search or page fetch and with False right
    ''' after it.
    ''' </summary>
    Public Shadows Event ProcessSearching(ByVal fStart As Boolean)

    ''' <summary>
    ''' Asks the location whether another entity already has this SFB number with the current
    ''' PROP_SFBREVISIONNO, and raises error vbObjectError + 3000 if so; otherwise it returns
    ''' without a value.
    ''' </summary>
    Public Function ExistsSfbRevision(ByRef strSfbNo As String)
        If mEntity.Location.ExistsSfbRevision(mEntity, strSfbNo, mEntity.Properties.item("PROP_SFBREVISIONNO").ValueText) Then
            Err.Raise(vbObjectError + 3000, "", My.Resources.RES_SAME_INDEX_EXISTS)
        End If
    End Function

    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            ' A project never reports revisions; the getter always returns False.
            Dim fResult As Boolean = False
            Return fResult
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal value As String)
            Dim Result As String
            ' The property lookup itself is the condition, so the value is stored through
            ' x_SetValue only when that lookup converts to True; otherwise the assignment has no
            ' effect.
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                Result = value
                mEntity.Properties.item("PROP_REVISION_STATUS").x_SetValue(Result)
                value = Result
            End If
        End Set
    End Property

    Public Property ActiveQuery() As String
        Get
            ' An unset or empty key becomes "MAIN", and the default is written back, so later
            ' reads and the node roles in NodeLib_Nodes agree on the same query name.
            If m.ActiveQuery = "" Then m.ActiveQuery = "MAIN"
            Return m.ActiveQuery
        End Get
        Set(ByVal Value As String)
            m.ActiveQuery = Value
        End Set
    End Property

    Public ReadOnly Property ReportObject() As IEntity
        Get
            ' Created once on first use through CreateRootEntity, so it gets the "(ny)" name
            ' suffix; DirectCast throws if the created entity is not a Report.
            If m.Report_Renamed Is Nothing Then
                m.Report_Renamed = DirectCast(CreateRootEntity("ET_REPORT"), Report)
            End If
            Return m.Report_Renamed
        End Get
    End Property

    Public Overridable ReadOnly Property ProjectUser() As ProjectUser
        Get
            ' Nothing until x_Initialize or InitFromProject has run; WriteAccess guards against
            ' that, but QueryFunctionality reads SecurityLevel directly.
            Return m.ProjectUser_Renamed
        End Get
    End Property


    'IEntity
    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            ' A project is never attached to a work description: the getter always returns False
            ' and the setter discards the value.
            Dim fResult As Boolean = False
            Return fResult
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            ' Always an empty name, matching the False returned by
            ' Entity_AttachedToWorkDescription; the setter discards the value.
            Dim Result As String = ""
            Return Result
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            ' A project never has an external reference.
            Dim fResult As Boolean = False
            Return fResult
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            ' Read by QueryFunctionality to disable properties, send and delete until the project
            ' has been saved.
            Return mEntity.IsNew
        End Get
    End Property


    'ProjectClass
    Public ReadOnly Property WriteAccess() As Boolean
        Get
            ' Any level other than read-only gives write access; with no ProjectUser the getter
            ' ends without Return and so yields False.
            If ProjectUser IsNot Nothing Then
                Return ProjectUser.SecurityLevel <> KernelData.Enums.enmAccessCredentials.acReadOnly
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a cloned snapshot of the SFB registry subtree in which each node's Dummy holds a
    ''' count, and sums all counts into m.DemoCount; the result is cached until fRefresh is True.
    ''' </summary>
    Public ReadOnly Property SFBCount(Optional ByVal fRefresh As Boolean = False) As RegistryNode
        Get
            Dim dbr As DbDataReader = Nothing
            Dim objRegistryNodes As RegistryNodes = DataBase.RegistryNodes
            Dim objValueNode As RegistryNode, objColumnNode As RegistryNode
            If m.SFBCount Is Nothing Or fRefresh Then
                m.DemoCount = 0
                Try
                    ' Marks every node under SFB with -1 so that, after reading, a -1 still means
                    ' no counted descendant and 0 means a branch on the path to a counted value.
                    objRegistryNodes("SFB").ClearDummies(-1)
                    dbr = Me.Location().GetSFBCount(Me, "", "")
                    Do While dbr.Read
                        objValueNode = objRegistryNodes(dbr("ValueNodeKey"))
                        objColumnNode = objValueNode.ParentNode
                        If objColumnNode IsNot Nothing Then
                            ' Walks up from the value node to SFB, turning -1 into 0; it stops at
                            ' the first ancestor that is already 0, so shared branches are walked
                            ' only once. Example: rows X (3) and Y (2) under column C: X turns C
                            ' to 0, Y stops at C at once.
                            Do While Not (objColumnNode.Key = "SFB") And objColumnNode.Dummy = -1
                                objColumnNode.Dummy = 0
                                objColumnNode = objColumnNode.ParentNode
                            Loop
                        End If
                        objRegistryNodes(dbr("ValueNodeKey")).Dummy = dbr(1)
                        ' Continuing the example, DemoCount ends at 3 + 2 = 5.
                        m.DemoCount += Val(dbr(1))
                    Loop
                    ' The clone keeps the counts, because the Finally block resets the shared
                    ' registry nodes to DBNull right after this line.
                    m.SFBCount = objRegistryNodes("SFB").Clone(Nothing)
                Finally
                    If dbr IsNot Nothing Then dbr.Close()
                    objRegistryNodes("SFB").ClearDummies(DBNull.Value)
                End Try
            End If
            Return m.SFBCount
        End Get
    End Property

    Public ReadOnly Property FileTypeCount(Optional ByVal fRefresh As Boolean = False) As NodeLib.Nodes
        'Project specific 
        'Returns a nodes-instance containing filetypes as nodes with .Quantity property set
        Get
            ' Lists one node per file type with its file count, cached in m.FileTypeCount until
            ' fRefresh is True.
            If fRefresh Or m.FileTypeCount Is Nothing Then
                m.FileTypeCount = New NodeLib.Nodes
                ' From here on, errors are ignored and the next statement runs, so a failing
                ' reader leaves an empty Nodes cached and a failing row is skipped part way.
                On Error Resume Next
                Dim dbr As DbDataReader = Me.Location().GetFileTypeCount(Me)
                If Err.Number = 0 Then
                    Do While dbr.Read
                        Dim objFileInfo As CFileInfo
                        Dim objNewNode As New NodeLib.Node
                        objFileInfo = New CFileInfo(Desktop)
                        ' The file info is fed a made-up file name with the type key as its
                        ' extension, only so that TypeName_Renamed can be derived from it.
                        objFileInfo.x_Initialize("dummy." & dbr("FileTypeKey") & "")
                        ' Node key is the type key; the text is the type name, the pattern and the
                        ' count, e.g. key "doc" with 4 files gives "<type name>[*.doc] (4)".
                        objNewNode.Init(dbr("FileTypeKey"), objFileInfo.TypeName_Renamed & "[*." & dbr("FileTypeKey") & "] (" & dbr("FileCount") & ")", 0, Nothing, Nothing)
                        objFileInfo = Nothing
                        m.FileTypeCount.Add(objNewNode)
                    Loop
                    dbr.Close()
                End If
            End If
            Return m.FileTypeCount
        End Get
    End Property

    ReadOnly Property IEntity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Return mEntity.GuarantyStamp
        End Get
    End Property

    ReadOnly Property Users() As Users
        Get
            ' Read on first access through p_ReadProjectUsers; ResetUsers clears the cache so the
            ' next access reads the users again.
            If m.Users_Renamed Is Nothing Then
                p_ReadProjectUsers()
            End If
            Return m.Users_Renamed
        End Get
    End Property

    ReadOnly Property IEntity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return mEntity.ChangedBy
        End Get
    End Property

    ReadOnly Property IEntity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return mEntity.ChangedDate
        End Get
    End Property

    Friend Property x_DemoCount() As Integer
        Get
            ' Calls SFBCount only for its side effect, so m.DemoCount is computed on first use;
            ' the returned node is not used.
            Dim objSFBCount As RegistryNode = SFBCount(False)
            Return m.DemoCount
        End Get
        Set(ByVal value As Integer)
            ' Adds one to the count whatever value is assigned.
            m.DemoCount += 1
        End Set
    End Property

    ReadOnly Property IEntity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property

    ReadOnly Property IEntity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return mEntity.CreatedDate
        End Get
    End Property

    Property IEntity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return mEntity.EditMode
        End Get
        Set(ByVal value As Boolean)
            mEntity.EditMode = value
        End Set
    End Property

    Property IEntity_PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal value As Boolean)
            mEntity.PreviewMode = value
        End Set
    End Property

    ReadOnly Property IsProductBank() As Boolean
        Get
            ' DirectCast throws if PROP_PROJECTYPE holds something other than a RegistryNode or
            ' Nothing.
            Dim objProjType As RegistryNode = DirectCast(mEntity.Properties.item("PROP_PROJECTYPE").Value, RegistryNode)
            If objProjType IsNot Nothing Then
                ' True only for the PT_PRODUCTBANK key; when no type is set the getter ends
                ' without Return and yields False.
                Return objProjType.Key = "PT_PRODUCTBANK"
            End If
        End Get
    End Property

    ReadOnly Property IEntity_IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property

    ReadOnly Property IEntity_EntityDescription() As String Implements IEntity.EntityDescription
        Get
            ' The description comes from the owning database, not from the inner entity.
            Return DataBase.Description
        End Get
    End Property

    ReadOnly Property IEntity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Return mEntity.Children(strRoleKey)
        End Get
    End Property

    ReadOnly Property ProjectName() As String
        Get
            ProjectName = mEntity.EntityName
        End Get
    End Property

    ReadOnly Property ProjectGUID() As String
        Get
            Return mEntity.EntityGUID
        End Get
    End Property

    Property InternetShared() As Boolean
        Get
            Return m.InternetShared
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is stored locally, then persisted through the location, and this project's
            ' node is redrawn so its shared state shows; the getter only reads the local flag.
            m.InternetShared = Value
            Me.Location().SetShareStatus(Me, Value)
            Desktop.RedrawItem_Renamed(DirectCast(Me, NodeLib.INode), False, False, True, True, False, "")
        End Set
    End Property

    ReadOnly Property IEntity_DataBase() As Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    ReadOnly Property NodeLib_Node_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            ' Double-clicking or otherwise activating the node opens the project.
            Return enmDocumentActions.actOpen
        End Get
    End Property

    Private ReadOnly Property NodeLib_Node_Key() As String Implements NodeLib.INode.Key
        Get
            Return Me.Key
        End Get
    End Property

    Private ReadOnly Property NodeLib_Node_Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            If UseLongName Then
                ' The long form joins the project name and the database's long name, e.g. "Alpha -
                ' " followed by that name.
                Return ProjectName & " - " & DirectCast(DataBase, NodeLib.INode).Name(True)
            Else
                Return ProjectName
            End If
        End Get
    End Property

    Private ReadOnly Property NodeLib_Nodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            ' "MAIN" and "DETAILSEARCH" return the cached results of the query with that key,
            ' creating it if needed; any other role, including the empty default, reads the sub
            ' folders from the location again on each call.
            Select Case strRole
                Case "MAIN", "DETAILSEARCH"
                    Return QueryObject(strRole).ResultEntities
                Case Else
                    Return SubFolderEntities()
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryObject(ByVal strKey As String) As Query
        Get
            ' Goes through the interface implementation so both public and interface callers share
            ' the same query cache.
            Return CType(Me, _IQueryObject).QueryObject(strKey)
        End Get
    End Property

    Private ReadOnly Property IQueryObject_QueryObject(ByVal strKey As String) As Query Implements _IQueryObject.QueryObject
        Get
            ' Queries are created on first request for a key, given this project as parent and the
            ' key, and kept until DeleteQuery or Reset; e.g. two calls for "EXPORT" return the
            ' same instance unless DeleteQuery("EXPORT") runs in between.
            If m.QueryObjects Is Nothing Then m.QueryObjects = New NodeLib.Nodes
            If Not m.QueryObjects.Contains(strKey) Then
                Dim objQuery As New Query(mEventManager)
                objQuery.x_SetParent(Me)
                objQuery.x_SetKey(strKey)
                m.QueryObjects.Add(objQuery)
                Return objQuery
            Else
                Return DirectCast(m.QueryObjects.Item(strKey), Query)
            End If
        End Get
    End Property

    Private Function IEntity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        ' Starts from the inner entity's options and appends OPT1 and OPT2, whose values 1 and 2
        ' match the dwPrintOptions cases in Entity_PrintEntity, then the report's options, which
        ' the Case Is >= 100 branch expects.
        Dim objParentResult As NodeLib.Nodes = mEntity.GetPrintOptions()
        Dim objReportResult As NodeLib.Nodes
        Dim objNewNode As NodeLib.Node
        objNewNode = New NodeLib.Node
        objNewNode.Init("OPT1", "Projekt information/beskrivelse", 1, "PRINTOPTION", Nothing)
        objParentResult.Add(objNewNode)
        objNewNode = Nothing
        objNewNode = New NodeLib.Node
        objNewNode.Init("OPT2", "Projekt tilbudsliste", 2, "PRINTOPTION", Nothing)
        objParentResult.Add(objNewNode)
        ' Creates the report object here if it does not exist yet.
        objReportResult = ReportObject.GetPrintOptions
        For Each objNewNode In objReportResult
            objParentResult.Add(objNewNode)
        Next
        Return objParentResult
    End Function

    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        ' 0 prints the description, 1 the DESC_PROJECT memo, 2 throws, and 100 or more goes to the
        ' report; other values print nothing, and the function returns Nothing in every case.
        Select Case dwPrintOptions
            Case 0      'Printing only project description (description inherited from entity + introduction page:
                modDocument.ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
            Case 1      'Print project memo
                modDocument.DOCUMENT_PRINTENTITY(refEntityDocument, Me, mEntity.DataBase.RegistryNodes("DESC_PROJECT"), Nothing, Nothing)
            Case 2
                Throw New Exception("Print tender list funktionalitet er udkommenteret")
            Case Is >= 100
                ReportObject.PrintEntity(refEntityDocument, dwPrintOptions, Nothing)
        End Select
    End Function

    Private Function x_ExportEntityType(ByVal strEntityType As String, ByVal refDestProject As Project) As Boolean
        ' Uses its own "EXPORT" query so the MAIN query and its displayed list are not touched by
        ' the export.
        Dim objQuery As Query = QueryObject("EXPORT")
        Dim fCanceled As Boolean
        ' Cancelling at this first message or during copying returns False, so ExportTo stops.
        RaiseEvent ProcessMessage(Enums.enmMessageType.enmProgress, "Søger", 0, fCanceled)
        If fCanceled Then
            Return False
        Else
            With objQuery
                ' The query is switched to the registry node of the requested type before
                ' searching, so only entities of that type are returned.
                .EntityType = DataBase.RegistryNodes(strEntityType)
                'Disable CheckFilters
                RaiseEvent ProcessSearching(True)
                .Search()
                RaiseEvent ProcessSearching(False)
                ' i keeps counting across pages, so the percent reflects progress through all
                ' results; e.g. the 10th entity with RecordCount 40 gives 10 * 100 \ 40 = 25, and
                ' values above 100 are capped.
                Dim fFinished As Boolean = False, i As Integer, shtPercentCompleted As Integer
                Do
                    Dim objEntity As IEntity
                    For Each objEntity In objQuery.ResultEntities
                        i += 1
                        shtPercentCompleted = i * 100 \ objQuery.RecordCount
                        If shtPercentCompleted > 100 Then
                            shtPercentCompleted = 100
                        End If
                        RaiseEvent ProcessMessage(Enums.enmMessageType.enmProgress, "Kopierer " & objEntity.EntityName, shtPercentCompleted, fCanceled)
                        If fCanceled Then
                            ' The query is removed on cancel too, so the next export starts from a
                            ' fresh EXPORT query.
                            objQuery.Clear()
                            IQueryObject_DeleteQuery("EXPORT")
                            Return False
                        Else
                            ' Each entity goes through the clipboard on its own: copy, let the UI
                            ' process pending messages, paste into the destination with the
                            ' export's prompt and overwrite flags, then relink its work.
                            Desktop.ClipboardData.Copy(objEntity)
                            System.Windows.Forms.Application.DoEvents()
                            Desktop.ClipboardData.Paste(refDestProject, m.DontAsk, m.AlwaysOverwrite)
                            ' The last copied root is taken as the copy of this entity.
                            x_ExportWorkLink(objEntity, Desktop.ClipboardData.CopiedRoots.Item(Desktop.ClipboardData.RootsCopiedCount))
                            ' The source entity is reset once its copy exists.
                            objEntity.Reset_Renamed()
                        End If
                    Next
                    ' Fetches the next page until the last one has been processed; the For Each
                    ' above then runs over the new results.
                    If objQuery.CurrentPage < objQuery.PageCount Then
                        'Disable CheckFilters
                        RaiseEvent ProcessSearching(True)
                        objQuery.NextPage()
                        RaiseEvent ProcessSearching(False)
                    Else
                        fFinished = True
                    End If
                Loop Until fFinished
                ' Normal completion removes the EXPORT query just as a cancel does.
                objQuery.Clear()
                IQueryObject_DeleteQuery("EXPORT")
                Return True
            End With
        End If
    End Function

    ''' <summary>
    ''' The copy loses references to other entities, so a part's link to its work (PROP_WORKTYPE,
    ''' which groups the tender list) is set again here: works are copied first and remembered by
    ''' their original's GUID, and a copied part or detail takes the copy of its original's work.
    ''' </summary>
    Private Sub x_ExportWorkLink(ByVal refEntity As IEntity, ByVal refCopy As IEntity)
        ' Works are stored by their source GUID; Collection.Add raises an error on a key already
        ' present, which in ExportTo leads to LEAVE.
        Select Case refEntity.EntityType.Key
            Case "ET_WORK"
                m.ExportedWorks.Add(refCopy, refEntity.EntityGUID)
            Case "ET_BUILDINGPART", "ET_DETAIL"
                ' A read link is a node whose key is the work's GUID.
                Dim objWork As NodeLib.INode = refEntity("RL_WORKDESCR")(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value
                ' Only works copied in this export are matched; otherwise the copy keeps what the
                ' paste gave it. The copy is saved so the new link is stored.
                If objWork IsNot Nothing AndAlso m.ExportedWorks.Contains(objWork.Key) Then
                    refCopy("RL_WORKDESCR")(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value = m.ExportedWorks(objWork.Key)
                    refCopy.Save()
                End If
        End Select
    End Sub

    Public Function ExportTo(ByVal refDestProject As Project)
        ' Process events are switched off for the whole export. The previous state is restored at
        ' SKIP, which every path reaches, including any runtime error, which On Error GoTo LEAVE
        ' reports as a cancel.
        Dim fStartEvents As Boolean = Desktop.x_EnableProcessEvents(False)
        Dim fCanceled As Boolean
        On Error GoTo LEAVE
        ' Prompt and overwrite flags and the work map start empty for each export, so works from
        ' an earlier export are never matched.
        m.AlwaysOverwrite = False
        m.DontAsk = False
        m.ExportedWorks = New Collection
        RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Starter eksport", 0, fCanceled)
        ' With no destination only the start message is raised, and the function jumps straight to
        ' SKIP without a cancel notice.
        If refDestProject IsNot Nothing Then
            If DataBase.RegistryNodes("ET_WORK") IsNot Nothing Then
                RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Kopierer arbejder", 5, fCanceled)
                If fCanceled Then GoTo LEAVE
                ' Works are copied only when the registry defines ET_WORK. Every type is copied
                ' in a fixed order, and the copy stops as soon as one reports a cancel.
                If Not x_ExportEntityType("ET_WORK", refDestProject) Then GoTo LEAVE
            End If
            ' Each step message carries a fixed overall percent, while the per-entity percent
            ' inside x_ExportEntityType starts again at 0 for each type.
            RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Kopierer bygningsdele", 10, fCanceled)
            If fCanceled Then GoTo LEAVE
            If Not x_ExportEntityType("ET_BUILDINGPART", refDestProject) Then GoTo LEAVE
            RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Kopierer detaljer", 30, fCanceled)
            If fCanceled Then GoTo LEAVE
            If Not x_ExportEntityType("ET_DETAIL", refDestProject) Then GoTo LEAVE
            RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Kopierer kontakter", 50, fCanceled)
            If fCanceled Then GoTo LEAVE
            If Not x_ExportEntityType("ET_CONTACT", refDestProject) Then GoTo LEAVE
            RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Kopierer filer", 60, fCanceled)
            If fCanceled Then GoTo LEAVE
            If Not x_ExportEntityType("ET_FILE", refDestProject) Then GoTo LEAVE
            RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Kopierer dokumenter", 75, fCanceled)
            If fCanceled Then GoTo LEAVE
            If Not x_ExportEntityType("ET_DOCUMENT", refDestProject) Then GoTo LEAVE
            RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Kopierer rum", 90, fCanceled)
            If fCanceled Then GoTo LEAVE
            If Not x_ExportEntityType("ET_ROOM", refDestProject) Then GoTo LEAVE
            ' Reached only when every type returned True and no step message reported a cancel.
            RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Færdig", 100, fCanceled)
        End If
        GoTo SKIP
' LEAVE is reached through a cancel or a runtime error. A normal finish jumps past it.
LEAVE:
        ' The cancel event comes first, followed by a final message; the fCanceled value that
        ' message returns is not used.
        RaiseEvent ProcessCanceled()
        RaiseEvent ProcessMessage(Enums.enmMessageType.enmOK, "Operationen blev annulleret", 100, fCanceled)
SKIP:
        ' Restores the process-event state saved at the start, on success, cancel or error alike.
        Desktop.x_EnableProcessEvents(fStartEvents)
    End Function


    'Register Nodes    
    Public Overridable Function CreateRootEntity(ByVal EntityType As String) As IEntity
        ' Every new root entity is named after its type's registry node with "(ny)" appended.
        Dim objResult As IEntity = MACRO_CREATEENTITY(DataBase, Me, EntityType, mEventManager, True, Nothing, Me.Desktop, Nothing)
        objResult.Properties.item("PROP_NAME").Value = objResult.EntityType.RegistryNode.NodeName & " (ny)"
        If EntityType = "ET_FOLDER" Then
            ' A new folder gets the ET_FOLDER registry node as its project type.
            objResult.Properties.item("PROP_PROJECTYPE").Value = objResult.DataBase.RegistryNodes("ET_FOLDER")
        End If
        Return objResult
    End Function

    Function IEntity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        Return mEntity.AddChild(refItem)
    End Function

    Function IEntity_AcceptChild(ByVal refItem As NodeLib.INode) As Boolean Implements IEntity.AcceptChild
        Return mEntity.AcceptChild(refItem)
    End Function

    Friend Sub x_WorksUpdated()
        ' Called by other classes of the assembly to notify WorksUpdated listeners.
        RaiseEvent WorksUpdated()
    End Sub

    ''' <summary>
    ''' Both overloads ask the location within this project: this one matches by type and name, the
    ''' other by GUID.
    ''' </summary>
    Public Function EntityExists(ByVal strEntityType As String, ByVal strEntityName As String) As Boolean
        'Database function used by Javascript/HTML Programming
        Return Me.Location().EntityExists(Me, strEntityType, strEntityName)
    End Function

    Public Function EntityExists(ByVal strEntityGUID As String)
        'Database function used by JavaScript/HTML programming
        Return Me.Location().EntityExists(Me, strEntityGUID)
    End Function

    'ProjectClass - Cloneable
    Protected Overloads Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Debugger.Break()
    End Function

    Function IEntity_Node() As NodeLib.Node Implements IEntity.Node
        Return mEntity.Node()
    End Function

    Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function

    Public Function EnterprisesAndWorks() As NodeLib.Nodes
        ' Groups works under enterprise nodes: objtNodes is a lookup by enterprise key, and
        ' objlNodes the result ordered by REG_ENTERPRISETYPES; works without an enterprise are
        ' dropped.
        Dim objWorks As _Entities = WorkEntities()
        Dim objWork As IEntity
        Dim objlNodes As New NodeLib.Nodes, objtNodes As New NodeLib.Nodes, objNode As NodeLib.Node
        Dim objEnterprise As RegistryNode
        For Each objWork In objWorks
            objEnterprise = objWork.Properties.item("PROP_ENTERPRISE").Value
            If objEnterprise IsNot Nothing AndAlso Not objtNodes.Contains(objEnterprise.Key) Then
                objNode = New NodeLib.Node
                objNode.Init(objEnterprise.Key, objEnterprise.NodeName, 0, Nothing, Nothing)
                objNode.Tag = "ENTERPRISE"
                objtNodes.Add(objNode)
            End If
            Dim objNodes As NodeLib.Nodes
            If objEnterprise IsNot Nothing Then
                ' The new node's SubNodes("") collection holds its works; CType throws if it is
                ' not a Nodes instance.
                objNodes = CType(objtNodes.Item(objEnterprise.Key).SubNodes(""), NodeLib.Nodes)
                objNodes.Add(objWork)
            End If
        Next

        ' Order comes from the registry, not from the order works were met; e.g. works A under E2
        ' and B under E1, registry order E1, E2, give E1:{B}, E2:{A}. Enterprises missing from the
        ' registry are dropped.
        For Each objEnterprise In DataBase.RegistryNodes("REG_ENTERPRISETYPES").ChildNodes
            If objtNodes.Contains(objEnterprise.Key) Then objlNodes.Add(objtNodes.Item(objEnterprise.Key))
        Next
        objtNodes = Nothing
        Return objlNodes
    End Function

    Public Function EnterprisesAndWorksAndTenderlists() As NodeLib.Nodes
        ' Same grouping as EnterprisesAndWorks, over works and tender lists, using EnprepriseNode
        ' for the enterprise level.
        Dim objWorks As _Entities = AssociatedEntrepriseEntities()
        Dim objWork As IEntity
        Dim objlNodes As New NodeLib.Nodes, objtNodes As New NodeLib.Nodes, objNode As NodeLib.Node
        Dim objEnterprise As RegistryNode
        For Each objWork In objWorks
            objEnterprise = objWork.Properties.item("PROP_ENTERPRISE").Value
            If objEnterprise IsNot Nothing AndAlso Not objtNodes.Contains(objEnterprise.Key) Then
                objNode = New EnprepriseNode
                objNode.Init(objEnterprise.Key, objEnterprise.NodeName, 0, Nothing, Nothing)
                objNode.Tag = "ENTERPRISE"
                objtNodes.Add(objNode)
            End If
            Dim objNodes As NodeLib.Nodes
            If objEnterprise IsNot Nothing Then
                objNodes = CType(objtNodes.Item(objEnterprise.Key).SubNodes(""), NodeLib.Nodes)
                objNodes.Add(objWork)
            End If
        Next
        For Each objEnterprise In DataBase.RegistryNodes("REG_ENTERPRISETYPES").ChildNodes
            If objtNodes.Contains(objEnterprise.Key) Then objlNodes.Add(objtNodes.Item(objEnterprise.Key))
        Next
        objtNodes = Nothing
        Return objlNodes
    End Function

    Public Function WorkNodes() As NodeLib.Nodes
        'Task for Project
        Dim objEntity As IEntity
        Dim objNode As NodeLib.Node
        Dim objWorkNodes As New NodeLib.Nodes
        ' Each call reads the works from the location again; one node per work entity.
        For Each objEntity In WorkEntities()
            objNode = objEntity.Node()
            objWorkNodes.Add(objNode)
        Next
        Return objWorkNodes
    End Function

    Public Function AssociatedEntrepriseEntities() As _Entities
        Dim objEntities As New Entities(Desktop, mEventManager)
        Dim objWorks As New NodeLib.Nodes
        ' A new collection is read from the location on every call; nothing is cached.
        objEntities.x_PopulateFromRecordset2(Me.Location().GetWorkAndTenderlistTypes(Me), DataBase, Me)
        Return objEntities
    End Function

    Public Function WorkEntities() As _Entities
        'Task for Project
        Dim objEntities As New Entities(Desktop, mEventManager)
        Dim objWorks As New NodeLib.Nodes
        ' Filled from the location's work types reader for this project.
        objEntities.x_PopulateFromRecordset2(Me.Location().GetWorkTypes(Me), DataBase, Me)
        Return objEntities
    End Function

    Public Function WorkAndDocumentEntities() As _Entities
        'Task for Project
        Dim objEntities As New Entities(Desktop, mEventManager)
        Dim objWorks As New NodeLib.Nodes
        ' Filled from the location's reader of works and documents for this project.
        objEntities.x_PopulateFromRecordset2(Me.Location().GetWorkAndDocumentTypes(Me), DataBase, Me)
        Return objEntities
    End Function

    Public Function SubFolderNodes() As NodeLib.INodes
        'Task for Project
        Dim objEntity As IEntity
        Dim objNode As NodeLib.Node
        Dim objWorkNodes As New NodeLib.Nodes
        ' One node per sub folder, read from the location on each call.
        For Each objEntity In SubFolderEntities()
            objNode = objEntity.Node()
            objWorkNodes.Add(objNode)
        Next
        Return objWorkNodes
    End Function

    Public Function SubFolderEntities() As Entities
        'Task for Project
        Dim objEntities As New Entities(Desktop, mEventManager)
        Dim objWorks As New NodeLib.Nodes
        ' Also used by NodeLib_Nodes for every role other than the two query roles.
        objEntities.x_PopulateFromRecordset2(Me.Location().GetProjectSubFolder(Me), DataBase, Me)
        Return objEntities
    End Function

    Public Sub AddFiles(ByVal refFiles As Microsoft.VisualBasic.Collection)
        Dim i As Integer
        ' Without write access nothing happens. Each file gets a progress message and percent i *
        ' 100 \ Count, e.g. 3 files give 33, 66 and 100; an empty collection skips the loop and so
        ' never divides.
        If WriteAccess Then
            Desktop.x_ProcessStart("Tilføjer filer", True, 0)
            For i = 1 To refFiles.Count
                Desktop.x_ProcessMessage("Tilføjer " & refFiles(i), Enums.enmMessageType.enmProgress, Nothing)
                Desktop.x_ProcessPercent(CShort(i * 100 \ refFiles.Count))

                ' Each file becomes its own ET_FILE entity, initialised from the path and saved
                ' before the next one.
                Dim objEntity As IEntity = MACRO_CREATEENTITY(DataBase, Me, "ET_FILE", mEventManager, False, Nothing, Desktop, Nothing)
                Dim objFile As FileObject = CType(objEntity, FileObject)
                objFile.InitFromFileName(refFiles(i))
                objEntity.Save()
            Next
            Desktop.x_ProcessEnd(True)
        End If
    End Sub

    Friend Sub x_NewEntityAdded(ByVal refEntity As IEntity)
        Dim objQuery As Query = QueryObject("MAIN")
        If objQuery Is Nothing Then Return
        ' An entity whose key is already in the MAIN results is ignored; otherwise it is added and
        ' only the list part of the view is redrawn.
        If Not objQuery.ResultEntities.Contains(refEntity.Key) Then
            objQuery.ResultEntities.Add(refEntity)
            Desktop.RedrawItem_Renamed(DirectCast(Me, NodeLib.INode), False, False, False, False, True, "LISTONLY")
        End If
    End Sub

    Protected Overrides Function Entity_Duplicate() As IEntity
        ' Projects cannot be duplicated; this always raises errCantDuplicate.
        MACRO_RAISEERROR(enmErrorCodes.errCantDuplicate, "Project::IEntity::Duplicate")
    End Function

    'ProjectClass

    Private Sub p_ReadProjectUsers()
        Dim dbr As DbDataReader = Nothing
        Try
            ' A new Users collection is built, and each row links the database user with that GUID
            ' to the row's security level.
            m.Users_Renamed = New Users
            dbr = Me.Location().ReadProjectUsers(Me)
            Do While dbr.Read
                Dim objAccessCredentials As New ProjectUser
                objAccessCredentials.x_Init(DataBase.Users.GUIDItem(dbr("UserGUID")), dbr("SecurityLevel"))
                m.Users_Renamed.x_Add(objAccessCredentials)
            Loop
            m.Users_Renamed.x_SetProject(Me)
        Catch
            ' On any error the cache is cleared before rethrowing, so the next Users access reads
            ' again instead of returning a partial list.
            m.Users_Renamed = Nothing
            Throw
        Finally
            ' The reader is closed on every path.
            If dbr IsNot Nothing Then dbr.Close()
        End Try
    End Sub

    Public Sub ResetUsers()
        ' The next Users access reads the users from the location again.
        m.Users_Renamed = Nothing
    End Sub

    Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
        ' All cached queries are cleared and dropped, then the inner entity is reset; the next
        ' QueryObject call creates queries anew.
        MACRO_CLEARQUERIES(m.QueryObjects)
        m.QueryObjects = Nothing
        mEntity.Reset_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
    End Sub

    Friend Sub x_Initialize(ByVal initInternetShared As Boolean, ByVal initCredentials As KernelData.Enums.enmAccessCredentials)
        ' Gives the current database user the passed credentials; this must run before WriteAccess
        ' or QueryFunctionality reads the security level.
        m.ProjectUser_Renamed = New ProjectUser
        m.InternetShared = initInternetShared
        m.ProjectUser_Renamed.x_Init(DataBase.CurrentUser(), initCredentials)
    End Sub

    Protected Overrides Function Entity_Delete() As Object
        ' Removal from the project list and the redraw of the database node happen only when the
        ' location reports that the delete succeeded.
        If Me.Location().DeleteProject(Me) Then
            DataBase.Projects.x_Remove(Me.Key)
            Desktop.RedrawItem_Renamed(DirectCast(DataBase, NodeLib.INode), True, True, True, True, True, "")
        End If
    End Function

    Public Overridable Sub Class_Initialize_Renamed()
        ' Creates the inner entity that most IEntity members delegate to, typed as ET_PROJECT; the
        ' constructor calls this right after the base constructor.
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_PROJECT", "", False)      '#ENTITYDEFINITION ET_PROJECT
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    Private Function InitFromProject()
        ' Takes the project user from the loaded project in the database's MAIN list with the same
        ' GUID; if several match, the last one wins, and if none does, ProjectUser is unchanged.
        Dim objProjects As Object = DirectCast(DataBase, NodeLib.INode).SubNodes("MAIN")
        Dim objProject As Project
        For Each objProject In objProjects
            If objProject.ProjectGUID = ProjectGUID Then
                m.ProjectUser_Renamed = objProject.m.ProjectUser_Renamed
            End If
        Next
    End Function

    Public Sub InitFromIndexData(ByVal indexData As IndexDocData)
        ' Loads the entity from index data, then subscribes InitFromProject so credentials are
        ' picked up once the database connects; each call adds one more handler.
        mEntity.InitFromIndexDocData(indexData, True)

        AddHandler DataBase.OnConnection, AddressOf InitFromProject

    End Sub

    Protected Overrides Function Entity_Save() As Boolean
        ' IsNew is read before saving, because the steps below must run only for a project that
        ' was new when Save was called.
        Dim fWasNew As Boolean = mEntity.IsNew
        Dim bResult As Boolean = mEntity.Save()
        If bResult Then
            If fWasNew Then
                ' The creator of a new project becomes its administrator; ProjectUser must already
                ' exist here.
                m.ProjectUser_Renamed.SecurityLevel = KernelData.Enums.enmAccessCredentials.acAdministrator
                ' Set through the property, so the share status is also persisted and the node
                ' redrawn.
                InternetShared = Me.Location().IsRemote
                DataBase.Projects.Add(Me)
                ' The project is added to the database's list, the list is sorted, and the
                ' database node is redrawn to show it.
                DataBase.x_SortProjects()
                Desktop.RedrawItem_Renamed(DirectCast(DataBase, NodeLib.INode), True, False, False, False, True, "")
            End If
        End If
        Return bResult
    End Function

    Protected Overridable Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        ' Any case whose condition fails leaves the Select and returns the enum's zero value;
        ' actions not listed are answered by the inner entity.
        Select Case dwActionCode
            Case enmDocumentActions.actProperties
                ' Properties and send need write access and a project that has been saved.
                If WriteAccess And Not Entity_IsNew Then Return NodeLib.Enums.enmButtonStatus.actEnabled
            Case enmDocumentActions.actSend
                If WriteAccess And Not Entity_IsNew Then Return NodeLib.Enums.enmButtonStatus.actEnabled
            Case enmDocumentActions.actDelete
                ' Delete needs an administrator and a project that has been saved.
                If m.ProjectUser_Renamed.SecurityLevel = KernelData.Enums.enmAccessCredentials.acAdministrator AndAlso Not mEntity.IsNew Then Return NodeLib.Enums.enmButtonStatus.actEnabled
            Case enmDocumentActions.actImport
                ' Import is enabled when the desktop holds items for this project; otherwise it
                ' offers sub options.
                If Desktop(Me).Count > 0 Then
                    Return NodeLib.Enums.enmButtonStatus.actEnabled
                Else
                    Return NodeLib.Enums.enmButtonStatus.actSubOptions
                End If
            Case enmDocumentActions.actExport
                Return NodeLib.Enums.enmButtonStatus.actEnabled
            Case enmDocumentActions.actShareOnInternet
                ' Only administrators on a local location may share; when already shared this
                ' action is hidden and checked, otherwise only checked.
                If ProjectUser.SecurityLevel = KernelData.Enums.enmAccessCredentials.acAdministrator AndAlso Not Me.Location().IsRemote Then
                    Dim lResult As Integer
                    If InternetShared Then
                        lResult = NodeLib.Enums.enmButtonStatus.actHidden Or NodeLib.Enums.enmButtonStatus.actChecked
                    Else
                        lResult = NodeLib.Enums.enmButtonStatus.actChecked
                    End If
                    Return lResult
                End If
            Case enmDocumentActions.actRemoveFromInternet
                ' Mirror of the share case: hidden and checked when not shared, e.g. a shared
                ' project gives actChecked here and actHidden Or actChecked for share.
                If ProjectUser.SecurityLevel = KernelData.Enums.enmAccessCredentials.acAdministrator AndAlso Not Me.Location().IsRemote Then
                    Dim lResult As Integer
                    If Not InternetShared Then
                        lResult = NodeLib.Enums.enmButtonStatus.actHidden Or NodeLib.Enums.enmButtonStatus.actChecked
                    Else
                        lResult = NodeLib.Enums.enmButtonStatus.actChecked
                    End If
                    Return lResult
                End If
            Case enmDocumentActions.actCopy
                ' Copy and paste are enabled only for administrators.
                If m.ProjectUser_Renamed.SecurityLevel = KernelData.Enums.enmAccessCredentials.acAdministrator Then
                    Return NodeLib.Enums.enmButtonStatus.actEnabled
                End If
            Case enmDocumentActions.actPaste
                If m.ProjectUser_Renamed.SecurityLevel = KernelData.Enums.enmAccessCredentials.acAdministrator Then
                    Return NodeLib.Enums.enmButtonStatus.actEnabled
                End If
            Case enmDocumentActions.actOpen
                Return NodeLib.Enums.enmButtonStatus.actEnabled
            Case enmDocumentActions.actDuplicate
                Return NodeLib.Enums.enmButtonStatus.actChecked 'Temporary No Functionality
            Case Else
                Return DirectCast(mEntity, NodeLib.INode).QueryFunctionality(dwActionCode)
        End Select
    End Function

    Private Sub IQueryObject_AddEntity(ByVal refEntity As IEntity) Implements _IQueryObject.AddEntity
    End Sub

    Private Sub IQueryObject_DeleteQuery(ByVal strKey As String) Implements _IQueryObject.DeleteQuery
        Dim refQuery As Query = Nothing
        ' A key not in the cache is ignored; a found query is cleared before it is removed.
        If m.QueryObjects.Contains(strKey) Then refQuery = m.QueryObjects.Item(strKey)
        If refQuery IsNot Nothing Then
            refQuery.ClearAll()
            m.QueryObjects.Remove(strKey)
        End If
    End Sub

    Private Sub IQueryObject_EntityDeleted(ByVal refEntity As IEntity) Implements _IQueryObject.EntityDeleted
        ' Removes the deleted entity from every cached query that lists it and redraws only that
        ' query's list.
        Dim refQueryObject As Query
        If Not m.QueryObjects Is Nothing Then
            For Each refQueryObject In m.QueryObjects
                If refQueryObject.ResultEntities.Contains(refEntity.Key) Then
                    refQueryObject.ResultEntities.x_Remove(refEntity.Key)
                    Velvotro.Desktop.DefaultInstance.RedrawItem_Renamed(refQueryObject, True, True, True, True, True, "LISTONLY")
                End If
            Next refQueryObject
        End If
    End Sub

    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Answers the inner entity's request for its top object with this project, so code that
        ' walks up from the inner entity reaches the Project wrapper.
        refTopEntity = Me
    End Sub

    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As System.DateTime = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        ' Projects cannot be revised; this raises the same errCantDuplicate error as
        ' Entity_Duplicate.
        MACRO_RAISEERROR(enmErrorCodes.errCantDuplicate, "Project::IEntity::Duplicate")
    End Function

End Class
