Imports System.Xml.Linq
Imports Xunit
Imports AlvaLor
Imports Databaseparser

Public Class VisitorTests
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
        Dim reader = Function() New DatabaseXmlParser(database.CreateReader())
        reader().visit(counter)

        Assert.Equal(1, counter.Count("VisitProject"))
        Assert.Equal(2, counter.Count("VisitFolder"))
        Assert.Equal(3, counter.Count("AddDescription"))

        ' The import pass reports its progress as the node number over this count.
        Dim importPass As New Utility.VisitorEvent(New Utility.VisitorSink)
        Dim lastNode As Integer = 0
        AddHandler importPass.VisitNode, Sub(name As String, visits As Integer) lastNode = visits
        reader().visit(importPass)
        Assert.Equal(9, counter.Count())
        Assert.True(lastNode <= counter.Count())
    End Sub
    <Fact>
    Public Sub DatabaseXmlWrittenBackKeepsProjectsFoldersAndProductBanks()
        Dim database =
            <database>
                <project type="projekt" name="Skole">
                    <folder name="Råhus">
                        <bipsdocument><beskrivelsestitel>Fundamenter</beskrivelsestitel></bipsdocument>
                    </folder>
                </project>
                <project type="produktbank" name="Varer"/>
            </database>

        Dim generator As New DatabaseXMLGenerator
        Call New DatabaseXmlParser(database.CreateReader()).visit(generator)

        Assert.Equal(database.ToString(), generator.Document.Root.ToString())
    End Sub
End Class
