' Decorates a DatabaseVisitor so each node of the traversal is reported through the EventManager
' before being passed on. Every Visit method raises an IndexingMessageEvent naming the entity with
' a Danish prefix, then calls the same method on the wrapped visitor. Every Leave method raises an
' IndexingLeaveEvent and then forwards. Because the event is raised first, listeners see an
' entity's progress message before the wrapped visitor starts on it, and an exception from the
' wrapped visitor comes after the message was already raised.
Imports Velvotro

Public Class IndexDbEventMessage
    Implements DatabaseVisitor
    Private mDbVisit As DatabaseVisitor
    Private mEm As EventManager

    Public Sub New(ByVal dbVisit As DatabaseVisitor, ByVal eventManager As EventManager)
        mDbVisit = dbVisit
        mEm = eventManager
    End Sub

    Public Sub LeaveFolder() Implements Velvotro.DatabaseVisitor.LeaveFolder
        mEm.Raise(new IndexingLeaveEvent())
        mDbVisit.LeaveFolder()
    End Sub

    Public Sub LeaveProject() Implements Velvotro.DatabaseVisitor.LeaveProject
        mEm.Raise(new IndexingLeaveEvent())
        mDbVisit.LeaveProject()
    End Sub

    Public Sub visitBuildingPart(ByVal buildingpart As Velvotro.BuildingPart) Implements Velvotro.DatabaseVisitor.visitBuildingPart
        ' If EntityName is Nothing, the & operator treats it as an empty string, so the message is
        ' just the prefix rather than an error.
        mEm.Raise(new IndexingMessageEvent("Indekserer bygningsdel: " & buildingpart.EntityName))
        mDbVisit.visitBuildingPart(buildingpart)
    End Sub


    Public Sub VisitDocument(ByVal document As Velvotro.Document) Implements Velvotro.DatabaseVisitor.VisitDocument
        mEm.Raise(new IndexingMessageEvent("Indekserer dokument: " & document.EntityName))
        mDbVisit.VisitDocument(document)
    End Sub

    Public Sub VisitFolder(ByVal folder As Velvotro.Folder) Implements Velvotro.DatabaseVisitor.VisitFolder
        mEm.Raise(new IndexingMessageEvent("Indekserer folder: " & folder.EntityName))
        mDbVisit.VisitFolder(folder)
    End Sub

    Public Sub VisitProject(ByVal project As Velvotro.Project) Implements Velvotro.DatabaseVisitor.VisitProject
        mEm.Raise(new IndexingMessageEvent("Indekserer projekt: " & project.EntityName))
        mDbVisit.VisitProject(project)
    End Sub

    Public Sub VisitWork(ByVal work As Velvotro.Work) Implements Velvotro.DatabaseVisitor.VisitWork
        mEm.Raise(new IndexingMessageEvent("Indekserer arbejdsbeskrivelse: " & work.EntityName))
        mDbVisit.VisitWork(work)
    End Sub

    ''' <summary>
    ''' Leave events carry no entity, only the fact that a node was left.
    ''' </summary>
    Public Sub LeaveBuildingPart() Implements Velvotro.DatabaseVisitor.LeaveBuildingPart
        mEm.Raise(New IndexingLeaveEvent())
        mDbVisit.LeaveBuildingPart()
    End Sub

    Public Sub LeaveDocument() Implements Velvotro.DatabaseVisitor.LeaveDocument
        mEm.Raise(New IndexingLeaveEvent())
        mDbVisit.LeaveDocument()
    End Sub

    Public Sub LeaveWork() Implements Velvotro.DatabaseVisitor.LeaveWork
        mEm.Raise(New IndexingLeaveEvent())
        mDbVisit.LeaveWork()
    End Sub
End Class
