Imports System.Xml.Linq
Imports Xunit
Imports AlvaLor

Public Class VisitorTests
    ''' <summary>
    ''' Walks a database XML the way the database parser does: each project, its folders (nested,
    ''' each with its own documents), then the project's documents.
    ''' </summary>
    Private Shared Sub Walk(ByVal database As XElement, ByVal visitor As DatabaseXmlVisitor)
        For Each project In database.<project>
            visitor.VisitProject(project.@name, Global.Enums.enmProjectType.Draft)
            For Each folder In project.<folder>
                WalkFolder(folder, visitor)
            Next
            For Each document In project.<bipsdocument>
                visitor.AddDescription(document)
            Next
            visitor.LeaveProject()
        Next
    End Sub

    Private Shared Sub WalkFolder(ByVal folder As XElement, ByVal visitor As DatabaseXmlVisitor)
        visitor.VisitFolder(folder.@name)
        For Each subFolder In folder.<folder>
            WalkFolder(subFolder, visitor)
        Next
        For Each document In folder.<bipsdocument>
            visitor.AddDescription(document)
        Next
        visitor.LeaveFolder()
    End Sub

    <Fact>
    Public Sub CounterCountsEveryNodeTheImportPassReports()
        Dim database =
            <database>
                <project name="Skole" type="projekt">
                    <folder name="Råhus">
                        <folder name="Beton">
                            <bipsdocument><beskrivelsestitel>Fundamenter</beskrivelsestitel></bipsdocument>
                            <bipsdocument><beskrivelsestitel>Vægge</beskrivelsestitel></bipsdocument>
                        </folder>
                    </folder>
                    <bipsdocument><beskrivelsestitel>Projektbeskrivelse</beskrivelsestitel></bipsdocument>
                </project>
            </database>

        Dim counter As New Utility.VisitorCounter(New Utility.VisitorSink)
        Walk(database, counter)

        Assert.Equal(1, counter.Count("VisitProject"))
        Assert.Equal(2, counter.Count("VisitFolder"))
        Assert.Equal(3, counter.Count("AddDescription"))

        ' The import pass reports its progress as the node number over this count.
        Dim importPass As New Utility.VisitorEvent(New Utility.VisitorSink)
        Dim lastNode As Integer = 0
        AddHandler importPass.VisitNode, Sub(name As String, visits As Integer) lastNode = visits
        Walk(database, importPass)
        Assert.Equal(9, counter.Count())
        Assert.True(lastNode <= counter.Count())
    End Sub
End Class
