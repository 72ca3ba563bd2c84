Imports System.IO
Imports Xunit
Imports Velvotro

''' <summary>
''' The print job as the print dialog runs it: a building part with a chapter of text, in a project
''' of its own database on the local MariaDB, exported through EntityDocument to PDF, DOCX and XML.
''' The database is dropped and unregistered afterwards.
''' </summary>
Public Class ExportTests
    Implements IDisposable

    Private Const ChapterText As String = "{\rtf1\ansi\deff0{\fonttbl{\f0 Verdana;}}\f0\fs20 Murene opf\'f8res i tegl.\par}"
    Private ReadOnly mName As String = "ex_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), mName)
    Private mDatabase As Database

    Private Function NewBuildingPart() As IEntity
        ' The test runner runs a shadow copy; the templates and the schema lie beside the original.
        modVelvotro.APP_PATH = AppDomain.CurrentDomain.BaseDirectory
        mDatabase = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", "exadmin", "expass", "expass", mName, "velvotro", "velvotro", "MYSQL")
        mDatabase.Disconnect()
        mDatabase.Connect("exadmin", "expass")
        Dim p As Project = mDatabase.CreateProject(0)
        CType(p, IEntity).EntityName = "Eksportprojekt"
        Assert.True(CType(p, IEntity).Save())

        Dim bp As IEntity = p.CreateRootEntity("ET_BUILDINGPART")
        bp.EntityName = "Ydervæg"
        Dim chapter As IEntity = bp("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER").ChildEntity
        chapter.EntityName = "Murværk"
        chapter.Properties.Item("PROP_CHAPTERTEXT").Value = ChapterText
        Assert.True(bp.Save())
        bp.Reset_Renamed()
        Return bp
    End Function

    ''' <summary>Sets the job up as frmPrint.SetEntity and btnOK_Click do, and runs it.</summary>
    Private Function Export(ByVal bp As IEntity, ByVal driver As String, Optional ByVal finishedOnly As Boolean = False) As String
        Dim doc As EntityDocument = Desktop.DefaultInstance.CreateDocument(New Utility.Reflection, bp)
        doc.FinishedChaptersOnly = finishedOnly
        Assert.True(doc.AvailableDrivers.Contains(driver))
        doc.Driver = driver
        doc.SkipUnNumberedHeadings = True
        doc.ExcludeEmptySubChapters = True
        doc.ExcludeEmptyBuildingparts = True
        doc.IncludeTexts.Clear()
        doc.IncludeTexts.Add("Projektspecifik beskrivelse")
        Dim template As String = ""
        If driver <> "LDXML" Then template = doc.AvailableTemplates.Item(1).Key
        Dim messages As New List(Of String)
        AddHandler doc.SendMessage, Sub(m As SystemMessage) messages.Add(m.Message)
        Dim file As String = Path.Combine(mFolder, "Bygningsdel - ydervæg" & doc.GetFileExtension())
        Assert.True(doc.Start(file, template, 1, 0), String.Join(" | ", messages))
        Return file
    End Function

    <Fact>
    Public Sub ex_BuildingPartExportsToPdfDocxAndXml()
        Directory.CreateDirectory(mFolder)
        Dim bp As IEntity = NewBuildingPart()

        Dim xml As New Xml.XmlDocument
        xml.Load(Export(bp, "LDXML"))
        Assert.Equal("BuildingPart", xml.SelectSingleNode("/bipsdocument/stamdata/doctype").InnerText)
        Assert.Equal("Ydervæg", xml.SelectSingleNode("/bipsdocument/stamdata/arbejde").InnerText)
        Assert.Equal("Murværk", xml.SelectSingleNode("//afsnit/@overskrift").Value)
        Assert.Equal("Murene opføres i tegl.", xml.SelectSingleNode("//afsnit/beskrivelser/projekttekst").InnerText.Trim())

        ' The chapter is a draft, so an export of finished chapters only leaves it out.
        xml.Load(Export(bp, "LDXML", True))
        Assert.Null(xml.SelectSingleNode("//afsnit"))

        Dim pdfText As String = PdfToText(Export(bp, "LDPDF"))
        Assert.Contains("Ydervæg", pdfText)
        Assert.Contains("Murværk", pdfText)
        Assert.Contains("Murene opføres i tegl.", pdfText)

        Using docx As New Compression.ZipArchive(File.OpenRead(Export(bp, "LDDOCX")))
            Dim body As String = New StreamReader(docx.GetEntry("word/document.xml").Open()).ReadToEnd()
            Assert.Contains("Ydervæg", body)
            Assert.Contains("Murværk", body)
            Assert.Contains("Murene opføres i tegl.", body)
        End Using
    End Sub

    ''' <summary>A building part with a revision number but no revision date is still printed.</summary>
    <Fact>
    Public Sub ex_BuildingPartWithRevisionNumberButNoDateExports()
        Directory.CreateDirectory(mFolder)
        Dim bp As IEntity = NewBuildingPart()
        bp.Properties.Item("PROP_REVISIONNO").Value = "A"
        Assert.True(bp.Save())
        bp.Reset_Renamed()

        Dim xml As New Xml.XmlDocument
        xml.Load(Export(bp, "LDXML"))
        Assert.Equal("Murene opføres i tegl.", xml.SelectSingleNode("//afsnit/beskrivelser/projekttekst").InnerText.Trim())
    End Sub

    Private Shared Function PdfToText(ByVal file As String) As String
        Dim info As New ProcessStartInfo("pdftotext", """" & file & """ -")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.StandardOutputEncoding = Text.Encoding.UTF8
        Using p As Process = Process.Start(info)
            Dim result As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return result
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        VelvotroDatabase.Drop(mName, mDatabase)
        If Directory.Exists(mFolder) Then Directory.Delete(mFolder, True)
    End Sub
End Class
