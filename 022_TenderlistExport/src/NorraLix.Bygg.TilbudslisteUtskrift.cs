/*
 * Builds the block of five formatted header rows that starts one printed page of a spreadsheet and
 * registers the merged ranges that span its titles. AddHeader reads the fields _bygherre,
 * _byggesag, _entreprisenavn, _dato, _sideNr and _totalSideNr, plus the caller's name, at call
 * time. It inserts the rows into the supplied SheetData and appends merges to the supplied
 * MergeCells. It then hands back the page number with the cell value holding the page label.
 */
namespace TenderlistExport
{
    using DocumentFormat.OpenXml;
    using DocumentFormat.OpenXml.Packaging;
    using DocumentFormat.OpenXml.Spreadsheet;
    using System;
    using System.Windows.Forms;

    public partial class SpreadSheetGenerator
    {
        /// <summary>
        /// The pageNo argument sets both the worksheet row numbers (a fixed stride of 62 rows per
        /// page) and the child position in sheetData (a stride of indexInterval). The two strides
        /// are independent, so callers must pick indexInterval to match how many row elements each
        /// earlier page has already placed in sheetData.
        /// </summary>
        private PageNoData AddHeader(SheetData sheetData, MergeCells mergeCells, string name, long pageNo, int indexInterval)
        {
            // Each page's header is shifted down by 62 sheet rows, so page 0 uses rows 2 to 6 and
            // page 1 uses rows 64 to 68.
            UInt32Value HeaderOffset = (UInt32Value)((uint)pageNo * 62);
            // This is an index into the SheetData child list, not a sheet row number. For example,
            // pageNo 2 with indexInterval 40 inserts at positions 80 to 84.
            int rowIndex = (int)pageNo * indexInterval;

            // The first header row sits one row below the page's offset, leaving row 1 of page 0
            // (and the offset row of later pages) outside the header.
            UInt32Value Row1 = 2 + HeaderOffset;
            Row row = new Row() { RowIndex = Row1 };
            // The spans value is only an optimisation hint naming columns 1 to 9. The cells
            // themselves decide what is written.
            row.Spans = new ListValue<StringValue>() { InnerText = "1:9" };
            row.StyleIndex = 4;
            row.CustomFormat = true;
            Row row1 = row;
            // Every column A to H gets a cell, even an empty one, so that the style indexes draw
            // the formatting across the whole width that the merges below cover.
            Cell cell = new Cell() { CellReference = "A" + Row1, StyleIndex = (UInt32Value)22U, DataType = CellValues.String };
            CellValue cellValue = new CellValue();
            cellValue.Text = _bygherre;
            cell.Append(cellValue);
            Cell cell29 = new Cell() { CellReference = "B" + Row1, StyleIndex = (UInt32Value)23U };
            Cell cell30 = new Cell() { CellReference = "C" + Row1, StyleIndex = (UInt32Value)23U };
            Cell cell31 = new Cell() { CellReference = "D" + Row1, StyleIndex = (UInt32Value)23U };
            Cell cell2 = new Cell() { CellReference = "E" + Row1, StyleIndex = (UInt32Value)24U, DataType = CellValues.String };
            CellValue cellValue2 = new CellValue();
            // The text is built once here. A later change to _byggesag or _entreprisenavn does not
            // update this cell.
            cellValue2.Text = _byggesag + " - " + _entreprisenavn;
            cell2.Append(cellValue2);
            Cell cell32 = new Cell() { CellReference = "F" + Row1, StyleIndex = (UInt32Value)23U };
            Cell cell33 = new Cell() { CellReference = "G" + Row1, StyleIndex = (UInt32Value)23U };
            Cell cell34 = new Cell() { CellReference = "H" + Row1, StyleIndex = (UInt32Value)23U };
            row1.Append(cell);
            row1.Append(cell29);
            row1.Append(cell30);
            row1.Append(cell31);
            row1.Append(cell2);
            row1.Append(cell32);
            row1.Append(cell33);
            row1.Append(cell34);

            UInt32Value Row2 = 3 + HeaderOffset;
            row = new Row() { RowIndex = Row2, Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25D };
            Row row5 = (row);
            Cell cell44 = new Cell() { CellReference = "A" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell45 = new Cell() { CellReference = "B" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell46 = new Cell() { CellReference = "C" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell47 = new Cell() { CellReference = "D" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell48 = new Cell() { CellReference = "E" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell49 = new Cell() { CellReference = "F" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell3 = new Cell() { CellReference = "G" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell7 = new Cell() { CellReference = "H" + Row2, StyleIndex = (UInt32Value)5U };
            Cell cell9 = new Cell() { CellReference = "I" + Row2, StyleIndex = (UInt32Value)5U };
            row5.Append(cell44);
            row5.Append(cell45);
            row5.Append(cell46);
            row5.Append(cell47);
            row5.Append(cell48);
            row5.Append(cell49);
            row5.Append(cell3);
            row5.Append(cell7);
            row5.Append(cell9);

            UInt32Value Row3 = 4 + HeaderOffset;
            row = new Row() { RowIndex = Row3, Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25D };
            Row row2 = row;
            // With the SharedString data type, "0" is an index into the workbook's shared string
            // table rather than literal text. The table must already contain entries at every
            // index used in this header (0, 8, 10 and 22), or the sheet will reference missing
            // strings.
            Cell cell13 = new Cell() { CellReference = "A" + Row3, StyleIndex = (UInt32Value)18U, DataType = CellValues.SharedString };
            CellValue cellValue3 = new CellValue();
            cellValue3.Text = "0";
            cell13.Append(cellValue3);
            Cell cell14 = new Cell() { CellReference = "B" + Row3, StyleIndex = (UInt32Value)18U };
            Cell cell15 = new Cell() { CellReference = "C" + Row3, StyleIndex = (UInt32Value)18U };
            Cell cell16 = new Cell() { CellReference = "D" + Row3, StyleIndex = (UInt32Value)18U };
            Cell cell17 = new Cell() { CellReference = "E" + Row3, StyleIndex = (UInt32Value)18U };
            // Columns F and G take shared string entries while H takes literal text, so F:G:H read
            // as fixed entries followed by a value.
            Cell cell18 = new Cell() { CellReference = "F" + Row3, StyleIndex = (UInt32Value)4U, DataType = CellValues.SharedString };
            CellValue cellValue4 = new CellValue();
            cellValue4.Text = "8";
            cell18.Append(cellValue4);
            Cell cell19 = new Cell() { CellReference = "G" + Row3, StyleIndex = (UInt32Value)4U, DataType = CellValues.SharedString };
            CellValue cellValue5 = new CellValue();
            cellValue5.Text = "22";
            cell19.Append(cellValue5);
            Cell cell20 = new Cell() { CellReference = "H" + Row3, StyleIndex = (UInt32Value)6U, DataType = CellValues.String };
            CellValue cellValue6 = new CellValue();
            cellValue6.Text = _dato;
            cell20.Append(cellValue6);
            row2.Append(cell13);
            row2.Append(cell14);
            row2.Append(cell15);
            row2.Append(cell16);
            row2.Append(cell17);
            row2.Append(cell18);
            row2.Append(cell19);
            row2.Append(cell20);

            UInt32Value Row4 = 5 + HeaderOffset;
            row = new Row() { RowIndex = Row4, Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25D };
            Row row3 = row;
            // The caller's name goes into the merged A:E area of the fourth row, taking the place
            // the row above gives to shared string 0.
            Cell cell22 = new Cell() { CellReference = "A" + Row4, StyleIndex = (UInt32Value)18U, DataType = CellValues.String };
            CellValue cellValue7 = new CellValue();
            cellValue7.Text = name;
            cell22.Append(cellValue7);
            Cell cell23 = new Cell() { CellReference = "B" + Row4, StyleIndex = (UInt32Value)18U };
            Cell cell24 = new Cell() { CellReference = "C" + Row4, StyleIndex = (UInt32Value)18U };
            Cell cell25 = new Cell() { CellReference = "D" + Row4, StyleIndex = (UInt32Value)18U };
            Cell cell26 = new Cell() { CellReference = "E" + Row4, StyleIndex = (UInt32Value)18U };
            Cell cell27 = new Cell() { CellReference = "F" + Row4, StyleIndex = (UInt32Value)4U, DataType = CellValues.SharedString };
            CellValue cellValue8 = new CellValue();
            cellValue8.Text = "10";
            cell27.Append(cellValue8);
            Cell cell4 = new Cell() { CellReference = "G" + Row4, StyleIndex = (UInt32Value)4U, DataType = CellValues.SharedString };
            CellValue cellValue9 = new CellValue();
            cellValue9.Text = "22";
            cell4.Append(cellValue9);
            Cell cell8 = new Cell() { CellReference = "H" + Row4, StyleIndex = (UInt32Value)6U, DataType = CellValues.String };
            CellValue cellValue10 = new CellValue();
            // The page label is concatenated at call time, so with _sideNr 3 and _totalSideNr 7
            // the cell reads "3 / 7". The CellValue object itself is returned below.
            cellValue10.Text = _sideNr + " / " + _totalSideNr;
            cell8.Append(cellValue10);
            row3.Append(cell22);
            row3.Append(cell23);
            row3.Append(cell24);
            row3.Append(cell25);
            row3.Append(cell26);
            row3.Append(cell27);
            row3.Append(cell4);
            row3.Append(cell8);

            UInt32Value Row5 = 6 + HeaderOffset;
            row = new Row() { RowIndex = Row5, Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = (UInt32Value)4U, CustomFormat = true, Height = 11.25D };
            Row row4 = row;
            Cell cell35 = new Cell() { CellReference = "A" + Row5, StyleIndex = (UInt32Value)3U };
            Cell cell36 = new Cell() { CellReference = "B" + Row5, StyleIndex = (UInt32Value)3U };
            Cell cell5 = new Cell() { CellReference = "C" + Row5, StyleIndex = (UInt32Value)3U };
            Cell cell6 = new Cell() { CellReference = "D" + Row5, StyleIndex = (UInt32Value)3U };
            Cell cell10 = new Cell() { CellReference = "E" + Row5, StyleIndex = (UInt32Value)3U };
            Cell cell11 = new Cell() { CellReference = "F" + Row5, StyleIndex = (UInt32Value)3U };
            Cell cell12 = new Cell() { CellReference = "G" + Row5, StyleIndex = (UInt32Value)3U };
            Cell cell21 = new Cell() { CellReference = "H" + Row5, StyleIndex = (UInt32Value)3U };
            row4.Append(cell35);
            row4.Append(cell36);
            row4.Append(cell5);
            row4.Append(cell6);
            row4.Append(cell10);
            row4.Append(cell11);
            row4.Append(cell12);
            row4.Append(cell21);

            // The rows are inserted in ascending sheet row order (Row1 through Row5, held in row1,
            // row5, row2, row3, row4), because SpreadsheetML expects rows sorted by RowIndex.
            // Incrementing rowIndex keeps them consecutive in sheetData.
            sheetData.InsertAt(row1, rowIndex++);
            sheetData.InsertAt(row5, rowIndex++);
            sheetData.InsertAt(row2, rowIndex++);
            sheetData.InsertAt(row3, rowIndex++);
            sheetData.InsertAt(row4, rowIndex++);

            // Each merge reference uses the same computed row number as its cells. For page 1
            // these are A64:D64 and E64:H64, matching the two text cells in A and E.
            mergeCells.Append(new OpenXmlElement[] { new MergeCell() { Reference = "A" + Row1 + ":D" + Row1 } });

            mergeCells.Append(new OpenXmlElement[] { new MergeCell() { Reference = "E" + Row1 + ":H" + Row1 } });
            // Only the first cell of each merged range holds a value. The empty B to E cells with
            // the same style carry the formatting across the merged area.
            mergeCells.Append(new OpenXmlElement[] { new MergeCell() { Reference = "A" + Row3 + ":E" + Row3 } });
            mergeCells.Append(new OpenXmlElement[] { new MergeCell() { Reference = "A" + Row4 + ":E" + Row4 } });

            // The returned CellValue is the same object already placed in the sheet tree. Setting
            // its Text through the returned PageNoData therefore changes the page label cell in
            // this sheet.
            return new PageNoData( pageNo, cellValue10 );
        }
    }
}
