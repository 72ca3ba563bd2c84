' Indexes the searchable properties of a Velvotro database by serving as both the database visitor
' and the document visitor of one traversal. Building part, document and work visits index the
' entity's PROP_NAME property. They then run the matching default iterator over the entity,
' passing an IndexDocEventMessage that wraps this instance, so chapter callbacks come back here.
' Chapter and static chapter visits index every property of the chapter under the supplied root
' entity. AddToIndex is the single path into the shared IndexTable and skips properties without
' text; folder, project and all leave callbacks do nothing.
Imports Indexing
Imports Velvotro

Public Class DatabaseInitializer
    Implements DatabaseVisitor, DocumentVisitor


    ''' <summary>
    ''' Walking the database Datastructure entities
    ''' </summary>
    ''' <remarks></remarks>
    Private mDatabase As Database
    Private mIterator As DatabaseIterator
    Private mIndexTable As IndexTable
    Private mEventManager As EventManager
    Private mTextExtractor As TextExtractor

    ''' <summary>
    ''' Trace sink called with a fixed method label at each step; its return value is ignored.
    ''' </summary>
    Private mWriteLog As Func(Of String, Object)


    ''' <summary>
    ''' Only stores the collaborators; indexing happens when a traversal calls the visit methods,
    ''' and every indexed record goes to this one IndexTable.
    ''' </summary>
    Sub New(ByVal database As Database, ByVal iterator As DatabaseIterator, ByVal eventManager As EventManager, ByVal textExtractor As TextExtractor, ByVal IndexTable As IndexTable, ByVal writeLog As Func(Of String, Object))
        mDatabase = database
        mIterator = iterator
        mEventManager = eventManager
        mTextExtractor = textExtractor
        mIndexTable = IndexTable
        mWriteLog = writeLog
    End Sub

#Region "DatabaseVisitor"

    ''' <summary>
    ''' Leave callbacks have no work to do because the visitor keeps no per-node state; all fields
    ''' are set once in the constructor.
    ''' </summary>
    Public Sub LeaveFolder() Implements DatabaseVisitor.LeaveFolder

    End Sub

    Public Sub LeaveProject() Implements DatabaseVisitor.LeaveProject

    End Sub

    'visit buildingpart
    Public Sub visitBuildingPart(ByVal buildingpart As Velvotro.BuildingPart) Implements DatabaseVisitor.visitBuildingPart
        'write to logg
        mWriteLog.Invoke("DatabaseInitializer:visitBuildingPart()")

        ' Only the property keyed PROP_NAME is indexed for the building part itself; the loop does
        ' not stop at the first match, so if several carry that key, each one is added. Chapter
        ' properties are reached through the iterator below.
        For Each velvotroProp As Velvotro.Property_Renamed In buildingpart.Properties
            If velvotroProp.Key = "PROP_NAME" Then
                'index buildingpart property
                mWriteLog.Invoke("DatabaseInitializer:visitBuildingPart() - AddToIndex(buildingpart, velvotroProp)")
                AddToIndex(buildingpart, velvotroProp)
            End If
        Next

        'write to logg
        Dim BuildingpartIterator As BuildingpartIterator = New DefaultBuildingpartIterator
        ' The iterator gets a wrapper that raises progress events and then forwards each chapter
        ' callback to this instance's DocumentVisitor methods, which index the chapter properties.
        mWriteLog.Invoke("DatabaseInitializer:visitBuildingPart() -  buildingpartIterator.Iterate(New IndexDocEventMessage(Me, mEventManager), buildingpart)")
        'iterate buildingpart iterator
        BuildingpartIterator.Iterate(New IndexDocEventMessage(Me, mEventManager), buildingpart)
    End Sub

    'visit document
    Public Sub VisitDocument(ByVal document As Velvotro.Document) Implements DatabaseVisitor.VisitDocument
        'write to logg
        mWriteLog.Invoke("DatabaseInitializer:VisitDocument()")

        ' Same pattern as visitBuildingPart: the name property first, then the document's chapters
        ' through DefaultDocumentIterator.
        For Each velvotroProp As Velvotro.Property_Renamed In document.Properties
            If velvotroProp.Key = "PROP_NAME" Then
                'index document property
                mWriteLog.Invoke("DatabaseInitializer:VisitDocument() - AddToIndex(document, velvotroProp)")
                AddToIndex(document, velvotroProp)
            End If
        Next

        'write to logg
        Dim docIterator As DocumentIterator = New DefaultDocumentIterator
        mWriteLog.Invoke("DatabaseInitializer:VisitDocument() - docIterator.Iterate(New IndexDocEventMessage(Me, mEventManager), document)")
        'iterate document
        docIterator.Iterate(New IndexDocEventMessage(Me, mEventManager), document)
    End Sub

    ''' <summary>
    ''' Folders and projects produce no index entries of their own.
    ''' </summary>
    Public Sub VisitFolder(ByVal folder As Velvotro.Folder) Implements DatabaseVisitor.VisitFolder

    End Sub

    Public Sub VisitProject(ByVal project As Velvotro.Project) Implements DatabaseVisitor.VisitProject


    End Sub

    'visit work
    Public Sub VisitWork(ByVal work As Velvotro.Work) Implements DatabaseVisitor.VisitWork
        'write logg
        mWriteLog.Invoke("DatabaseInitializer:VisitWork()")

        ' Same pattern again for work entities, using DefaultWorkIterator for their chapters.
        For Each velvotroProp As Velvotro.Property_Renamed In work.Properties
            If velvotroProp.Key = "PROP_NAME" Then
                'index work property
                mWriteLog.Invoke("DatabaseInitializer:VisitWork() - AddToIndex(work, velvotroProp)")
                AddToIndex(work, velvotroProp)
            End If
        Next

        'write to logg
        Dim workIterator As WorkIterator = New DefaultWorkIterator
        mWriteLog.Invoke("DatabaseInitializer:VisitWork() - workIterator.Iterate(New IndexDocEventMessage(Me, mEventManager), work)")
        'iterate work
        workIterator.Iterate(New IndexDocEventMessage(Me, mEventManager), work)

    End Sub

