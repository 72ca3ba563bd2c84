/*
 * Writes the fixed text block that opens each page of the tender list export: two merged text
 * rows, a caption row and a row of blank styled title cells. AddStaticText derives both the sheet
 * row numbers and the position in SheetData from the page number. It then inserts its four rows
 * one after another, so they keep ascending row order. Merge ranges are appended to the MergeCells
 * collection the caller passes in.
 */
using System;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Spreadsheet;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
	private void AddStaticText(SheetData sheetData, MergeCells mergeCells, 
		string text1, string text2, string text3, Int64 pageNo)
	{
		// Each page shifts sheet row numbers by a fixed 62 rows: page 0 uses rows 9, 11, 14 and
		// 15, and page 1 uses rows 71, 73, 76 and 77.
		UInt32Value rowNoOffset = (UInt32)((UInt32)pageNo * 62);
		// This is a child position in SheetData, not a row number. It skips the leading header
		// rows and every earlier page's header, static and entry rows, so this page's block lands
		// after them.
		int index = _headerRowNo + (int)pageNo * (_headerRowNo + _staticTextRowNo + _entriesRowNo);
		UInt32Value rowNo = (UInt32)9 + rowNoOffset;
		
	   //first row of static output - announcement
	   Row row1 = new Row() { RowIndex = rowNo , Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = 4U, CustomFormat = true, Height = 14.25D };
	   
	   // The text is stored as a literal string value rather than as a shared-string index.
	   Cell cell11 = new Cell() { CellReference = "A" + rowNo, StyleIndex = 27U, DataType = CellValues.String };
	   CellValue cellValue11 = new CellValue();
	   cellValue11.Text = text1;
	   // Cells B to E hold no value; they carry style 28 across the range that is merged below.
	   Cell cell12 = new Cell() { CellReference = "B" + rowNo, StyleIndex = 28U };
	   Cell cell13 = new Cell() { CellReference = "C" + rowNo, StyleIndex = 28U };
	   Cell cell14 = new Cell() { CellReference = "D" + rowNo, StyleIndex = 28U };
	   Cell cell15 = new Cell() { CellReference = "E" + rowNo, StyleIndex = 28U };
	   
	   cell11.Append(cellValue11);
	   
	   row1.Append(cell11);
	   row1.Append(cell12);
	   row1.Append(cell13);
	   row1.Append(cell14);
	   row1.Append(cell15);
	   
	   sheetData.InsertAt(row1, index);
	   
	   // Merging A to E lets the text span five columns as one cell.
	   mergeCells.Append(new MergeCell() { Reference = "A" + rowNo + ":E" + rowNo });
    
	   //second row of static output
	   rowNo = (UInt32)11 + rowNoOffset;
	   Row row2 = new Row() {RowIndex = (UInt32)rowNo, Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = 4U, CustomFormat = true };
	   
	   Cell cell21 = new Cell() { CellReference = "A" + rowNo, StyleIndex = 29U, DataType = CellValues.String };
	   CellValue cellValue21 = new CellValue();
	   cellValue21.Text = text2;
	   Cell cell22 = new Cell() { CellReference = "B" + rowNo, StyleIndex = 28U };
	   Cell cell23 = new Cell() { CellReference = "C" + rowNo, StyleIndex = 28U };
	   Cell cell24 = new Cell() { CellReference = "D" + rowNo, StyleIndex = 28U };
	   Cell cell25 = new Cell() { CellReference = "E" + rowNo, StyleIndex = 28U };
	   
	   cell21.Append(cellValue21);
	   
	   row2.Append(cell21);
	   row2.Append(cell22);
	   row2.Append(cell23);
	   row2.Append(cell24);
	   row2.Append(cell25);
	   
		// Pre-incrementing index places each row directly after the previous one, matching their
		// ascending RowIndex values, which SpreadsheetML requires.
		sheetData.InsertAt(row2, ++index);
	   
	   mergeCells.Append(new MergeCell() { Reference = "A" + rowNo + ":E" + rowNo });

	   //next row of static output - deadlines
	   rowNo = (UInt32)14 + rowNoOffset;
       Row row3 = new Row() { RowIndex = rowNo, Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = 4U, CustomFormat = true, Height = 11.25D };
       Cell cell31 = new Cell() { CellReference = "A" + rowNo, StyleIndex = 9U, DataType = CellValues.String };
       CellValue val32 = new CellValue();
       val32.Text = text3;
	   
	   // On pages after the first, the caption is marked as continued: for example, text3 "X"
	   // becomes "X - forsat:" on page 1, while page 0 gives just "X:".
	   if( pageNo > 0)
	   {
		   val32.Text += " - forsat";
	   }
	   
	   val32.Text += ":"; 
	   cell31.Append(val32);
       
       row3.Append(cell31);
       
	   sheetData.InsertAt(row3, ++index);

       rowNo = (UInt32)15 + rowNoOffset;
       //deadline titles
       Row row4 = new Row() { RowIndex = rowNo, Spans = new ListValue<StringValue>() { InnerText = "1:9" }, StyleIndex = 4U, CustomFormat = true, Height = 11.25D };
       // This title row gets only blank cells A to H in style 3; no text is written into them.
       Cell cellTitle1 = new Cell() { CellReference = "A" + rowNo, StyleIndex = 3U };
       Cell cellTitle2 = new Cell() { CellReference = "B" + rowNo, StyleIndex = 3U };
       Cell cellTitle3 = new Cell() { CellReference = "C" + rowNo, StyleIndex = 3U };
       Cell cellTitle4 = new Cell() { CellReference = "D" + rowNo, StyleIndex = 3U };
        Cell cellTitle5 = new Cell() { CellReference = "E" + rowNo, StyleIndex = 3U };
        Cell cellTitle6 = new Cell() { CellReference = "F" + rowNo, StyleIndex = 3U };
        Cell cellTitle7 = new Cell() { CellReference = "G" + rowNo, StyleIndex = 3U };
        Cell cellTitle8 = new Cell() { CellReference = "H" + rowNo, StyleIndex = 3U };

       row4.Append(cellTitle1);
       row4.Append(cellTitle2);
       row4.Append(cellTitle3);
       row4.Append(cellTitle4);
       row4.Append(cellTitle5);
       row4.Append(cellTitle6);
       row4.Append(cellTitle7);
       row4.Append(cellTitle8);
       
       sheetData.InsertAt(row4, ++index);
    }
}
}
