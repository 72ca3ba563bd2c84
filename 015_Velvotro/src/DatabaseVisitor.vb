''' <summary>
''' A visit and a leave callback for each level: project, folder, work, document and building
''' part.
''' </summary>
Public Interface DatabaseVisitor

    Sub VisitProject(ByVal project As Project)

    Sub VisitFolder(ByVal folder As Folder)

    Sub VisitWork(ByVal work As Work)

    Sub VisitDocument(ByVal document As Document)

    Sub visitBuildingPart(ByVal buildingpart As BuildingPart)

    Sub LeaveProject()

    Sub LeaveFolder()

    Sub LeaveWork()

    Sub LeaveDocument()

    Sub LeaveBuildingPart()

End Interface
