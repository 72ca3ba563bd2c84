/*
 * Drives SpreadSheetGenerator through a whole entreprise, writes the .xlsx to a unique temp path,
 * and reopens it read-only with the Open XML SDK. Each test calls the generator in a fixed order:
 * front page, work sheet, building parts, work total, summary line, TillaegFradrag, totals,
 * unit-price header, page numbers and Close. The assertions then read cells through GetCell and
 * Text. Besides text they check formulas, so the front page's tender sum is tied through the
 * Opsamlingsliste and TillægFradrag totals to each work sheet's SUM. The file is deleted in
 * finally whether the test passes or not.
 */
using System;
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using DocumentFormat.OpenXml.Validation;
using TenderlistExport;
using Xunit;

namespace CsTests
{
    public class TenderlistExportTests
    {
        /// <summary>
        /// Finds the sheet by name, follows its relationship id to the WorksheetPart and returns
        /// the one cell with that reference. Single throws when the sheet or cell is missing or
        /// duplicated, which fails the test.
        /// </summary>
        private static Cell GetCell(WorkbookPart workbookPart, string sheetName, string reference)
        {
            Sheet sheet = workbookPart.Workbook.Sheets.Elements<Sheet>().Single(s => s.Name == sheetName);
            Worksheet worksheet = ((WorksheetPart)workbookPart.GetPartById(sheet.Id)).Worksheet;
            return worksheet.Descendants<Cell>().Single(c => c.CellReference == reference);
        }

        private static string Text(WorkbookPart workbookPart, Cell cell)
        {
            // A shared-string cell stores an index into the workbook's shared string table instead
            // of the text; a CellValue of "3" means the fourth SharedStringItem.
            if (cell.DataType != null && cell.DataType.Value == CellValues.SharedString)
            {
                return workbookPart.SharedStringTablePart.SharedStringTable.Elements<SharedStringItem>().ElementAt(int.Parse(cell.CellValue.Text)).InnerText;
            }
            // Other cells return their CellValue text directly; a cell without a CellValue throws
            // here.
            return cell.CellValue.Text;
        }

        [Fact]
        public void EntrepriseWithOneWorkAndTillaegFradragGivesValidWorkbookWithLinkedTotals()
        {
            // A GUID in the file name keeps runs from sharing a file.
            string path = Path.Combine(Path.GetTempPath(), "tl_test_" + Guid.NewGuid().ToString("N") + ".xlsx");
            try
            {
                // In the order the tender-list visitor walks an entreprise.
                var generator = new SpreadSheetGenerator(path, "Tømrerarbejde", "Skolens bygherre", "Sag 12");
                generator.GenerateFrontPage();
                generator.AddWorkSheet("Vinduer");
                generator.AddBuildingPartToWork("Facade nord");
                generator.AddBuildingPartToWork("Facade syd");
                generator.AddTotalSumBuildingpartToWork("Vinduer");
                generator.AddWorkPartToOpsamling("Vinduer");
                generator.AddTillaegFradrag("Ekstra lister");
                generator.AddTotalSumWorkToOpsamling();
                generator.AddTotalSumTillaegFradrag();
                generator.AddEnhedsprisHeaderAndStaticText();
                // Called last before Close. The tests expect each header label to show the sheet's
                // position over the sheet count: "1 / 4" on Forside and "4 / 4" on the fourth
                // sheet, even on the second page of Maling.
                generator.ResolvePageNumbers();
                // The package is opened for checking only after Close.
                generator.Close();

                using (SpreadsheetDocument document = SpreadsheetDocument.Open(path, false))
                {
                    // The validator's error list must be empty, so any schema error in the written
                    // package fails the test.
                    Assert.Empty(new OpenXmlValidator().Validate(document));

                    WorkbookPart wb = document.WorkbookPart;
                    // The unit-price sheet was never filled, so it is left out.
                    Assert.Equal(new[] { "Forside", "Opsamlingsliste", "TillægFradrag", "Vinduer" },
                        wb.Workbook.Sheets.Elements<Sheet>().Select(s => s.Name.Value).ToArray());

                    // Front page: header values, page number and the tender sum linked to the totals.
                    Assert.Equal("Skolens bygherre", Text(wb, GetCell(wb, "Forside", "A2")));
                    Assert.Equal("Sag 12 - Tømrerarbejde", Text(wb, GetCell(wb, "Forside", "E2")));
                    Assert.Equal(DateTime.Today.ToShortDateString(), Text(wb, GetCell(wb, "Forside", "H4")));
                    Assert.Equal("1 / 4", Text(wb, GetCell(wb, "Forside", "H5")));
                    Assert.Equal("Tømrerarbejde", Text(wb, GetCell(wb, "Forside", "A11")));
                    // H17 takes the Opsamlingsliste total from its H20, H19 takes the
                    // TillægFradrag total, and H21 adds the two.
                    Assert.Equal("Opsamlingsliste!H20", GetCell(wb, "Forside", "H17").CellFormula.Text);
                    Assert.Equal("TillægFradrag!H20", GetCell(wb, "Forside", "H19").CellFormula.Text);
                    Assert.Equal("H17+H19", GetCell(wb, "Forside", "H21").CellFormula.Text);

                    // Work sheet: both building parts, each with a price cell, and their sum.
                    Assert.Equal("Vinduer - Bygningsdele", Text(wb, GetCell(wb, "Vinduer", "A5")));
                    // The work sheet is the fourth of four, after Forside, Opsamlingsliste and
                    // TillægFradrag.
                    Assert.Equal("4 / 4", Text(wb, GetCell(wb, "Vinduer", "H5")));
                    // Building parts sit two rows apart: the first at row 17, the second at row
                    // 19.
                    Assert.Equal("Facade nord", Text(wb, GetCell(wb, "Vinduer", "A17")));
                    Assert.Equal("Facade syd", Text(wb, GetCell(wb, "Vinduer", "A19")));
                    Assert.Equal("kr.", Text(wb, GetCell(wb, "Vinduer", "F19")));
                    // The price cell holds the number 0 instead of being empty.
                    Assert.Equal("0", GetCell(wb, "Vinduer", "H19").CellValue.Text);
                    // The total sits two rows below the last part and sums from the first part row
                    // to the last.
                    Assert.Equal("SUM(H17:H19)", GetCell(wb, "Vinduer", "H21").CellFormula.Text);

                    // Summary: the work's line points at the work total; the summary sums the lines.
                    Assert.Equal("Vinduer", Text(wb, GetCell(wb, "Opsamlingsliste", "A17")));
                    // The work sheet's name is quoted in the reference, which points at that
                    // sheet's total in H21.
                    Assert.Equal("'Vinduer'!H21", GetCell(wb, "Opsamlingsliste", "H17").CellFormula.Text);
                    // One work gives the one-row range H17:H17.
                    Assert.Equal("SUM(H17:H17)", GetCell(wb, "Opsamlingsliste", "H20").CellFormula.Text);

                    Assert.Equal("Ekstra lister", Text(wb, GetCell(wb, "TillægFradrag", "A17")));
                    Assert.Equal("SUM(H17:H17)", GetCell(wb, "TillægFradrag", "H20").CellFormula.Text);
                }
            }
            finally
            {
                File.Delete(path);
            }
        }

