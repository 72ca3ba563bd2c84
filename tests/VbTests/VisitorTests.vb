Imports System.Xml.Linq
Imports Xunit
Imports AlvaLor
Imports Databaseparser

Public Class VisitorTests
    <Fact>
    Public Sub CounterCountsEveryNodeTheImportPassReports()
        ' One project holding two nested folders and three bipsdocument elements, one at project
        ' level and two in the inner folder.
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
        ' This is a lambda rather than a single parser because an XmlReader reads forward only, so
        ' each pass needs a fresh reader over the same XML.
        Dim reader = Function() New DatabaseXmlParser(database.CreateReader())
        reader().visit(counter)

        Assert.Equal(1, counter.Count("VisitProject"))
        Assert.Equal(2, counter.Count("VisitFolder"))
        ' The expected counts follow the XML: one project, Råhus and Beton as folders, and three
        ' descriptions.
        Assert.Equal(3, counter.Count("AddDescription"))

        ' The import pass reports its progress as the node number over this count.
        Dim importPass As New Utility.VisitorEvent(New Utility.VisitorSink)
        Dim lastNode As Integer = 0
        ' Each report overwrites lastNode, so after the pass it holds the last node number
        ' reported.
        AddHandler importPass.VisitNode, Sub(name As String, visits As Integer) lastNode = visits
        reader().visit(importPass)
        Assert.Equal(9, counter.Count())
        ' A last node number no greater than the total keeps the reported progress at or below
        ' one.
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
        ' Call is needed because a Visual Basic statement cannot begin with New.
        Call New DatabaseXmlParser(database.CreateReader()).visit(generator)

        ' The serialized strings are compared, so attribute order (type before name) and the
        ' self-closing product bank must come back exactly as written.
        Assert.Equal(database.ToString(), generator.Document.Root.ToString())
    End Sub
    <Fact>
    Public Sub XmlWriterGivesACellWithoutAWidthTheDefaultWidth()
        ' The row defines one cell (2880 twips) but holds two.
        Dim rtf As String = "{\rtf1\ansi\deff0{\fonttbl{\f0 Verdana;}}\f0\fs20\trowd\cellx2880\intbl A\cell B\cell\row}"
        Dim visitor As New Velvotro.XmlWriterVisitor
        visitor.VisitDocument(ZennoLio.Visitors.DocumentType.DOCUMENT, "Tabel")
        Call New Privelia.Rtf.RtfParser().Parse(New IO.MemoryStream(Text.Encoding.ASCII.GetBytes(rtf)), visitor)

        Dim widths = visitor.Document.Descendants("col").Select(Function(c) c.Attribute("width").Value).ToList()
        ' The first width, 144, is the 2880 twips of \cellx2880 at 20 twips per point; the second
        ' cell has no boundary and gets 50.
        Assert.Equal(New String() {"144", "50"}, widths)
    End Sub
End Class
