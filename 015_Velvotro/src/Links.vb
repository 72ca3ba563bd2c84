' Holds an ordered, keyed collection of Link objects and exposes it through the INodes, _Entities
' and INode interfaces, so callers can treat the links either as tree nodes or as a set of
' entities. Entity-facing answers come from each link's ChildEntity and are gathered into new
' Entities objects that share this instance's EventManager, skipping repeated entity keys. A
' link's position in the underlying Collection and its SortOrder are kept in step by
' x_FixSortOrder, the move methods and x_Reorder. Several members recurse through each link's
' ChildLinks to count, flatten or describe the whole tree, and the x_Build methods turn the links
' into arrays.
Option Explicit On
Imports NodeLib.Enums
Imports NodeLib
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

<System.Runtime.InteropServices.ProgId("Links_NET.Links")> _
Public Class Links
    Implements INodes, _Entities, INode, IEnumerable

    ''' <summary>
    ''' Cached entity type of the children: empty until first computed, then one shared type key or
    ''' "MIXED".
    ''' </summary>
    Private mEntityType As String
    Private mRoleType As String
    ''' <summary>
    ''' Set only through x_SetKey; INode.Key and INode.SecondaryKey both return it.
    ''' </summary>
    Private mKey As String
    ''' <summary>
    ''' Items are keyed by each link's Key, so adding two links with the same Key makes
    ''' Collection.Add raise an error.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Handed to every Entities or Links object created here, so derived collections use the same
    ''' event manager.
    ''' </summary>
    Private mEventManager As EventManager

    Friend Sub x_Clear()
        mCol = New Collection
    End Sub

    ''' <summary>
    ''' Renumbers SortOrder to match the collection position. For example, links holding 3, 5 and 9
    ''' become 1, 2 and 3, so the move methods can trust that SortOrder equals the index.
    ''' </summary>
    Friend Sub x_FixSortOrder()
        Dim i As Integer
        For i = 1 To Me.Count
            If Item(i).SortOrder <> i Then
                Item(i).SortOrder = i
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Swaps refLink with the link before it, in both SortOrder and collection position, and
    ''' returns False if refLink is first or absent. For example, the link at index 3 gets SortOrder
    ''' 2, its predecessor gets 3, and it is removed and re-added before the predecessor's key.
    ''' </summary>
    Friend Function x_MoveUp(ByVal refLink As Link) As Boolean
        x_FixSortOrder()
        Dim blnFound As Boolean, i As Integer, n As Integer, objFirstLink As Link, objSecondLink As Link
        n = Me.Count
        For i = 2 To n
            If Item(i).Key = refLink.Key Then
                Item(i).SortOrder = i - 1
                Item(i - 1).SortOrder = i
                objFirstLink = mCol.Item(i)
                objSecondLink = mCol.Item(i - 1)
                ' Removal must happen before Add, because re-adding under the same key while it
                ' still exists would raise a duplicate-key error.
                mCol.Remove(Item(i).Key)
                mCol.Add(objFirstLink, objFirstLink.Key, objSecondLink.Key, Nothing)
                ' Pushing i past n ends the loop after the first match.
                i = n + 1
                blnFound = True
            End If
        Next
        Return blnFound
    End Function

    ''' <summary>
    ''' Mirror of x_MoveUp: the matched link trades SortOrder with its successor and is re-added
    ''' after the successor's key. Searching stops at n - 1 because the last link cannot move down.
    ''' </summary>
    Friend Function x_MoveDown(ByVal refLink As Link) As Boolean
        x_FixSortOrder()
        Dim blnFound As Boolean, i As Integer, n As Integer, objFirstLink As Link, objSecondLink As Link
        n = Me.Count
        For i = 1 To n - 1
            If Item(i).Key = refLink.Key Then
                Item(i).SortOrder = i + 1
                Item(i + 1).SortOrder = i
                objFirstLink = mCol.Item(i)
                objSecondLink = mCol.Item(i + 1)
                mCol.Remove(Item(i).Key)
                mCol.Add(objFirstLink, objFirstLink.Key, Nothing, objSecondLink.Key)
                ' Setting i to n makes Next step past n - 1 and end the loop.
                i = n
                blnFound = True
            End If
        Next
        Return blnFound
    End Function

    Public Sub Reset_Renamed()
        ' Each element is cast to IEntity here, so every stored link must also implement IEntity.
        For Each objEntity As IEntity In Me
            objEntity.Reset_Renamed()
        Next
    End Sub

    Public ReadOnly Property RootEntities() As _Entities
        Get
            Dim objRet As _Entities = New Entities(Desktop.DefaultInstance, mEventManager), objEntity As IEntity, objLink As Link

            For Each objLink In Me
                objEntity = objLink.RootEntity
                ' The lookup on objRet keeps an entity that several links point to from being
                ' added more than once.
                If objEntity.IsRoot AndAlso objRet.item(objEntity.Key) Is Nothing Then 'Sikre at duplicerede entiteter kun kommer med i root-samlingen én gang
                    objRet.Add(objEntity)
                End If
            Next
            Return objRet
        End Get
    End Property
    Public ReadOnly Property ChildEntities() As _Entities
        Get
            Dim objRet As _Entities = New Entities(Desktop.DefaultInstance, mEventManager), objEnt As IEntity, objLink As Link

            For Each objLink In Me
                objEnt = objLink.ChildEntity
                ' Uses the same IsRoot test and duplicate check as RootEntities, but on each
                ' link's ChildEntity.
                If objEnt.IsRoot AndAlso objRet.item(objEnt.Key) Is Nothing Then
                    objRet.Add(objEnt)
                End If
            Next
            Return objRet
        End Get
    End Property
    Public Property DispData() As String
        Get
            ' Starts at level 1, and the recursion in x_GetDispData numbers each deeper level one
            ' higher.
            Return x_GetDispData(1)
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public ReadOnly Property DirtyEntities() As _Entities
        Get
            Dim objLink As Link, objRet As _Entities
            objRet = New Entities(Desktop.DefaultInstance, mEventManager)
            For Each objLink In Me
                ' Both conditions are always evaluated because And does not short-circuit. A child
                ' is added only once, even if several undeleted links lead to it.
                If Not objLink.IsDeleted And objLink.ChildEntity.IsDirty Then
                    If objRet.item(objLink.ChildEntity.Key) Is Nothing Then
                        objRet.Add(objLink.ChildEntity)
                    End If
                End If
            Next
            Return objRet
        End Get
    End Property
    Public ReadOnly Property DirtyLinks() As Links
        Get
            Dim objLink As Link
            Dim objRet As New Links(mEventManager)
            For Each objLink In Me
                ' A link is kept only if it is both dirty and persistent. If either is false, it
                ' is left out.
                If (Not objLink.IsDirty) OrElse (Not objLink.Persistent) Then
                    'Skip this child
                Else
                    objRet.x_Add(objLink)
                End If
            Next
            Return objRet
        End Get
    End Property
    Public ReadOnly Property Key() As String
        Get
            Key = mKey
        End Get
    End Property
    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            Contains = mCol.Contains(vKey)
        End Get
    End Property
    Private ReadOnly Property _Entities_Contains(ByVal vKey As Object) As Boolean Implements _Entities.Contains
        Get
            _Entities_Contains = mCol.Contains(vKey)
        End Get
    End Property
    Private ReadOnly Property _Entities_GetGuidMatch(ByVal vKey As Object) As INode Implements _Entities.GetGuidMatch
        Get
            Return GetGuidMatch(vKey)
        End Get
    End Property
    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As INode Implements NodeLib.INodes.GetGuidMatch
        Get
            Dim lngCounter As Integer
            For lngCounter = 1 To mCol.Count
                If TypeOf mCol.Item(lngCounter) Is IEntity Then
                    ' Substring match, so the first IEntity whose Key contains vKey anywhere is
                    ' returned, in collection order.
                    If DirectCast(mCol.Item(lngCounter), IEntity).Key.Contains(vKey) Then
                        Return mCol.Item(lngCounter)
                    End If
                End If
            Next
            Return Nothing
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal vKey As Object) As Link
        Get
            Item = mCol.Item(vKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Counts links at every depth. For example, two links where the first has three child links
    ''' without children gives 2 + 3 = 5.
    ''' </summary>
    Public ReadOnly Property CountAllLevels() As Integer
        Get
            Dim lngCount As Integer
            Dim objLink As Link
            For Each objLink In Me
                lngCount += 1
                If Not objLink.ChildLinks Is Nothing Then
                    lngCount += objLink.ChildLinks.CountAllLevels()
                End If
            Next objLink
            Return lngCount
        End Get
    End Property
    ''' <summary>
    ''' Returns the first link whose child entity's base entity key equals vKey.
    ''' </summary>
    Public ReadOnly Property BaseItem(ByVal vKey As Object) As Link
        Get
            Dim objLink As Link
            For Each objLink In Me
                If objLink.ChildEntity.BaseEntity.Key = vKey Then
                    Return objLink
                End If
            Next objLink
        End Get
    End Property
    Private ReadOnly Property _Entities_BaseItem(ByVal vKey As Object) As IEntity Implements _Entities.BaseItem
        Get
            Return BaseItem(vKey)
        End Get
    End Property
    Private ReadOnly Property _Entities_Count() As Integer Implements _Entities.Count
        Get
            Return Count
        End Get
    End Property
    Private ReadOnly Property _Entities_EntityType() As String Implements _Entities.EntityType
        Get
            ' Computed lazily: while mEntityType is empty, each read triggers x_CalcEntityType,
            ' including on an empty collection where it stays empty.
            If 0 = Len(mEntityType) Then
                x_CalcEntityType()
            End If
            _Entities_EntityType = mEntityType
        End Get
    End Property
    Private ReadOnly Property _Entities_Entities(ByVal strEntityType As String) As _Entities Implements _Entities.FilterEntities
        Get
            Dim objRet As _Entities = New Entities(Desktop.DefaultInstance, mEventManager), objLink As Link
            For Each objLink In mCol
                If objRet.item(objLink.ChildEntity.Key) Is Nothing Then
                    ' Entity types are compared case-insensitively through UCase, and the
                    ' duplicate check above keeps each child entity to one entry.
                    If UCase(objLink.ChildEntity.EntityType.Key) = UCase(strEntityType) Then
                        objRet.Add(objLink.ChildEntity)
                    End If
                End If
            Next
            Return objRet
        End Get
    End Property
    Private ReadOnly Property _Entities_item(ByVal vKey As Object) As IEntity Implements _Entities.item
        Get
            For Each objLink As Link In mCol
                ' Returns the child entity of the first link whose ChildEntity key equals vKey.
                If objLink.ChildEntity.Key = vKey Then
                    Return objLink.ChildEntity
                End If
            Next
        End Get
    End Property
    Private ReadOnly Property _Entities_WriteAccessProjects() As _Entities Implements _Entities.WriteAccessProjects
        Get
            Stop
        End Get
    End Property
    Private ReadOnly Property NodeLib_INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get

        End Get
    End Property
    Private ReadOnly Property NodeLib_INode_Key() As String Implements INode.Key
        Get
            Return Key
        End Get
    End Property
    Private ReadOnly Property NodeLib_INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            Return Key
        End Get
    End Property
    Private ReadOnly Property NodeLib_INode_this(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Return My.Resources.ResourceManager.GetString("str" & CStr(164))
        End Get
    End Property
    Private ReadOnly Property NodeLib_INode_this(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            Return Me
        End Get
    End Property
    Private ReadOnly Property NodeLib_INodes_Count() As Integer Implements INodes.Count
        Get
            Return Count()
        End Get
    End Property
    Private ReadOnly Property NodeLib_INodes_Item(ByVal vKey As Object) As INode Implements INodes.Item
        Get
            Return Item(vKey)
        End Get
    End Property

    ''' <summary>
    ''' Builds one "level,role,entity type key,entity name" line per link, followed by that link's
    ''' children at dwLevel + 1. The result is a depth-first listing where a child line sits
    ''' directly after its parent line.
    ''' </summary>
    Friend Function x_GetDispData(ByVal dwLevel As Integer) As String
        Dim objLink As Link, strRet As String
        For Each objLink In Me
            strRet &= dwLevel & "," & objLink.RoleType & "," & objLink.ChildEntity.EntityType.Key & "," & objLink.ChildEntity.EntityName & vbCrLf
            If Not objLink.ChildLinks Is Nothing Then
                strRet &= objLink.ChildLinks.x_GetDispData(dwLevel + 1)
            End If
        Next
        Return strRet
    End Function

    ''' <summary>
    ''' Returns a new Links holding every link of the tree in depth-first order, parents before
    ''' their children. A link key that occurs twice anywhere in the tree makes the add raise an
    ''' error.
    ''' </summary>
    Public Function FlattenLinks(ByVal ignoreDynamicWorkDescr As Boolean) As Links
        Dim objRet As New Links(mEventManager)
        p_TraverseTreeLinks(objRet, Me, ignoreDynamicWorkDescr)
        Return objRet
    End Function

    Private Sub p_TraverseTreeLinks(ByVal refLinks As Links, ByVal refSourceLinks As Links, ByVal ignoreDynamicWorkDescr As Boolean, Optional ByVal prefix As String = "")
        Dim objLink As Link
        If Not refSourceLinks Is Nothing Then
            For Each objLink In refSourceLinks
                ' The link itself is always added. Only its descendants are skipped when the
                ' entity-name test below matches.
                refLinks.x_Add(objLink, prefix)
                If ignoreDynamicWorkDescr AndAlso objLink.ChildEntity.EntityName.Contains("4. Bygningsdelsbeskrivelser") Then
                    'Hvis man har valgt ignoreDyn. indlæsnings-punktet '4. Bygningsdelsbeskrivelser',
                    'skal dens undernoder IKKE med i hirakiet!
                Else
                    ' The prefix grows by three spaces per level of depth.
                    p_TraverseTreeLinks(refLinks, objLink.ChildLinks, ignoreDynamicWorkDescr, prefix & "   ")
                End If
            Next
        End If
    End Sub

    Friend Sub x_SetKey(ByVal NewVal As String)
        mKey = NewVal
    End Sub

    ''' <summary>
    ''' Returns DBNull.Value when empty. Otherwise the array has indices 0 to Count with slot 0 left
    ''' empty, and each link's data fills slots 1 to Count. dwByteCount is passed by reference to
    ''' each link's x_VariantData so the total builds up across links.
    ''' </summary>
    Friend Function x_BuildVariantArray(ByRef dwByteCount As Integer) As Object
        Dim objLink As Link, dwCount As Integer
        Dim arrLinks() As Object

        If Me.Count = 0 Then
            Return DBNull.Value
        Else
            ReDim arrLinks(Me.Count)
            For Each objLink In Me
                dwCount = dwCount + 1
                arrLinks(dwCount) = objLink.x_VariantData(dwByteCount)
            Next
            Return VB6.CopyArray(arrLinks)
        End If
    End Function

    Friend Function x_BuildDeletedVariantArray(ByRef dwByteCount As Integer, ByVal eventManager As EventManager) As Object
        Dim objLink As Link, dwCount As Integer
        Dim arrLinks() As Object

        For Each objLink In Me
            ' Only links that are both deleted and saved are listed. ReDim Preserve grows the
            ' array by one each time, leaving slot 0 empty, and the length of each LinkGUID is
            ' added to dwByteCount.
            If objLink.IsDeleted And objLink.IsSaved Then
                dwCount += 1
                ReDim Preserve arrLinks(dwCount)
                arrLinks(dwCount) = objLink.LinkGUID
                dwByteCount = dwByteCount + Len(arrLinks(dwCount))
            End If
        Next
        If dwCount = 0 Then
            Return DBNull.Value
        Else
            Return VB6.CopyArray(arrLinks)
        End If
    End Function

    Friend Function x_Clone(ByVal refRootEntity As IEntity, ByVal DestDatabase As Database, ByVal DestProject As Project, Optional ByVal refParent As Link = Nothing) As Links
    End Function

    Friend Sub x_Add(ByVal refLink As Link, Optional ByVal prefix As String = "")
        ' A SortOrder of 0 counts as unset and puts the link at the end. For example, with 3 links
        ' present it becomes 4.
        If refLink.SortOrder = 0 Then
            refLink.SortOrder = Count() + 1
        End If
        mCol.Add(Item:=refLink, Key:=refLink.Key)
    End Sub

    ''' <summary>
    ''' Same outcome as x_FixSortOrder, but numbers the links in enumeration order.
    ''' </summary>
    Public Sub FixSortOrder()
        Dim objLink As Link, dwCount As Integer
        For Each objLink In Me
            dwCount = dwCount + 1
            If objLink.SortOrder <> dwCount Then
                objLink.SortOrder = dwCount
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds mCol by selection: each pass finds the link with the lowest SortOrder, moves it to
    ''' a new collection and removes it from mCol. For example, orders 4, 1, 3 come out as 1, 3, 4,
    ''' and with equal orders the earlier link goes first.
    ''' </summary>
    Friend Sub x_Reorder()
        'Create a new collection, 
        Dim lngTempCounter As Integer, objLowestItem As Link, i As Integer, objLink As Link, objTempCol As Collection
        objTempCol = New Collection
        While mCol.Count > 0
            objLowestItem = Nothing : i = 0
            For lngTempCounter = 1 To mCol.Count
                objLink = mCol.Item(lngTempCounter)
                If i = 0 Or objLink.SortOrder < i Then
                    i = objLink.SortOrder
                    objLowestItem = objLink
                End If
            Next
            objTempCol.Add(Item:=objLowestItem, Key:=objLowestItem.Key)
            mCol.Remove(objLowestItem.Key)
        End While
        mCol = objTempCol
    End Sub

    Friend Sub x_Remove(ByRef vKey As Object)
        ' A non-string key such as an index is removed without checking. A string key is removed
        ' only if present, so a missing string key is quietly ignored.
        If Not TypeOf vKey Is String OrElse mCol.Contains(vKey) Then
            mCol.Remove(vKey)
        End If
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' The constructor is the only place mEventManager is set, before the empty collection is
    ''' created.
    ''' </summary>
    Sub New(ByVal eventManager As EventManager)
        mEventManager = eventManager
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    Private Sub _Entities_Add(ByVal refEntity As IEntity) Implements _Entities.Add
        ' The entity is passed on to x_Add as a link, so it must actually be a Link.
        x_Add(refEntity)
    End Sub
    Private Sub _Entities_AddEntities(ByVal refEntities As _Entities) Implements _Entities.AddEntities
        For Each objEntity As IEntity In refEntities
            ' Entities that are not Link objects are silently skipped.
            If TypeOf objEntity Is Link Then
                x_Add(objEntity)
            End If
        Next
    End Sub
    Private Function _Entities_Delete() As Object Implements _Entities.Delete
        'This routine must not be called on a Links object
        'as it contains no properties/methods that may be deleted
    End Function

    ''' <summary>
    ''' Takes the first child's entity type key, and switches to "MIXED" and stops as soon as a
    ''' different key appears.
    ''' </summary>
    Private Sub x_CalcEntityType()
        Dim objLink As Link
        For Each objLink In mCol
            If (mEntityType = "") Then
                mEntityType = objLink.ChildEntity.EntityType.Key
            Else
                If mEntityType <> objLink.ChildEntity.EntityType.Key Then
                    mEntityType = "MIXED"
                    Exit For
                End If
            End If
        Next
    End Sub
    Private Function Entities_KillReferences() As Object
        Stop
    End Function

    ''' <summary>
    ''' Child entities are deduplicated by key, and the first link to reach each entity decides its
    ''' place in the result.
    ''' </summary>
    Public Function DistinctEntities() As _Entities 'Returnerer en samling af entiteterne i listen, uden duplikater;
        Dim objRet As _Entities, objLink As Link
        objRet = New Entities(Desktop.DefaultInstance, mEventManager)
        For Each objLink In Me
            If Not objRet.Contains(objLink.ChildEntity.Key) Then
                objRet.Add(objLink.ChildEntity)
            End If
        Next
        Return objRet
    End Function
    Private Function Entities_Reset() As Object
        Dim objEntity As IEntity
        ' Going through DistinctEntities resets an entity shared by several links only once.
        For Each objEntity In DistinctEntities()
            objEntity.Reset_Renamed()
        Next
    End Function

    Private Function NodeLib_INode_QueryFunctionality(ByVal dwActionCode As Integer) As enmButtonStatus Implements INode.QueryFunctionality

    End Function

    Private Function NodeLib_INodes_Exists(ByVal refItem As INode) As Boolean Implements INodes.Exists

    End Function
End Class
