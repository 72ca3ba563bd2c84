Imports System.IO
Imports System.Linq
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet
Imports Microsoft.Win32
Imports TenderList
Imports Velvotro
Imports Xunit

''' <summary>
''' A tender list exported from an enterprise of a project on the local MariaDB, the way the main
''' window runs it on ExportStartRequestedEvent, and read back from the .xlsx.
''' </summary>
Public Class TenderListTests
    Implements IDisposable

    ''' <summary>
    ''' Twelve hex characters of a new Guid give each test instance its own database name, so runs
    ''' do not collide; mPath is likewise a unique temporary .xlsx.
    ''' </summary>
    Private ReadOnly mName As String = "tl_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Private ReadOnly mPath As String = Path.Combine(Path.GetTempPath(), "tl_test_" & Guid.NewGuid().ToString("N") & ".xlsx")
    Private mDatabase As Database

    ' The body of frmMain.StartTenderListExport.
    Private Sub StartTenderListExport(eventObject As TenderList.ExportStartRequestedEvent)
        ' Two passes over the same enterprise node: the first only counts, and that count lets the
        ' progress wrapper in the second pass work out its percentage.
        Dim entrepriseIterator = New DefaultEntrepriseIterator()
        Dim visitorCounter = New EntrepriseVisitorCountImpl
        entrepriseIterator.Iterate(visitorCounter, eventObject.PrintSettings.EntrepriseNode)

        Dim visitor As EntrepriseVisitorImpl
        Try
            visitor = New EntrepriseVisitorImpl(eventObject.PrintSettings)
            entrepriseIterator.Iterate(New EntrepriseVisitorProgressImpl(visitor,
                                                                         eventObject.PrintSettings,
                                                                         visitorCounter.Counter), eventObject.PrintSettings.EntrepriseNode)
        Finally
            ' Closes the spreadsheet generator even when the iteration fails, so the workbook is
            ' finished and its file let go.
            visitor.CloseSpreadSheetGenerator()
        End Try
    End Sub

    ''' <summary>
    ''' Names a new root entity but does not save it; callers set further properties and save it
    ''' themselves.
    ''' </summary>
    Private Function NewEntity(project As Project, entityType As String, name As String) As IEntity
        Dim entity As IEntity = project.CreateRootEntity(entityType)
        entity.Properties.Item("PROP_NAME").Value = name
        Return entity
    End Function

    ''' <summary>
    ''' Finds the sheet by name, resolves its worksheet part through the sheet's relationship id and
    ''' returns the cell with that reference, or Nothing; Single throws if the sheet name is missing
    ''' or appears twice.
    ''' </summary>
    Private Shared Function Cell(wb As WorkbookPart, sheetName As String, reference As String) As Cell
        Dim sheet As Sheet = wb.Workbook.Sheets.Elements(Of Sheet)().Single(Function(s) s.Name.Value = sheetName)
        Return CType(wb.GetPartById(sheet.Id), WorksheetPart).Worksheet.Descendants(Of Cell)().SingleOrDefault(Function(c) c.CellReference.Value = reference)
    End Function

    ''' <summary>
    ''' A shared-string cell holds an index into the shared string table, counted from zero: a
    ''' CellValue of "3" gives the fourth SharedStringItem. Any other cell gives its raw value text.
    ''' </summary>
    Private Shared Function Text(wb As WorkbookPart, c As Cell) As String
        If c.DataType IsNot Nothing AndAlso c.DataType.Value = CellValues.SharedString Then
            Return wb.SharedStringTablePart.SharedStringTable.Elements(Of SharedStringItem)().ElementAt(CInt(c.CellValue.Text)).InnerText
        End If
        Return c.CellValue.Text
    End Function

    <Fact>
    Public Sub EnterpriseExportGivesFrontPageWorkSheetsAndTotals()
        mDatabase = VelvotroDatabase.StartDesktop().MyComputer.CreateServerDatabase("127.0.0.1", "admin", "pw", "pw", mName, "velvotro", "velvotro", "MYSQL")

        Dim project As Project = mDatabase.CreateProject(ZennoLio.enmProjectType.ptProject)
        CType(project, IEntity).EntityName = "Skolen"
        CType(project, IEntity).Properties.Item("PROP_CUSTOMERNAME").Value = "Kommunen"
        CType(project, IEntity).Properties.Item("PROP_BUILDINGCASE").Value = "Sag 7"
        Assert.True(CType(project, IEntity).Save())

        Dim enterprise As RegistryNode = mDatabase.RegistryNodes("REG_ENTERPRISETYPES").ChildNodes.Cast(Of RegistryNode)().First()
        Dim works As New List(Of IEntity)
        For Each workName As String In {"Tag", "Vinduer"}
            Dim work As IEntity = NewEntity(project, "ET_WORK", workName)
            work.Properties.Item("PROP_ENTERPRISE").Value = enterprise
            Assert.True(work.Save())
            works.Add(work)
        Next
        ' Two price-bearing building parts on the windows, one that is not, one on the roof.
        For Each part In {({"Facade nord", "BOOL_YES", "1"}), ({"Facade syd", "BOOL_YES", "1"}), ({"Stillads", "BOOL_NO", "1"}), ({"Tagflade", "BOOL_YES", "0"})}
            Dim bp As IEntity = NewEntity(project, "ET_BUILDINGPART", part(0))
            bp.Properties.Item("PROP_PRISBAERENDE").Value = mDatabase.RegistryNodes(part(1))
            bp("RL_WORKDESCR").Item(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value = works(CInt(part(2)))
            Assert.True(bp.Save())
        Next
        Dim tillaeg As IEntity = NewEntity(project, "ET_TILLAEGFRADRAG", "Ekstra lister")
        tillaeg.Properties.Item("PROP_ENTERPRISE").Value = enterprise
        tillaeg.Properties.Item("PROP_PRISBAERENDE").Value = mDatabase.RegistryNodes("BOOL_YES")
        Assert.True(tillaeg.Save())

        ' The first node of the project's enterprise list is cast to EnprepriseNode; the test
        ' relies on the enterprise coming first.
        Dim node As EnprepriseNode = CType(project.EnterprisesAndWorksAndTenderlists().Item(1), EnprepriseNode)
        ' The client offers the export once a work of the enterprise has building parts.
        Assert.Equal(NodeLib.Enums.enmButtonStatus.BTS_ENABLED, node.QueryFunctionality(60))
        ' MedtagIkkePrisbaerende set to False leaves out parts that are not price-bearing, which
        ' is why Stillads appears on no sheet.
        Dim settings As New TenderListExportSettings(node) With {.FilePath = mPath, .MedtagIkkePrisbaerende = False}
        Dim eventManager As New ZennoLio.EventManager
        ' A separate EventManager, not the shared default, so only this subscription handles the
        ' event; the progress check right after Raise needs the export finished by the time Raise
        ' returns.
        eventManager.Subscribe(Of ExportStartRequestedEvent)(AddressOf StartTenderListExport)
        eventManager.Raise(New ExportStartRequestedEvent(settings))
        Assert.Equal(100.0, settings.ProgressStatus)

        Using document As SpreadsheetDocument = SpreadsheetDocument.Open(mPath, False)
            Dim wb As WorkbookPart = document.WorkbookPart
            Assert.Equal({"Forside", "Opsamlingsliste", "TillægFradrag", "Tag", "Vinduer"}, wb.Workbook.Sheets.Elements(Of Sheet)().Select(Function(s) s.Name.Value).ToArray())

            ' Front page: customer, case and enterprise, and the tender sum from the two totals.
            Assert.Equal("Kommunen", Text(wb, Cell(wb, "Forside", "A2")))
            Assert.Equal("Sag 7 - " & enterprise.NodeName, Text(wb, Cell(wb, "Forside", "E2")))
            ' The front page takes the summary's total from H22 and the addition's from H20, then
            ' adds the two in H21.
            Assert.Equal("Opsamlingsliste!H22", Cell(wb, "Forside", "H17").CellFormula.Text)
            Assert.Equal("TillægFradrag!H20", Cell(wb, "Forside", "H19").CellFormula.Text)
            Assert.Equal("H17+H19", Cell(wb, "Forside", "H21").CellFormula.Text)

            ' One sheet per work with its price-bearing parts and their sum; the scaffold is left out.
            Assert.Equal("Tagflade", Text(wb, Cell(wb, "Tag", "A17")))
            ' Tag has one part, at row 17, so its sum spans H17:H17 in H19; Vinduer puts its parts
            ' on every other row, 17 and 19, so its sum is SUM(H17:H19) in H21, two rows below the
            ' last part.
            Assert.Equal("SUM(H17:H17)", Cell(wb, "Tag", "H19").CellFormula.Text)
            Assert.Equal("Facade nord", Text(wb, Cell(wb, "Vinduer", "A17")))
            Assert.Equal("Facade syd", Text(wb, Cell(wb, "Vinduer", "A19")))
            Assert.Equal("SUM(H17:H19)", Cell(wb, "Vinduer", "H21").CellFormula.Text)

            ' The summary links each work's total and sums them; the addition has its line.
            Assert.Equal("'Tag'!H19", Cell(wb, "Opsamlingsliste", "H17").CellFormula.Text)
            Assert.Equal("'Vinduer'!H21", Cell(wb, "Opsamlingsliste", "H19").CellFormula.Text)
            Assert.Equal("SUM(H17:H19)", Cell(wb, "Opsamlingsliste", "H22").CellFormula.Text)
            Assert.Equal("Ekstra lister", Text(wb, Cell(wb, "TillægFradrag", "A17")))
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(mPath)
        ' Drops by name rather than through mDatabase, which is Nothing if creation threw.
        VelvotroDatabase.Drop(mName)
        ' Creation registers the database before it connects, so a failed creation leaves it registered too.
        Using databases As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Velvotro\Databases", True)
            ' Each subkey is checked by its DatabaseName value, and only the one matching this
            ' test's name is removed; Continue For leaves the Using first, so the key is closed
            ' either way.
            For Each guid As String In databases.GetSubKeyNames()
                Using key As RegistryKey = databases.OpenSubKey(guid)
                    If CStr(key.GetValue("DatabaseName")) <> mName Then Continue For
                End Using
                ' Deletes the whole subtree after the read key has been closed.
                databases.DeleteSubKeyTree(guid)
            Next
        End Using
    End Sub
End Class
