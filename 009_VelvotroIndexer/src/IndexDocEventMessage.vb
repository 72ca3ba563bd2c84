' Decorates a DocumentVisitor in the same way for chapter traversal: each chapter or static
' chapter visit raises an IndexingMessageEvent with the chapter name before forwarding, and each
' leave raises an IndexingLeaveEvent before forwarding.
Imports Velvotro

Public Class IndexDocEventMessage
    Implements DocumentVisitor
    Private mDocVisit As DocumentVisitor
    Private mEm As EventManager

    Public Sub New(ByVal docVisit As DocumentVisitor, ByVal eventManager As EventManager)
        mDocVisit = docVisit
        mEm = eventManager
    End Sub

    Public Sub LeaveChapter() Implements Velvotro.DocumentVisitor.LeaveChapter
        mEm.Raise(new IndexingLeaveEvent())
        mDocVisit.LeaveChapter()
    End Sub

    Public Sub LeaveStaticChapter() Implements Velvotro.DocumentVisitor.LeaveStaticChapter
        mEm.Raise(new IndexingLeaveEvent())
        mDocVisit.LeaveStaticChapter()
    End Sub

    Public Sub VisitChapter(ByVal chapter As Velvotro.Chapter, ByVal rootEntity As Velvotro.IEntity) Implements Velvotro.DocumentVisitor.VisitChapter
        mEm.Raise(new IndexingMessageEvent("Indekserer kapitel: " & chapter.EntityName))
        ' rootEntity is passed through unchanged, so the wrapped visitor indexes chapter
        ' properties against the entity the iterator supplied.
        mDocVisit.VisitChapter(chapter, rootEntity)
    End Sub

    Public Sub VisitStaticChapter(ByVal chapter As Velvotro.StaticChapter, ByVal rootEntity As Velvotro.IEntity) Implements Velvotro.DocumentVisitor.VisitStaticChapter
        mEm.Raise(New IndexingMessageEvent("Indekserer statisk kapitel: " & chapter.EntityName))
        mDocVisit.VisitStaticChapter(chapter, rootEntity)
    End Sub

End Class
