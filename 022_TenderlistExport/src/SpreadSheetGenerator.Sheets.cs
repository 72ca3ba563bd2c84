/*
 * Builds and finalizes an OpenXML spreadsheet workbook. Entity worksheets are queued as delegates
 * and created later, each inserted into the workbook's sheet list with its own worksheet part and
 * printer-settings part. Addition/deduction rows are appended to a shared sheet at row positions
 * computed from a running counter. ResolvePageNumbers removes optional sheets whose flags show
 * they were never generated, then writes "n / total" into queued page-number cells in a fixed
 * sheet order.
 */
using System;
using System.Collections.Generic;
using System.Linq;




using DocumentFormat.OpenXml;
using Wp = DocumentFormat.OpenXml.Wordprocessing;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Drawing;
using DocumentFormat.OpenXml.Wordprocessing;
using Drawing = DocumentFormat.OpenXml.Drawing;
using DocumentFormat.OpenXml.Spreadsheet;



namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        public void Close()
        {
            _spreadSheetDoc.Close();
        }

        public void ResolvePageNumbers()
        {
            if (!TillaegFradragGenerated)
            {
                _sheetTillaegFradrag.Remove();
            }

            if (!EnhedsPrisGenerated)
            {
                _sheetEnhedspriser.Remove();
            }

            // The total is the sum of the queue sizes across all keys. For example, one Forside
            // entry and two Work entries give a total of 3, labelled "1 / 3", "2 / 3" and "3 / 3".
            int pageTotal = 0;
            foreach (var pageNoDataEntry in pageNoDataContainer)
            {
                pageTotal += pageNoDataEntry.Value.Count;
            }

            // Numbering follows this sheet order, and keys that are absent from the container are
            // skipped.
            List<String> worksheetsNameOrder = new List<String>() { "Forside", "Opsamling", "TillægFradrag", "Work", "Enhedspriser" };

            int pageNoCount = 1;
            foreach (String key in worksheetsNameOrder)
            {
                if (pageNoDataContainer.ContainsKey(key))
                {
                    var pageNoDatumSet = pageNoDataContainer[key];

                    // Dequeue empties each queue, so a repeated call writes no further labels.
                    while (pageNoDatumSet.Count > 0)
                    {
                        var pageNoDatum = pageNoDatumSet.Dequeue();
                        pageNoDatum.pageNoCellValue.Text = pageNoCount.ToString() + " / " + pageTotal.ToString();
                        pageNoCount++;
                    }
                }
            }
        }

        /// <summary>
        /// The closure captures the raw name, so ReplaceReservedCharacters runs only when the
        /// delegate in _worksPartsToAdd is invoked.
        /// </summary>
        public void AddWorkSheet(String entityName)
        {
            //delegate and add to List for lazy execution
            AddPart addPart = delegate ()
            {
                AddWorkSheetLazy(ReplaceReservedCharacters(entityName));
            };

            _worksPartsToAdd.Add(addPart);
        }

        public void AddWorkSheetLazy(string entityName)
        {
            entityName = SheetRefName(entityName);

            StringValue workName = StringValue.FromString(entityName);

            // The SheetId and the relationship id both come from _workTotalNo, since (10 + "") is
            // the string "10". When _workTotalNo is 2, this gives SheetId 102 and Id "rId102".
            Sheet workSheet = new Sheet() { Name = entityName, SheetId = (UInt32Value)100U + _workTotalNo, Id = "rId" + (10 + "").ToString() + _workTotalNo };

            // Inserting before the element at index 3 + _workTotalNo keeps work sheets after the
            // first three sheets, in the order they were added. That element must exist.
            _spreadSheetDoc.WorkbookPart.Workbook.Sheets.InsertBefore(workSheet, _spreadSheetDoc.WorkbookPart.Workbook.Sheets.ChildElements.ElementAt(3 + (int)_workTotalNo));

            //add new worksheet with rId1(10+aktLok.ToString)
            var worksheetWorkPart = _spreadSheetDoc.WorkbookPart.AddNewPart<WorksheetPart>("rId" + (10 + "").ToString() + _workTotalNo);
            // The part is added under the same id as the Sheet's Id, which is what links the sheet
            // entry to this part.
            GenerateWorkPart(worksheetWorkPart);

            //add *.bin related printerSettings
            SpreadsheetPrinterSettingsPart printerSettingsPart = worksheetWorkPart.AddNewPart<SpreadsheetPrinterSettingsPart>("rId" + (10 + "").ToString() + _workTotalNo);
            GenerateWorkPrinterSettings(printerSettingsPart);

            // The counter is raised last, so this call's ids and insertion index all use the count
            // from before the increment.
            _workTotalNo += 1;
        }


        public void AddTillaegFradrag(String tillaegFradragName)
        {
            tillaegFradragName = ReplaceReservedCharacters(tillaegFradragName);

            // The shared addition/deduction sheet is built the first time an entry is added.
            if (!TillaegFradragGenerated)
            {
                GenerateTillaegFradragSheet();
            }

            // If new page, beware the offset size be greaten by one
            UInt32Value pagesCrossed = (UInt32Value)(_tillaegFradragTotalNo / (UInt32Value)20);
            // Each page holds twenty entries two rows apart, starting at row 17, and every full
            // page adds 62 rows. Entry 0 goes to row 17, entry 19 to row 55, entry 20 to row 79
            // and entry 25 to row 89.
            UInt32Value pageInset = 2 * (_tillaegFradragTotalNo % ((UInt32Value)20)) + (pagesCrossed) * 62 + 17;
            //pb = pagebreak, need to see the worksheet to really see effect
            // pop = page of print, beware this works only for row height standard, means 24 * 19, which is 62.40

            Row newRow = new Row() { RowIndex = pageInset, Spans = new ListValue<StringValue>() { InnerText = "1:8" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25 };
            Cell firstCell = new Cell() { CellReference = "A" + pageInset, StyleIndex = (UInt32Value)30U, DataType = CellValues.String };
            CellValue firstCellValue = new CellValue();
            firstCellValue.Text = tillaegFradragName;

            // Given cell Text to a cell.
            firstCell.Append(firstCellValue);

            Cell cell2 = new Cell() { CellReference = "B" + pageInset, StyleIndex = (UInt32Value)30U };
            Cell cell3 = new Cell() { CellReference = "C" + pageInset, StyleIndex = (UInt32Value)30U };
            Cell cell4 = new Cell() { CellReference = "D" + pageInset, StyleIndex = (UInt32Value)30U };
            Cell cell5 = new Cell() { CellReference = "E" + pageInset, StyleIndex = (UInt32Value)30U };
            // Because the type is SharedString, "24" is an index into the shared string table and
            // not literal text.
            Cell cell6 = new Cell() { CellReference = "F" + pageInset, StyleIndex = (UInt32Value)3U, DataType = CellValues.SharedString };
            CellValue cell6Value = new CellValue();
            cell6Value.Text = "24";
            cell6.Append(cell6Value);

            Cell cell7 = new Cell() { CellReference = "G" + pageInset, StyleIndex = (UInt32Value)3U };
            Cell cell8 = new Cell() { CellReference = "H" + pageInset, StyleIndex = (UInt32Value)10U };
            CellValue cell8Value = new CellValue();
            cell8Value.Text = "0";
            cell8.Append(cell8Value);


            // Add the row  created before and append the cell.
            newRow.Append(firstCell);
            newRow.Append(cell2);
            newRow.Append(cell3);
            newRow.Append(cell4);
            newRow.Append(cell5);
            newRow.Append(cell6);
            newRow.Append(cell7);
            newRow.Append(cell8);

            _tillaegFradragSheetData.Append(newRow);

            // Merging A to E lets the name span the five columns whose cells B to E are left
            // empty.
            _tillaegFradragMergeCells.Append(new MergeCell() { Reference = "A" + pageInset + ":E" + pageInset });

            // Incremented after the row is placed so that the next entry gets the following
            // offset.
            _tillaegFradragTotalNo += 1;
        }

        public void GenerateFrontPage()
        {
            GenerateForsidePart(_worksheetForsidePart);
        }
    }
}
