/*
 * Builds worksheets in the open spreadsheet document on request, each as a new worksheet part
 * under the workbook with its own printer settings part. The sheet methods first create the part
 * under a fixed relationship id, then fill its Worksheet, then attach the printer settings under
 * "rId1", which the worksheet's PageSetup points to. GenerateTillaegFradragPart lays out columns,
 * protection and print setup, and keeps the empty SheetData and MergeCells in fields.
 * _spreadSheetDoc must already have a WorkbookPart.
 */
using System;
using System.Linq;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using DocumentFormat.OpenXml;
using System.IO;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        private void GenerateTillaegFradragSheet()
        {	
            WorkbookPart workbookPart1 = _spreadSheetDoc.WorkbookPart;
	        // "rId3" is the id the workbook uses to reach this worksheet part, so it has to be
	        // unique among the workbook's relationships.
	        WorksheetPart worksheetPart3 = workbookPart1.AddNewPart<WorksheetPart>("rId3");
	        GenerateTillaegFradragPart(worksheetPart3);
	        // This relationship id must stay "rId1", because the PageSetup built in
	        // GenerateTillaegFradragPart refers to the printer settings by that id.
	        SpreadsheetPrinterSettingsPart spreadsheetPrinterSettingsPart1 = worksheetPart3.AddNewPart<SpreadsheetPrinterSettingsPart>("rId1");
	        GenerateTillaegFradragPrinterSettings(spreadsheetPrinterSettingsPart1);
        }

        /// <summary>
        /// Same steps as GenerateTillaegFradragSheet, but the worksheet part is added under "rId6".
        /// </summary>
        private void GenerateEnhedsprisSheet()
        {
            WorkbookPart workbookPart1 = _spreadSheetDoc.WorkbookPart;
	        WorksheetPart worksheetPart6 = workbookPart1.AddNewPart<WorksheetPart>("rId6");
	        GenerateEnhedspriserPart(worksheetPart6);
	        SpreadsheetPrinterSettingsPart spreadsheetPrinterSettingsPart1 = worksheetPart6.AddNewPart<SpreadsheetPrinterSettingsPart>("rId1");
	        GenerateEnhedsPriserPrinterSettings(spreadsheetPrinterSettingsPart1);
        }

        private void GenerateTillaegFradragPart(WorksheetPart workSheetTillaegFradrag)
        {
            Worksheet worksheet1 = new Worksheet();
            worksheet1.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
	        // Declares the used range as A1:I23; the actual rows come from whatever is added to
	        // the SheetData.
	        SheetDimension sheetDimension = new SheetDimension(){ Reference = "A1:I23" };

	        SheetViews sheetViews = new SheetViews();

	        SheetView sheetView = new SheetView(){ WorkbookViewId = 0U };
	        Selection selection1 = new Selection(){ ActiveCell = "H17" };
            selection1.SequenceOfReferences = new ListValue<StringValue>(){ InnerText = "H17" };

	        sheetView.Append(selection1);

	        sheetViews.Append(sheetView);
	        SheetFormatProperties sheetFormatProperties = new SheetFormatProperties(){ DefaultRowHeight = 12.75D };

	        // Sheet = true turns on protection for the whole sheet; the password value is written
	        // into the file as given.
	        SheetProtection sheetProtection = new SheetProtection(){ Password = "CF25", Sheet = true };

	        PhoneticProperties phoneticProperties = new PhoneticProperties(){ FontId = 0U, Type = PhoneticValues.NoConversion };

	        PrintOptions printOptions = new PrintOptions(){ HorizontalCentered = true };
	        PageMargins pageMargins = new PageMargins(){ Left = 0.75D, Right = 0.25D, Top = 0.5D, Bottom = 1D, Header = 0D, Footer = 0D };
	        PageSetup pageSetup = new PageSetup(){ PaperSize = 9U, Orientation = OrientationValues.Portrait, Id = "rId1" };
	        HeaderFooter headerFooter = new HeaderFooter(){ AlignWithMargins = false };

	        Columns columns = new Columns();
	        Column column1 = new Column(){ Min = 4U, Max = 4U, Width = 12.7109375D, CustomWidth = true };
	        Column column2 = new Column(){ Min = 5U, Max = 5U, Width = 21D, CustomWidth = true };
	        Column column3 = new Column(){ Min = 6U, Max = 6U, Width = 9.7109375D, CustomWidth = true };
	        Column column4 = new Column(){ Min = 7U, Max = 7U, Width = 1.7109375D, CustomWidth = true };
	        Column column5 = new Column(){ Min = 8U, Max = 8U, Width = 17D, CustomWidth = true };

	        columns.Append(column1);
	        columns.Append(column2);
	        columns.Append(column3);
	        columns.Append(column4);
	        columns.Append(column5);

	        // The SheetData and MergeCells are kept in fields, so they can still be reached after
	        // this method returns.
	        _tillaegFradragSheetData = new SheetData();

	        _tillaegFradragMergeCells = new MergeCells(){ Count = 11U };

	        // SpreadsheetML requires the worksheet's children in a fixed order. Appending them in
	        // another order gives a file that Excel may report as corrupt.
	        worksheet1.Append(sheetDimension);
	        worksheet1.Append(sheetViews);
	        worksheet1.Append(sheetFormatProperties);
	        worksheet1.Append(columns);
	        worksheet1.Append(_tillaegFradragSheetData);
	        worksheet1.Append(sheetProtection);
	        worksheet1.Append(_tillaegFradragMergeCells);
	        worksheet1.Append(phoneticProperties);
	        worksheet1.Append(printOptions);
	        worksheet1.Append(pageMargins);
	        worksheet1.Append(pageSetup);
	        worksheet1.Append(headerFooter);

	        workSheetTillaegFradrag.Worksheet = worksheet1;	
        }



        private void GenerateTillaegFradragPrinterSettings(SpreadsheetPrinterSettingsPart spreadsheetPrinterSettingsPart1)
        {
            // FeedData copies the stream's bytes into the part, so the stream can be closed right
            // afterwards.
            System.IO.Stream data = GetBinaryDataStream(spreadsheetPrinterSettingsPart1Data);
            spreadsheetPrinterSettingsPart1.FeedData(data);
            data.Close();
        }



    }
}
