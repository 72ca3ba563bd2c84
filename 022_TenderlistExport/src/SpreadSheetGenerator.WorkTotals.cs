/*
 * Closes off one work: it writes a grand-total row on that work's own sheet and then a matching
 * row on the summary sheet that points back to that total. Both methods act only when more than
 * one queued part delegate is waiting. AddTotalSumBuildingpartToWork must run first, because
 * AddWorkPartToOpsamling clears the queue. Both derive the total's row from the same page layout
 * (20 entries per page, 62 rows per page, first entry on row 17, two rows per entry), so
 * _buildingPartTotalNo must not change between the calls.
 */
using System;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Spreadsheet;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        public void AddTotalSumBuildingpartToWork(string workName)
        {
            // The name is used in header text on the work sheet.
            workName = ReplaceReservedCharacters(workName);

            // With one queued part or none, nothing is written and the queue is left for
            // AddWorkPartToOpsamling to clear.
            if (_worksPartsToAdd.Count > 1)
            {
                foreach (AddPart addPart in _worksPartsToAdd)
                {
                    addPart();
                }
            }
            else
            {
                return;
            }

            // The total goes directly below the last entry. For example, with 25 entries: 25/20 =
            // 1 full page, so 62 + 17 + 2*5 = 89.
            UInt32Value excelRowNoForTotalSum = (UInt32Value)((_buildingPartTotalNo / 20) * 62 + 17 + 2 * (_buildingPartTotalNo % 20));
            int headerNo = 0;

            // The upper bound is inclusive, so each page, including a partly filled last one, gets
            // its own header and static text; 25 entries give pages 0 and 1.
            for (; headerNo <= (int)_buildingPartTotalNo / 20; headerNo++)
            {
                PageNoData header = this.AddHeader(_currentWorkSheetData, _currentWorkMergeCells, workName + " - Bygningsdele",
                    headerNo, this._headerRowNo + this._staticTextRowNo + this._entriesRowNo);
                
                AddToPageNoDataContainer("Work", header);
                this.AddStaticText(_currentWorkSheetData, _currentWorkMergeCells, "Bygningsdele grupperet efter arbejde", workName, "Bygningsdele", headerNo);
            }

            Row newRow = new Row() { RowIndex = excelRowNoForTotalSum, Spans = new ListValue<StringValue>() { InnerText = "1:8" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25D };

            // Column A shows the shared string at index 41, and column F the one at index 24.
            Cell newCell = new Cell() { CellReference = "A" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)30U, DataType = CellValues.SharedString };
            newCell.Append(new CellValue() { Text = "41" });
            Cell newCell2 = new Cell() { CellReference = "B" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)30U };
            Cell newCell3 = new Cell() { CellReference = "C" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)30U };
            Cell newCell4 = new Cell() { CellReference = "D" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)30U };
            Cell newCell5 = new Cell() { CellReference = "E" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)30U };
            Cell newCell6 = new Cell() { CellReference = "F" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)3U, DataType = CellValues.SharedString };
            newCell6.Append(new CellValue() { Text = "24" });
            Cell newCell7 = new Cell() { CellReference = "G" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)3U };
            Cell newCell8 = new Cell() { CellReference = "H" + excelRowNoForTotalSum, StyleIndex = (UInt32Value)3U };

            // The sum runs from the first entry row to the row two above the total. With zero
            // entries there is nothing to sum, so no formula is written.
            if(_buildingPartTotalNo > 0)
                newCell8.Append(new CellFormula() { Text = "SUM(H17:H" + (excelRowNoForTotalSum - 2) + ")" });
            
            // The cached value stays 0 until the spreadsheet application recalculates the formula.
            newCell8.Append(new CellValue() { Text = "0" });

            newRow.Append(newCell);
            newRow.Append(newCell2);
            newRow.Append(newCell3);
            newRow.Append(newCell4);
            newRow.Append(newCell5);
            newRow.Append(newCell6);
            newRow.Append(newCell7);
            newRow.Append(newCell8);
            _currentWorkSheetData.Append(newRow);
            // Columns A to E are merged so the label spans them.
            _currentWorkMergeCells.Append(new MergeCell[] { new MergeCell() { Reference = "A" + excelRowNoForTotalSum + ":E" + excelRowNoForTotalSum } });
        }

        public void AddWorkPartToOpsamling(string workName)
        {
            workName = ReplaceReservedCharacters(workName);

            // This must match the guard in AddTotalSumBuildingpartToWork, so a summary row is
            // added only when a total row exists to point to.
            if (_worksPartsToAdd.Count <= 1)
            {
                _worksPartsToAdd.Clear();
                return;
            }

            _worksPartsToAdd.Clear();
            // This repeats the row calculation from AddTotalSumBuildingpartToWork, so the
            // reference lands on that total cell.
            UInt32Value excelRowNoForTotalSumInPageWorkBuildingpart = (UInt32Value)((_buildingPartTotalNo / 20) * 62 + 17 + 2 * (_buildingPartTotalNo % 20));
            // Works are counted from 1, so work 1 lands on row 17. Work 21 starts a new page: 17 +
            // 0 + 62 = 79.
            UInt32Value excelRowNo = (UInt32Value)(17 + 2 * ((_workTotalNo - 1) % 20) + (_workTotalNo - 1) / 20 * 62);

            Row newRow = new Row() { RowIndex = excelRowNo, Spans = new ListValue<StringValue>() { InnerText = "1:8" } };

            // Unlike the total row, this label is the work name stored inline rather than a
            // shared-string index.
            Cell newCell = new Cell() { CellReference = "A" + excelRowNo, StyleIndex = (UInt32Value)30U, DataType = CellValues.String };
            CellValue cellValue = new CellValue() { Text = workName };
            newCell.Append(cellValue);

            Cell newCell2 = new Cell() { CellReference = "B" + excelRowNo, StyleIndex = (UInt32Value)30U };
            Cell newCell3 = new Cell() { CellReference = "C" + excelRowNo, StyleIndex = (UInt32Value)30U };
            Cell newCell4 = new Cell() { CellReference = "D" + excelRowNo, StyleIndex = (UInt32Value)30U };
            Cell newCell5 = new Cell() { CellReference = "E" + excelRowNo, StyleIndex = (UInt32Value)30U };
            Cell newCell6 = new Cell() { CellReference = "F" + excelRowNo, StyleIndex = (UInt32Value)3U, DataType = CellValues.SharedString };
            newCell6.Append(new CellValue() { Text = "24" });
            Cell newCell7 = new Cell() { CellReference = "G" + excelRowNo, StyleIndex = (UInt32Value)3U };
            Cell newCell8 = new Cell() { CellReference = "H" + excelRowNo, StyleIndex = (UInt32Value)3U };

            // The formula reads the work sheet's total cell through the quoted sheet name, for
            // example 'Name'!H89 for 25 entries. CalculateCell asks for it to be recalculated.
            CellFormula workTotalSumCellFormula = new CellFormula() { CalculateCell = true, Text = "'" + SheetRefName(workName) + "'!H" + excelRowNoForTotalSumInPageWorkBuildingpart };
            CellValue workTotalSumCellValue = new CellValue() { Text = "0" };
            newCell8.Append(workTotalSumCellFormula);
            newCell8.Append(workTotalSumCellValue);

            newRow.Append(newCell);
            newRow.Append(newCell2);
            newRow.Append(newCell3);
            newRow.Append(newCell4);
            newRow.Append(newCell5);
            newRow.Append(newCell6);
            newRow.Append(newCell7);
            newRow.Append(newCell8);

            _opsamlingSheetData.Append(newRow);
            _opsamlingMergeCells.Append(new MergeCell[] { new MergeCell() { Reference = "A" + excelRowNo + ":E" + excelRowNo } });
        }
    }
}
