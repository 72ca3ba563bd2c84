Imports System.IO
Imports System.Xml
Imports Xunit
Imports Velvotro

''' <summary>
''' The two imports as the client runs them: a description XML read into a project (frmImport.Parse)
''' and a database XML read into a database (GlobalAction's LFID_IMPORTROOT), validated against the
''' shipped schema. Each test has its own database made through My Computer on the local MariaDB,
''' dropped and unregistered afterwards.
''' </summary>
Public Class ImportTests
    Implements IDisposable

    Private ReadOnly mName As String = "im_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Private ReadOnly mFile As String = Path.Combine(Path.GetTempPath(), mName & ".xml")
    Private mDatabase As Database

    ''' <summary>A building part with one chapter whose project text holds a paragraph, a list and a table.</summary>
    Private Shared Function Description(title As String) As XElement
        Return <bipsdocument>
                   <stamdata>
                       <doctype>BuildingPart</doctype>
                       <beskrivelsestitel><%= title %></beskrivelsestitel>
                   </stamdata>
                   <afsnit overskrift="Omfang" revisionsid="" revisionsdato="" bygningsdel="false">
                       <beskrivelser>
                           <projekttekst>
                               <paragraf textIndent="0" marginLeft="0" align="left"><tekst bold="true">Blank mur i gule sten</tekst></paragraf>
                               <paragraf textIndent="0" marginLeft="0" align="left"><tekst>Fugerne<nylinje/>udkradses</tekst></paragraf>
                               <liste type="1" start="1">
                                   <listepunkt textIndent="0" marginLeft="0" align="left"><tekst>Formur</tekst></listepunkt>
                                   <listepunkt textIndent="0" marginLeft="0" align="left"><tekst>Bagmur</tekst></listepunkt>
                               </liste>
                               <table vertikaleksport="false" rowcount="1">
                                   <row>
                                       <col width="100"><paragraf textIndent="0" marginLeft="0" align="left"><tekst>Stentype</tekst></paragraf></col>
                                       <col width="200"><paragraf textIndent="0" marginLeft="0" align="left"><tekst>Blødstrøgen</tekst></paragraf></col>
                                   </row>
                               </table>
                           </projekttekst>
                       </beskrivelser>
                   </afsnit>
               </bipsdocument>
    End Function

    Private Function NewProject() As Project
        ' The test runner runs a shadow copy; the schema lies beside the original.
        modVelvotro.APP_PATH = AppDomain.CurrentDomain.BaseDirectory
        mDatabase = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", "admin", "pw", "pw", mName, "velvotro", "velvotro", "MYSQL")
        Dim project As Project = mDatabase.CreateProject(Global.Enums.enmProjectType.Project)
        CType(project, IEntity).EntityName = "Import"
        Assert.True(CType(project, IEntity).Save())
        Return project
    End Function

    ''' <summary>The calls of frmImport.Parse, with its progress bar's range.</summary>
    Private Sub ImportDescription(project As Project)
        Dim parser = New AlvaLor.VelvotroXmlParser(project, False, False, Nothing)
        AddHandler parser.ProgressEvent, Sub(sender As Object, e As AlvaLor.ProgressEventArgs) Assert.InRange(e.progressPercent, 0, 100)
        Dim Openxmldoc As New XmlDocument
        Openxmldoc.XmlResolver = Nothing
        Using reader = New FileStream(mFile, FileMode.Open)
            Openxmldoc.Load(reader)
        End Using
        CType(parser, AlvaLor.AlvaLor).Parse(Openxmldoc, Desktop.DefaultInstance.Settings.XSDPath)
    End Sub

    ''' <summary>The RTF of the first chapter of the project's building part of that name.</summary>
    Private Shared Function ChapterText(project As Project, name As String) As String
        Dim bp As IEntity = VelvotroDatabase.Find(project, name).item(1)
        Return bp.Children("RL_WORKDESCR").Item(1).ChildEntity.Children("RL_CHAPTER").Item(1).ChildEntity.Properties.Item("PROP_CHAPTERTEXT").Value
    End Function

    <Fact>
    Public Sub DescriptionBecomesABuildingPartWithItsChapterText()
        Dim project As Project = NewProject()
        Description("Ydervæg").Save(mFile)

        ImportDescription(project)

        Dim text As String = ChapterText(project, "Ydervæg")
        Assert.StartsWith("{\rtf1", text)
        Assert.Contains("\b Blank mur i gule sten\par", text)
        Assert.Contains("Fugerne\line udkradses\par", text)
        Assert.Contains("Formur{\listtext", text)
        Assert.Contains("Stentype\cell Bl\'f8dstr\'f8gen\cell", text)
    End Sub

    <Fact>
    Public Sub DescriptionFailingTheSchemaIsRefusedBeforeAnythingIsWritten()
        Dim project As Project = NewProject()
        Dim xml = Description("Ydervæg")
        xml.<afsnit>.<beskrivelser>.<projekttekst>.Single().Add(<ukendt/>)
        xml.Save(mFile)

        Dim e = Assert.Throws(Of Schema.XmlSchemaValidationException)(Sub() ImportDescription(project))

        Assert.Contains("ukendt", e.Message)
        Assert.Equal(0, VelvotroDatabase.Find(project, "Ydervæg").Count)
    End Sub

    ''' <summary>The calls of GlobalAction's LFID_IMPORTROOT: a counting pass, then the import through VisitorEvent.</summary>
    <Fact>
    Public Sub DatabaseXmlBecomesProjectFolderAndBuildingParts()
        Dim refDatabase As Database = NewProject().DataBase
        Call <database>
                 <project name="Skole" type="projekt">
                     <folder name="Fløj A"><%= Description("Tag") %></folder>
                     <%= Description("Vinduer") %>
                 </project>
             </database>.Save(mFile)

        Dim countVisitor As New Utility.VisitorCounter(New Utility.VisitorSink)
        Dim dbp = New Databaseparser.DatabaseXmlParser(Xml.XmlReader.Create(mFile))
        dbp.visit(countVisitor)
        Try
            Desktop.DefaultInstance.x_ProcessStart("Importerer...", True, 0)
            Desktop.DefaultInstance.EnableRedrawEvents(False)
            Dim visitor = New Utility.VisitorEvent(New VelvotroXmlParser.DatabaseVisitorClass(refDatabase))
            dbp = New Databaseparser.DatabaseXmlParser(Xml.XmlReader.Create(mFile))
            AddHandler visitor.VisitNode, Sub(n As String, v As Integer) Desktop.DefaultInstance.x_ProcessMessage(n, Velvotro.Enums.enmMessageType.MT_STATUS, Nothing)
            AddHandler visitor.VisitNode, Sub(n As String, v As Integer) Desktop.DefaultInstance.x_ProcessPercent(Math.Min(v / countVisitor.Count() * 100, 100))
            dbp.visit(visitor)
        Finally
            Desktop.DefaultInstance.EnableRedrawEvents(True)
            Desktop.DefaultInstance.x_ProcessEnd(True)
        End Try

        refDatabase.Disconnect()
        refDatabase.Connect("admin", "pw")
        ' The description after the folder goes into the project again.
        Dim project As Project = Assert.Single(refDatabase.Projects.Cast(Of Project)(), Function(p) CType(p, IEntity).EntityName = "Skole")
        Assert.Contains("Blank mur", ChapterText(project, "Vinduer"))
        Assert.Equal(0, VelvotroDatabase.Find(project, "Tag").Count)
        ' The folder is found again under the project, and the description inside it under the folder.
        Dim folder As Project = Assert.Single(project.SubFolderEntities.Cast(Of Project)(), Function(f) CType(f, IEntity).EntityName = "Fløj A")
        Assert.Contains("Blank mur", ChapterText(folder, "Tag"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(mFile)
        VelvotroDatabase.Drop(mName, mDatabase)
    End Sub
End Class
