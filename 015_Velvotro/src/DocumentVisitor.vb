''' <summary>
''' The visit and leave callbacks for chapters and static chapters.
''' </summary>
Public Interface DocumentVisitor
    Sub VisitChapter(ByVal chapter As Chapter, ByVal rootEntity As IEntity)
    Sub VisitStaticChapter(ByVal chapter As StaticChapter, ByVal rootEntity As IEntity)
    Sub LeaveChapter()
    Sub LeaveStaticChapter()

End Interface
