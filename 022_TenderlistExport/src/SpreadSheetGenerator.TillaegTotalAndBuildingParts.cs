/*
 * Lays out entries on tender-list sheets in fixed slots of 20 entries per 62-row page, two rows
 * per slot, with the first slot at row 17. Once the addition and deduction entries are written,
 * AddTotalSumTillaegFradrag repeats the header and static text on every page those entries reach.
 * It then adds a label row and a total row that sums column H and links that total to a front-page
 * formula. Building parts for a work are queued as actions and only placed when they run, so they
 * can be rearranged before being written. Each run places the part in the next slot of the current
 * work sheet.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace TenderlistExport {
    public partial class SpreadSheetGenerator {

        public void AddTotalSumTillaegFradrag() {
            // Without addition and deduction entries, no sheet pages or total rows are written.
            if (!TillaegFradragGenerated) {
                return;
            }
            // The total goes into the slot after the last entry. For example, 23 entries give page
            // 1 and row 17 + 2*3 + 62 = 85.
            var pageNo = _tillaegFradragTotalNo / 20;
            var rowNo = 17 + 2*(_tillaegFradragTotalNo%20) + pageNo*62;
            // Pages 0 to pageNo all get a header, including the page that holds only the total.
            for (int p = 0; p <= pageNo; p++) {
                var headerPageNoData = AddHeader(_tillaegFradragSheetData, _tillaegFradragMergeCells,
                    "Tillæg / Fradrag", p, _headerRowNo + _staticTextRowNo + _entriesRowNo);
                AddToPageNoDataContainer($"TillægFradrag", headerPageNoData);
                AddStaticText(_tillaegFradragSheetData, _tillaegFradragMergeCells, "Tillæg / Fradrag",
                    _entreprisenavn, "Tillæg / Fradrag", p);
            }

            // Spans 1:8 cover columns A to H. This row's label is merged across A:E below.
            Row row = new Row() { RowIndex = rowNo, Spans = new ListValue<StringValue>() { InnerText = "1:8" } };

            // A SharedString cell value is an index into the shared string table, not literal
            // text. The same holds for the other SharedString cells here.
            Cell cell = new Cell() { CellReference = "A" + rowNo, StyleIndex = (UInt32Value)18U, DataType = CellValues.SharedString };
            CellValue cellValue = new CellValue();
            cellValue.Text = "27";

            cell.Append(cellValue);
            Cell cell3 = new Cell() { CellReference = "B" + rowNo, StyleIndex = (UInt32Value)18U };
            Cell cell4 = new Cell() { CellReference = "C" + rowNo, StyleIndex = (UInt32Value)18U };
            Cell cell5 = new Cell() { CellReference = "D" + rowNo, StyleIndex = (UInt32Value)18U };
            Cell cell6 = new Cell() { CellReference = "E" + rowNo, StyleIndex = (UInt32Value)18U };

            row.Append(cell);
            row.Append(cell3);
            row.Append(cell4);
            row.Append(cell5);
            row.Append(cell6);

            Row row2 = new Row() { RowIndex = rowNo + 1, Spans = new ListValue<StringValue>() { InnerText = "1:8" }, Height = 12.75D };

            Cell cell7 = new Cell() { CellReference = "A" + (rowNo + 1), StyleIndex = (UInt32Value)26U, DataType = CellValues.SharedString };
            CellValue cellValue2 = new CellValue();
            cellValue2.Text = "6";

            cell7.Append(cellValue2);
            Cell cell8 = new Cell() { CellReference = "B" + (rowNo + 1), StyleIndex = (UInt32Value)23U };
            Cell cell9 = new Cell() { CellReference = "C" + (rowNo + 1), StyleIndex = (UInt32Value)23U };
            Cell cell10 = new Cell() { CellReference = "D" + (rowNo + 1), StyleIndex = (UInt32Value)23U };
            Cell cell11 = new Cell() { CellReference = "E" + (rowNo + 1), StyleIndex = (UInt32Value)23U };
            Cell cell12 = new Cell() { CellReference = "F" + (rowNo + 1), StyleIndex = (UInt32Value)3U, DataType = CellValues.SharedString };
            CellValue cellValue3 = new CellValue();
            cellValue3.Text = "24";

            cell12.Append(cellValue3);
            Cell cell13 = new Cell() { CellReference = "G" + (rowNo + 1), StyleIndex = (UInt32Value)3U };
            Cell cell14 = new Cell() { CellReference = "H" + (rowNo + 1), StyleIndex = (UInt32Value)3U };
            var cellFormula = new CellFormula();
            // With zero entries, H keeps only its cached 0 and the front-page formula is left
            // unchanged.
            if (_tillaegFradragTotalNo > 0) {
                // rowNo - 2 is the slot of the last entry. For example, 3 entries sit at rows 17,
                // 19 and 21, so rowNo is 23, the formula is SUM(H17:H21) and the total lands in
                // H24.
                cellFormula.Text = $"SUM(H17:H{rowNo - 2})";
                cell14.Append(cellFormula);
                _forsideTillaegFradragFormula.Text = $"TillægFradrag!H{rowNo + 1}";
            }

            CellValue cellValue4 = new CellValue();
            cellValue4.Text = "0";

            // H always gets a cached 0. Where a formula exists, the value comes after it, as the
            // cell schema puts the formula before the value.
            cell14.Append(cellValue4);

            row2.Append(cell7);
            row2.Append(cell8);
            row2.Append(cell9);
            row2.Append(cell10);
            row2.Append(cell11);
            row2.Append(cell12);
            row2.Append(cell13);
            row2.Append(cell14);
            
            _tillaegFradragSheetData.Append(row);
            _tillaegFradragSheetData.Append(row2);

            // Both rows merge A:E so their labels span the description columns.
            _tillaegFradragMergeCells.Append(new MergeCell() { Reference = "A" + rowNo + ":E" + rowNo });
            _tillaegFradragMergeCells.Append(new MergeCell() { Reference = "A" + (rowNo + 1) + ":E" + (rowNo + 1) });
        }

        /// <summary>
        /// Order of function call is important. The building part is added lazily, which enables rearrangement
        /// of building parts in spread sheet
        /// </summary>
        /// <param name="buildingPartName">Name of the building part</param>
        public void AddBuildingPartToWork(string buildingPartName) {
            // ReplaceReservedCharacters runs only when the queued action runs, not when the part
            // is queued.
            Action method = () => { AddBuildingPartToWorkLazy(ReplaceReservedCharacters(buildingPartName)); };
            AddPart part = new AddPart(method);
            _worksPartsToAdd.Add(part);
        }

        public void AddBuildingPartToWorkLazy(string buildingPartName) {
            // The same slot layout as the total rows is used. For example, a part count of 4 gives
            // page 0 and row 17 + 8 = 25. Each part fills one row of its two-row slot.
            var pageNo = _buildingPartTotalNo / 20;
            var rowNo = 17 + 2*(_buildingPartTotalNo%20) + pageNo*62;
            Row row = new Row() { RowIndex = rowNo, Spans = new ListValue<StringValue>() { InnerText = "1:8" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25D };

            Cell cell = new Cell() { CellReference = "A" + rowNo, StyleIndex = (UInt32Value)30U, DataType = CellValues.String };
            CellValue cellValue = new CellValue();
            cellValue.Text = buildingPartName;

            cell.Append(cellValue);
            Cell cell3 = new Cell() { CellReference = "B" + rowNo, StyleIndex = (UInt32Value)30U };
            Cell cell4 = new Cell() { CellReference = "C" + rowNo, StyleIndex = (UInt32Value)30U };
            Cell cell5 = new Cell() { CellReference = "D" + rowNo, StyleIndex = (UInt32Value)30U };
            Cell cell6 = new Cell() { CellReference = "E" + rowNo, StyleIndex = (UInt32Value)30U };
            Cell cell7 = new Cell() { CellReference = "F" + rowNo, StyleIndex = (UInt32Value)3U, DataType = CellValues.SharedString };
            CellValue cellValue2 = new CellValue();
            cellValue2.Text = "24";

            cell7.Append(cellValue2);
            Cell cell8 = new Cell() { CellReference = "G" + rowNo, StyleIndex = (UInt32Value)3U };
            // H holds only a cached 0 and no formula.
            Cell cell9 = new Cell() { CellReference = "H" + rowNo, StyleIndex = (UInt32Value)10U };
            CellValue cellValue3 = new CellValue();
            cellValue3.Text = "0";

            cell9.Append(cellValue3);

            row.Append(cell);
            row.Append(cell3);
            row.Append(cell4);
            row.Append(cell5);
            row.Append(cell6);
            row.Append(cell7);
            row.Append(cell8);
            row.Append(cell9);
            // The row goes to whichever sheet _currentWorkSheetData refers to when the action
            // runs.
            _currentWorkSheetData.Append(row);

            _currentWorkMergeCells.Append(new MergeCell() { Reference = "A" + rowNo + ":E" + rowNo });


            // The count goes up only after the row is built, so the order in which queued actions
            // run sets each part's row.
            _buildingPartTotalNo++;
        }
    }
}
