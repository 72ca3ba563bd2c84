''' <summary>
''' Walks a building part's work descriptions: for each RL_WORKDESCR link, every RL_CHAPTER link of
''' its child entity is passed, with the same visitor, to one shared DefaultLinkIterator.
''' </summary>
Public Class DefaultBuildingpartIterator
    Implements BuildingpartIterator

    Public Sub Iterate(ByVal visitor As DocumentVisitor, ByVal buildingpart As BuildingPart) Implements BuildingpartIterator.Iterate

        Dim linkiterator As LinkIterator = New DefaultLinkIterator

        ' For each chapter recursively traverse it.
        For Each chapterlink As Link In CType(buildingpart, IEntity)("RL_WORKDESCR")
            For Each link As Link In chapterlink.ChildEntity("RL_CHAPTER")
                linkiterator.Iterate(visitor, link)
            Next
        Next

    End Sub
    
End Class
