''' <summary>
''' Only the leave callbacks are declared, one for each level: project, folder, work, document
''' and building part.
''' </summary>
Public Interface DatabaseVisitor

    Sub LeaveProject()

    Sub LeaveFolder()

    Sub LeaveWork()

    Sub LeaveDocument()

    Sub LeaveBuildingPart()

End Interface