#End Region

#Region "DocumentVisitor"

    Public Sub LeaveStaticChapter() Implements DocumentVisitor.LeaveStaticChapter

    End Sub

    'visit static chapter 
    Public Sub VisitStaticChapter(ByVal chapter As Velvotro.StaticChapter, ByVal rootEntity As Velvotro.IEntity) Implements DocumentVisitor.VisitStaticChapter
        'write logg
        mWriteLog.Invoke("DatabaseInitializer:VisitStaticChapter()")

        ' Unlike the entity visits, no key filter applies here: every property of the chapter is
        ' indexed. Each one is filed under rootEntity's identity, while the property's own entity
        ' type and GUID go into separate fields.
        For Each velvotroProp As Velvotro.Property_Renamed In chapter.Properties
            'index property from static chapter
            mWriteLog.Invoke("DatabaseInitializer:VisitStaticChapter() - AddToIndex(rootEntity, velvotroProp)")
            AddToIndex(rootEntity, velvotroProp)
        Next

    End Sub

    Public Sub LeaveChapter() Implements DocumentVisitor.LeaveChapter

    End Sub

    'visit chapter
    Public Sub VisitChapter(ByVal chapter As Velvotro.Chapter, ByVal rootEntity As Velvotro.IEntity) Implements DocumentVisitor.VisitChapter
        'write logg
        mWriteLog.Invoke("DatabaseInitializer:VisitChapter()")

        ' Same unfiltered indexing as VisitStaticChapter, for ordinary chapters.
        For Each velvotroProp As Velvotro.Property_Renamed In chapter.Properties
            'index chapter properties
            mWriteLog.Invoke("DatabaseInitializer:VisitChapter() - AddToIndex(rootEntity, velvotroProp)")
            AddToIndex(rootEntity, velvotroProp)
        Next

    End Sub


    ''' <summary>
    ''' Builds one IndexDocData per non-empty property. Identity, status, audit fields, guaranty
    ''' stamp and project name come from rootEntity; the entity type key and GUID come from the
    ''' property's own Entity, together with the property key. The raw ValueText goes through
    ''' TextExtractor.ExtractText before the table receives it. A property whose ValueText is
    ''' Nothing or empty adds nothing.
    ''' </summary>
    Private Sub AddToIndex(ByVal rootEntity As Velvotro.IEntity, ByVal velvotroProperty As Velvotro.Property_Renamed)
        'write tp logg
        mWriteLog.Invoke("DatabaseInitializer:AddToIndex()")

        'make sure the property contains value
        If velvotroProperty.ValueText IsNot Nothing AndAlso velvotroProperty.ValueText <> "" Then
            'create indexDocData
            Dim indexDocData As New IndexDocData( _
                rootEntity.Project.ProjectGUID, _
                rootEntity.EntityGUID, _
                rootEntity.EntityType.Key, _
                rootEntity.StatusType.Key, _
                rootEntity.EntityName, _
                rootEntity.EntityDescription, _
                rootEntity.CreatedBy, _
                rootEntity.CreatedDate, _
                rootEntity.ChangedBy, _
                rootEntity.ChangedDate, _
                rootEntity.GuarantyStamp, _
                velvotroProperty.Entity.EntityType.Key, _
                velvotroProperty.Entity.EntityGUID, _
                velvotroProperty.Key, _
                rootEntity.Project.ProjectName)

            'write to logg
            mWriteLog.Invoke("DatabaseInitializer:AddToIndex() - mIndexTable.AddToIndex(indexDocData, mTextExtractor.ExtractText(velvotroProperty.ValueText))")
            'add doc to index
            mIndexTable.AddToIndex(indexDocData, mTextExtractor.ExtractText(velvotroProperty.ValueText))
        End If

    End Sub

    Public Sub LeaveBuildingPart() Implements DatabaseVisitor.LeaveBuildingPart

    End Sub

    Public Sub LeaveDocument() Implements DatabaseVisitor.LeaveDocument

    End Sub

    Public Sub LeaveWork() Implements DatabaseVisitor.LeaveWork

    End Sub

#End Region
End Class