        [Fact]
        public void TwentyFirstBuildingPartGoesToSecondPageAndStaysInTheWorkTotal()
        {
            string path = Path.Combine(Path.GetTempPath(), "tl_test_" + Guid.NewGuid().ToString("N") + ".xlsx");
            try
            {
                var generator = new SpreadSheetGenerator(path, "Maler", "Bygherre", "Sag 7");
                generator.GenerateFrontPage();
                generator.AddWorkSheet("Maling");
                // 21 parts, one more than the first page of the work sheet holds.
                for (int i = 1; i <= 21; i++)
                {
                    generator.AddBuildingPartToWork("Del " + i);
                }
                generator.AddTotalSumBuildingpartToWork("Maling");
                generator.AddWorkPartToOpsamling("Maling");
                generator.AddTotalSumWorkToOpsamling();
                generator.AddTotalSumTillaegFradrag();
                generator.AddEnhedsprisHeaderAndStaticText();
                generator.ResolvePageNumbers();
                generator.Close();

                using (SpreadsheetDocument document = SpreadsheetDocument.Open(path, false))
                {
                    Assert.Empty(new OpenXmlValidator().Validate(document));
                    WorkbookPart wb = document.WorkbookPart;
                    // A page is 62 rows: the 21st part opens the second page under its own header.
                    Assert.Equal("Del 20", Text(wb, GetCell(wb, "Maling", "A55")));
                    // Page two starts at row 63; after the repeated header and the "forsat" line,
                    // part 21 lands at row 79.
                    Assert.Equal("Del 21", Text(wb, GetCell(wb, "Maling", "A79")));
                    // The page header repeats exactly 62 rows below its first-page position: A5
                    // becomes A67 and H5 becomes H67.
                    Assert.Equal("Maling - Bygningsdele", Text(wb, GetCell(wb, "Maling", "A67")));
                    Assert.Equal("Bygningsdele - forsat:", Text(wb, GetCell(wb, "Maling", "A76")));
                    Assert.Equal("4 / 4", Text(wb, GetCell(wb, "Maling", "H67")));
                    // The range runs from H17 to the last part at H79, across both pages, so the
                    // part on page two stays in the total, which again sits two rows below, at
                    // H81.
                    Assert.Equal("SUM(H17:H79)", GetCell(wb, "Maling", "H81").CellFormula.Text);
                    // The summary line follows the moved total to H81.
                    Assert.Equal("'Maling'!H81", GetCell(wb, "Opsamlingsliste", "H17").CellFormula.Text);
                }
            }
            finally
            {
                File.Delete(path);
            }
        }
    }
}
