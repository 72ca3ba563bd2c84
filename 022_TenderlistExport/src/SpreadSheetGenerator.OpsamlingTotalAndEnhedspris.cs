/*
 * Writes rows onto two worksheets, Opsamling and Enhedspris, as Open XML cells, merge ranges and a
 * SUM formula. Both methods place their rows with the same layout: each entry takes two rows,
 * twenty entries fill one page, and each page is offset by 62 rows. AddTotalSumWorkToOpsamling
 * reads the running work count to find where the closing total goes, adds page headers, and points
 * the front-page formula at the total cell. AddEnhedspris reads and then increments its own
 * counter, so each call writes one row below the one before.
 */
using System;
using System.Linq;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Spreadsheet;
using a = DocumentFormat.OpenXml.Drawing;
using xdr = DocumentFormat.OpenXml.Drawing.Spreadsheet;
using ss = DocumentFormat.OpenXml.Spreadsheet;
using Styles = DocumentFormat.OpenXml.Spreadsheet.Stylesheet;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        public void AddTotalSumWorkToOpsamling()
        {
            // Number of completed 20-entry pages; the loop below adds headers for pages 0 through
            // this value inclusive.
            var tilføjAntalHeads = _workTotalNo / 20;
            // First free row after the work entries: 17 + 2·(count mod 20) + 62·(count / 20). With
            // 5 entries this is 17+10 = 27; with 23 entries it is 17+6+62 = 85, on the second
            // page.
            UInt32Value rowNo = (UInt32Value)(17 + (2 * (_workTotalNo % 20)) + (_workTotalNo / 20) * 62);


            PageNoData pngdata;

            for (int i = 0; i <= tilføjAntalHeads; i++)
            {
                // Each page's header is registered with its page data so the page numbering for
                // "Opsamling" can be filled in.
                pngdata = AddHeader(_opsamlingSheetData, _opsamlingMergeCells, "Opsamling", i, _headerRowNo + _staticTextRowNo + _entriesRowNo);
                AddToPageNoDataContainer("Opsamling", pngdata);
                AddStaticText(_opsamlingSheetData, _opsamlingMergeCells, "Opsamlingsliste - entreprisens arbejder", _entreprisenavn, "Arbejder", i);
            }


            // generate valuecell with sum of work

            Row rowName = new Row() { RowIndex = rowNo, Spans = new ListValue<StringValue>() { InnerText = "1:8" } };

            // Column A holds a shared-string index, not literal text, so the displayed label
            // depends on the shared string table built elsewhere.
            Cell valCellTotalText = new Cell() { CellReference = "A" + rowNo.ToString(), StyleIndex = (UInt32Value)18U, DataType = CellValues.SharedString };
            CellValue cellValueTotalText = new CellValue();

            cellValueTotalText.Text = "27";
            valCellTotalText.Append(cellValueTotalText);

            // B to E carry only a style and no value; row 119 merges A:E, so only A's content
            // shows across that span.
            Cell valCellTotalLocation = new Cell() { CellReference = "B" + rowNo.ToString(), StyleIndex = (UInt32Value)18U };
            Cell valCellTotalBuildingElement = new Cell() { CellReference = "C" + rowNo.ToString(), StyleIndex = (UInt32Value)18U };
            Cell valCellTotalWorktype = new Cell() { CellReference = "D" + rowNo.ToString(), StyleIndex = (UInt32Value)18U };
            Cell valCellTotalEnhedspris = new Cell() { CellReference = "E" + rowNo.ToString(), StyleIndex = (UInt32Value)18U };


            rowName.Append(valCellTotalText);
            rowName.Append(valCellTotalLocation);
            rowName.Append(valCellTotalBuildingElement);
            rowName.Append(valCellTotalWorktype);
            rowName.Append(valCellTotalEnhedspris);




            // Total row placed directly below the label row, at rowNo + 1.
            Row blankRow = new Row() { RowIndex = (UInt32Value)rowNo + 1, Spans = new ListValue<StringValue>() { InnerText = "1:8" }, Height = 12.75 };

            Cell valCellBlank1 = new Cell() { CellReference = "A" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)26U, DataType = CellValues.SharedString };

            CellValue cellvalBlank1 = new CellValue();
            // Shared-string index, as in column A above.
            cellvalBlank1.Text = "4";
            valCellBlank1.Append(cellvalBlank1);

            Cell valCellBlank2 = new Cell() { CellReference = "B" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)23U };

            Cell valCellBlank3 = new Cell() { CellReference = "C" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)23U };

            Cell valCellBlank4 = new Cell() { CellReference = "D" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)23U };

            Cell valCellBlank5 = new Cell() { CellReference = "E" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)23U };

            // F uses shared string 24, the same index as the material column in AddEnhedspris
            // rows.
            Cell valCellBlank6 = new Cell() { CellReference = "F" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)3U, DataType = CellValues.SharedString };

            CellValue cellvalBlank6 = new CellValue();
            cellvalBlank6.Text = "24";
            valCellBlank6.Append(cellvalBlank6);

            Cell valCellBlank7 = new Cell() { CellReference = "G" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)3U };

            Cell valCellFinalWorkpris = new Cell() { CellReference = "H" + ((rowNo + 1).ToString()), StyleIndex = (UInt32Value)3U };



            // The formula sums H from row 17, the first entry row, up to rowNo - 2, the last entry
            // row. With 5 entries, rowNo is 27 and the formula is SUM(H17:H25).
            CellFormula formula = new CellFormula();
            //formel
            if (_workTotalNo > 0)
            {
                formula.Text = "SUM(H" + (17).ToString() + ":H" + (rowNo - 2).ToString() + ")";

                valCellFinalWorkpris.Append(formula);
                // Links the front page to this total cell, which is in the row below the label
                // row.
                _forsideOpsamlingFormula.Text = "Opsamlingsliste!H" + (rowNo + 1).ToString();
            }

            //tomme
            CellValue valFinalWorkpris = new CellValue();
            // Cached value written next to the formula; spreadsheet programs that recalculate on
            // open replace it.
            valFinalWorkpris.Text = "0";
            valCellFinalWorkpris.Append(valFinalWorkpris);




            blankRow.Append(valCellBlank1);
            blankRow.Append(valCellBlank2);
            blankRow.Append(valCellBlank3);
            blankRow.Append(valCellBlank4);
            blankRow.Append(valCellBlank5);
            blankRow.Append(valCellBlank6);
            blankRow.Append(valCellBlank7);
            blankRow.Append(valCellFinalWorkpris);



            //append til opsamlingsSHeet
            _opsamlingSheetData.Append(rowName);
            // Label and total rows are appended after existing rows, so they land in the right
            // order only if all entry rows were appended first.
            _opsamlingSheetData.Append(blankRow);


            // Both rows merge A:E so the label text spans the description columns and F to H stay
            // separate.
            _opsamlingMergeCells.Append(new MergeCell() { Reference = "A" + rowNo.ToString() + ":" + "E" + rowNo.ToString() });
            _opsamlingMergeCells.Append(new MergeCell() { Reference = "A" + (rowNo + 1).ToString() + ":" + "E" + (rowNo + 1).ToString() });
        }

        public void AddEnhedspris(string enhedsprisName)
        {
            // The name is cleaned first because it is written as a literal inline string, not as a
            // shared string.
            enhedsprisName = ReplaceReservedCharacters(enhedsprisName);

            // Builds the Enhedspris sheet lazily, so the first call creates it.
            if (!EnhedsPrisGenerated)
                GenerateEnhedsprisSheet();


            UInt32Value antalHeads = _enhedsprisTotalNo / 20;

            // Same page layout as the Opsamling sheet, but starting at row 14 (7 + 7). Entry 0
            // goes to row 14 and entry 21 to 14 + 2 + 62 = 78.
            UInt32Value rowNumber = (UInt32Value)(7 + 7 + (2 * (_enhedsprisTotalNo % 20)) + antalHeads * 62);

            Row rowEnhedsprisIndividuel = new Row() { RowIndex = rowNumber, Spans = new ListValue<StringValue>() { InnerText = "1:8" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25 };

            // CellValues.String stores the name directly in the cell rather than through the
            // shared string table.
            Cell valCellType = new Cell() { CellReference = "A" + rowNumber.ToString(), StyleIndex = (UInt32Value)30U, DataType = CellValues.String };
            CellValue cellValueType = new CellValue();
            cellValueType.Text = enhedsprisName;
            valCellType.Append(cellValueType);

            Cell valCellKategori = new Cell() { CellReference = "B" + rowNumber.ToString(), StyleIndex = (UInt32Value)30U };

            Cell valCellNormalTimeRateForeman = new Cell() { CellReference = "C" + rowNumber.ToString(), StyleIndex = (UInt32Value)30U };
            Cell valCellNormalTimeRateWorker = new Cell() { CellReference = "D" + rowNumber.ToString(), StyleIndex = (UInt32Value)30U };

            Cell valCellOvertimeRateForeman = new Cell() { CellReference = "E" + rowNumber.ToString(), StyleIndex = (UInt32Value)30U };

            Cell valCellMateriale = new Cell() { CellReference = "F" + rowNumber.ToString(), StyleIndex = (UInt32Value)3U, DataType = CellValues.SharedString };

            CellValue valCellMaterialeText = new CellValue();
            // Shared-string index shown in column F of every unit-price row.
            valCellMaterialeText.Text = "24";
            valCellMateriale.Append(valCellMaterialeText);

            Cell valCellMaterialPåslag = new Cell() { CellReference = "G" + rowNumber.ToString(), StyleIndex = (UInt32Value)3U };
            // H starts at 0 with style 10. This method writes no formula into it.
            Cell valCellEnhedsprisCalculated = new Cell() { CellReference = "H" + rowNumber.ToString(), StyleIndex = (UInt32Value)10U };

            CellValue valCellEnhedsprisText = new CellValue();
            valCellEnhedsprisText.Text = "0";
            valCellEnhedsprisCalculated.Append(valCellEnhedsprisText);

            rowEnhedsprisIndividuel.Append(valCellType);
            rowEnhedsprisIndividuel.Append(valCellKategori);
            rowEnhedsprisIndividuel.Append(valCellNormalTimeRateForeman);
            rowEnhedsprisIndividuel.Append(valCellNormalTimeRateWorker);
            rowEnhedsprisIndividuel.Append(valCellOvertimeRateForeman);
            rowEnhedsprisIndividuel.Append(valCellMateriale);
            rowEnhedsprisIndividuel.Append(valCellMaterialPåslag);
            rowEnhedsprisIndividuel.Append(valCellEnhedsprisCalculated);


            _enhedsprisSheetData.Append(rowEnhedsprisIndividuel);

            // Merges A:E so the name can span the first five columns.
            _enhedsprisMergeCells.Append(new MergeCell() { Reference = "A" + rowNumber.ToString() + ":" + "E" + rowNumber.ToString() });




            // Incremented last, so the row number above uses the zero-based position of this entry
            // and the next call moves down two rows.
            _enhedsprisTotalNo++;
        }
    }
}
