namespace TenderlistExport {

    /// <summary>
    /// This class was generated with the Open XML SDK File DOM Generator
    /// </summary>
    public partial class SpreadSheetGenerator {

        private uint _buildingPartTotalNo;

        private string spreadsheetPrinterSettingsPart3Data;

        private string enhedsPriserPrinterSettingsData;

        private string spreadsheetPrinterSettingsPart_WORKData;

        /// <summary>
        /// Generates content of spreadsheetPrinterSettingsPart3.
        /// </summary>
        /// <param name="spreadsheetPrinterSettingsPart3">Specifies the part to generate content into. </param>
        private void GenerateForsidePrinterSettings(DocumentFormat.OpenXml.Packaging.SpreadsheetPrinterSettingsPart spreadsheetPrinterSettingsPart3) {
            System.IO.Stream data = GetBinaryDataStream(spreadsheetPrinterSettingsPart3Data);
            spreadsheetPrinterSettingsPart3.FeedData(data);
            data.Close();
        }

        /// <summary>
        /// Generates content of worksheetEnhedspriserPart.
        /// </summary>
        /// <param name="worksheetEnhedspriserPart">Specifies the part to generate content into. </param>
        private void GenerateEnhedspriserPart(DocumentFormat.OpenXml.Packaging.WorksheetPart worksheetEnhedspriserPart) {
            DocumentFormat.OpenXml.Spreadsheet.Worksheet worksheet1 = new DocumentFormat.OpenXml.Spreadsheet.Worksheet();
            worksheet1.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
            DocumentFormat.OpenXml.Spreadsheet.SheetDimension sheetDimension3 = new DocumentFormat.OpenXml.Spreadsheet.SheetDimension() { Reference = "A1:I17" };
    
            DocumentFormat.OpenXml.Spreadsheet.SheetViews sheetViews3 = new DocumentFormat.OpenXml.Spreadsheet.SheetViews();
    
            DocumentFormat.OpenXml.Spreadsheet.SheetView sheetView9 = new DocumentFormat.OpenXml.Spreadsheet.SheetView() { WorkbookViewId = (uint)0U };
            DocumentFormat.OpenXml.Spreadsheet.Selection selection9 = new DocumentFormat.OpenXml.Spreadsheet.Selection() { ActiveCell = "H14" };
            selection9.SequenceOfReferences = new DocumentFormat.OpenXml.ListValue<DocumentFormat.OpenXml.StringValue>() { InnerText = "H14" };
    
            sheetView9.Append(selection9);
    
            sheetViews3.Append(sheetView9);
            DocumentFormat.OpenXml.Spreadsheet.SheetFormatProperties sheetFormatProperties3 = new DocumentFormat.OpenXml.Spreadsheet.SheetFormatProperties() { DefaultRowHeight = 12.75D };
    
            DocumentFormat.OpenXml.Spreadsheet.Columns columns3 = new DocumentFormat.OpenXml.Spreadsheet.Columns();
            DocumentFormat.OpenXml.Spreadsheet.Column column31 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)4U, Max = (uint)4U, Width = 12.7109375D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column32 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)5U, Max = (uint)5U, Width = 21D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column33 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)6U, Max = (uint)6U, Width = 9.7109375D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column34 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)7U, Max = (uint)7U, Width = 1.7109375D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column35 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)8U, Max = (uint)8U, Width = 17D, CustomWidth = true };
    
            columns3.Append(column31);
            columns3.Append(column32);
            columns3.Append(column33);
            columns3.Append(column34);
            columns3.Append(column35);
    
            _enhedsprisSheetData = new DocumentFormat.OpenXml.Spreadsheet.SheetData();
    
            _enhedsprisMergeCells = new DocumentFormat.OpenXml.Spreadsheet.MergeCells() { Count = (uint)8U };
    
            DocumentFormat.OpenXml.Spreadsheet.SheetProtection sheetProtection3 = new DocumentFormat.OpenXml.Spreadsheet.SheetProtection() { Password = "CF25", Sheet = true };
            DocumentFormat.OpenXml.Spreadsheet.PhoneticProperties phoneticProperties3 = new DocumentFormat.OpenXml.Spreadsheet.PhoneticProperties() { FontId = (uint)6U, Type = DocumentFormat.OpenXml.Spreadsheet.PhoneticValues.FullWidthKatakana };
            DocumentFormat.OpenXml.Spreadsheet.PrintOptions printOptions3 = new DocumentFormat.OpenXml.Spreadsheet.PrintOptions() { HorizontalCentered = true };
            DocumentFormat.OpenXml.Spreadsheet.PageMargins pageMargins3 = new DocumentFormat.OpenXml.Spreadsheet.PageMargins() { Left = 0.75D, Right = 0.25D, Top = 0.5D, Bottom = 1D, Header = 0D, Footer = 0D };
            DocumentFormat.OpenXml.Spreadsheet.PageSetup pageSetup3 = new DocumentFormat.OpenXml.Spreadsheet.PageSetup() { PaperSize = (uint)9U, Orientation = DocumentFormat.OpenXml.Spreadsheet.OrientationValues.Portrait, Id = "rId1" };
            DocumentFormat.OpenXml.Spreadsheet.HeaderFooter headerFooter3 = new DocumentFormat.OpenXml.Spreadsheet.HeaderFooter() { AlignWithMargins = false };
    
            worksheet1.Append(sheetDimension3);
            worksheet1.Append(sheetViews3);
            worksheet1.Append(sheetFormatProperties3);
            worksheet1.Append(columns3);
            worksheet1.Append(_enhedsprisSheetData);
            worksheet1.Append(sheetProtection3);
            worksheet1.Append(_enhedsprisMergeCells);
            worksheet1.Append(phoneticProperties3);
            worksheet1.Append(printOptions3);
            worksheet1.Append(pageMargins3);
            worksheet1.Append(pageSetup3);
            worksheet1.Append(headerFooter3);

            worksheetEnhedspriserPart.Worksheet = worksheet1;
        }

        /// <summary>
        /// Generates content of enhedsPriserPrinterSettings.
        /// </summary>
        /// <param name="enhedsPriserPrinterSettings">Specifies the part to generate content into. </param>
        private void GenerateEnhedsPriserPrinterSettings(DocumentFormat.OpenXml.Packaging.SpreadsheetPrinterSettingsPart enhedsPriserPrinterSettings) {
            System.IO.Stream data = GetBinaryDataStream(enhedsPriserPrinterSettingsData);
            enhedsPriserPrinterSettings.FeedData(data);
            data.Close();
        }

        /// <summary>
        /// Generates content of worksheetPart.
        /// </summary>
        /// <param name="worksheetPart">Specifies the part to generate content into. </param>
        private void GenerateWorkPart(DocumentFormat.OpenXml.Packaging.WorksheetPart worksheetPart) {

            _buildingPartTotalNo = 0U;

            DocumentFormat.OpenXml.Spreadsheet.Worksheet worksheet1 = new DocumentFormat.OpenXml.Spreadsheet.Worksheet();
            worksheet1.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
            DocumentFormat.OpenXml.Spreadsheet.SheetDimension sheetDimension1 = new DocumentFormat.OpenXml.Spreadsheet.SheetDimension() { Reference = "A1:I23" };

            DocumentFormat.OpenXml.Spreadsheet.SheetViews sheetViews1 = new DocumentFormat.OpenXml.Spreadsheet.SheetViews();

            DocumentFormat.OpenXml.Spreadsheet.SheetView sheetView1 = new DocumentFormat.OpenXml.Spreadsheet.SheetView() { WorkbookViewId = (uint)0U };
            DocumentFormat.OpenXml.Spreadsheet.Selection selection1 = new DocumentFormat.OpenXml.Spreadsheet.Selection() { ActiveCell = "H17" };
            selection1.SequenceOfReferences = new DocumentFormat.OpenXml.ListValue<DocumentFormat.OpenXml.StringValue>() { InnerText = "H17" };

            sheetView1.Append(selection1);

            sheetViews1.Append(sheetView1);
            DocumentFormat.OpenXml.Spreadsheet.SheetFormatProperties sheetFormatProperties1 = new DocumentFormat.OpenXml.Spreadsheet.SheetFormatProperties() { DefaultRowHeight = 12.75D };

            DocumentFormat.OpenXml.Spreadsheet.Columns columns1 = new DocumentFormat.OpenXml.Spreadsheet.Columns();
            DocumentFormat.OpenXml.Spreadsheet.Column column1 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)4U, Max = (uint)4U, Width = 12.7109375D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column2 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)5U, Max = (uint)5U, Width = 21D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column3 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)6U, Max = (uint)6U, Width = 9.7109375D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column4 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)7U, Max = (uint)7U, Width = 1.7109375D, CustomWidth = true };
            DocumentFormat.OpenXml.Spreadsheet.Column column5 = new DocumentFormat.OpenXml.Spreadsheet.Column() { Min = (uint)8U, Max = (uint)8U, Width = 17D, CustomWidth = true };

            columns1.Append(column1);
            columns1.Append(column2);
            columns1.Append(column3);
            columns1.Append(column4);
            columns1.Append(column5);

            _currentWorkSheetData = new DocumentFormat.OpenXml.Spreadsheet.SheetData();

            _currentWorkMergeCells = new DocumentFormat.OpenXml.Spreadsheet.MergeCells() { Count = (uint)9U };

            DocumentFormat.OpenXml.Spreadsheet.SheetProtection sheetProtection1 = new DocumentFormat.OpenXml.Spreadsheet.SheetProtection() { Password = "CF25", Sheet = true };
            DocumentFormat.OpenXml.Spreadsheet.PhoneticProperties phoneticProperties1 = new DocumentFormat.OpenXml.Spreadsheet.PhoneticProperties() { FontId = (uint)6U, Type = DocumentFormat.OpenXml.Spreadsheet.PhoneticValues.FullWidthKatakana };
            DocumentFormat.OpenXml.Spreadsheet.PrintOptions printOptions1 = new DocumentFormat.OpenXml.Spreadsheet.PrintOptions() { HorizontalCentered = true };
            DocumentFormat.OpenXml.Spreadsheet.PageMargins pageMargins1 = new DocumentFormat.OpenXml.Spreadsheet.PageMargins() { Left = 0.75D, Right = 0.25D, Top = 0.5D, Bottom = 1D, Header = 0D, Footer = 0.5D };
            DocumentFormat.OpenXml.Spreadsheet.PageSetup pageSetup1 = new DocumentFormat.OpenXml.Spreadsheet.PageSetup() { PaperSize = (uint)9U, Orientation = DocumentFormat.OpenXml.Spreadsheet.OrientationValues.Portrait, Id = "rId1" };
            DocumentFormat.OpenXml.Spreadsheet.HeaderFooter headerFooter1 = new DocumentFormat.OpenXml.Spreadsheet.HeaderFooter() { AlignWithMargins = false };

            worksheet1.Append(sheetDimension1);
            worksheet1.Append(sheetViews1);
            worksheet1.Append(sheetFormatProperties1);
            worksheet1.Append(columns1);
            worksheet1.Append(_currentWorkSheetData);
            worksheet1.Append(sheetProtection1);
            worksheet1.Append(_currentWorkMergeCells);
            worksheet1.Append(phoneticProperties1);
            worksheet1.Append(printOptions1);
            worksheet1.Append(pageMargins1);
            worksheet1.Append(pageSetup1);
            worksheet1.Append(headerFooter1);

            worksheetPart.Worksheet = worksheet1;
        }

        /// <summary>
        /// Generates content of spreadsheetPrinterSettingsPart_WORK.
        /// </summary>
        /// <param name="spreadsheetPrinterSettingsPart_WORK">Specifies the part to generate content into. </param>
        private void GenerateWorkPrinterSettings(DocumentFormat.OpenXml.Packaging.SpreadsheetPrinterSettingsPart spreadsheetPrinterSettingsPart_WORK) {
            System.IO.Stream data = GetBinaryDataStream(spreadsheetPrinterSettingsPart_WORKData);
            spreadsheetPrinterSettingsPart_WORK.FeedData(data);
            data.Close();
        }
    }
}
