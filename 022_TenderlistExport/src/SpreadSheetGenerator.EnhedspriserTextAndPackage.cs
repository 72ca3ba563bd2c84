/*
 * Builds pieces of an Open XML spreadsheet package: a block of fixed label rows on each page of
 * the Enhedspriser sheet, and the package itself with its parts. CreatePackage creates the file
 * and hands it to CreateParts, which adds parts in a fixed order and fills each through a Generate
 * method. The first worksheet part is kept in _worksheetForsidePart for the class's other methods.
 * AddEnhedspriserStaticText can be called once per page with a rising pageNo. It shifts both the
 * row numbers and the insert position so each page's rows land after those of earlier pages.
 */
using System;
using System.Windows.Forms;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        /// <summary>
        /// Appends three rows to sheetData: text1 in A, text2 with a colon in A, then a row of
        /// empty styled cells across A–H. It also adds two merge ranges to mergeCells. The caller
        /// must keep the _headerRowNo, _enhedspriserStaticTextRowNo and _entriesRowNo fields
        /// matching the rows it actually puts on each page, or the insert position drifts.
        /// </summary>
        private void AddEnhedspriserStaticText(SheetData sheetData, MergeCells mergeCells, string text1, string text2, long pageNo)
        {

            // Each page's block sits 62 sheet rows below the previous one. For pageNo 2,
            // pageOffset is 124, so the rows become 133, 135 and 136. pageNo is cast to uint
            // before multiplying.
            var pageOffset = (uint) pageNo*62U; //rows before new entries block starts
            // Counts the Row elements that earlier pages have already added to sheetData. It is a
            // child position in the element list, not a sheet row number.
            var extraPageOffset = pageNo*(_headerRowNo + _enhedspriserStaticTextRowNo + _entriesRowNo);

            // Row 9 is the first static row on page 0. Row 10 is left out, which gives a blank
            // line between the two labels.
            UInt32Value rowIndex1 = (UInt32Value) (9U + pageOffset);
            Row row21 = new Row() {RowIndex = rowIndex1, Spans = new ListValue<StringValue>() {InnerText = "1:9"}, StyleIndex = (UInt32Value) 4U, CustomFormat = true, Height = 14.25D};
            // The String data type stores text1 inline in the cell instead of as an index into the
            // shared string table.
            Cell cell1 = new Cell() {CellReference = "A" + rowIndex1, StyleIndex = (UInt32Value) 27U, DataType = CellValues.String};
            CellValue cellValue1 = new CellValue {Text = text1};
            cell1.Append(cellValue1);
            Cell cell2 = new Cell() {CellReference = "B" + rowIndex1, StyleIndex = (UInt32Value) 28U};
            row21.Append(cell1);
            row21.Append(cell2);
            // Merges A:B so text1 can spread over both cells; cell2 is an empty styled
            // placeholder.
            mergeCells.Append(new[] { new MergeCell() { Reference = "A" + rowIndex1 + ":B" + rowIndex1 } });

            UInt32Value rowIndex2 = (UInt32Value) (11U + pageOffset);
            Row row22 =
                new Row()
                {
                    RowIndex = rowIndex2,
                    Spans = new ListValue<StringValue>() {InnerText = "1:9"},
                    StyleIndex = (UInt32Value) 4U,
                    CustomFormat = true
                };
            Cell cell4 = new Cell() {CellReference = "A" + rowIndex2, StyleIndex = (UInt32Value) 29U, DataType = CellValues.String};
            var value = new CellValue {Text = text2};
            // Pages after the first get " - forsat" before the colon. With text2 "Arbejde", page 0
            // gives "Arbejde:" and page 1 gives "Arbejde - forsat:".
            if (pageNo > 0)
            {
                value.Text = value.Text + " - forsat";
            }
            value.Text = value.Text + ":";
            cell4.Append(value);
            Cell cell5 = new Cell() {CellReference = "B" + rowIndex2, StyleIndex = (UInt32Value) 28U};
            row22.Append(cell4);
            row22.Append(cell5);
            // This merge reaches column C, while the row only holds cells A and B.
            mergeCells.Append(new[] { new MergeCell() { Reference = "A" + rowIndex2 + ":C" + rowIndex2 } });

            // The third row has no values. Its eight cells carry style 3 across A–H, and its
            // height of 11.25 is smaller than the first row's 14.25.
            UInt32Value rowIndex3 = (UInt32Value) (12U + pageOffset);
            Row row23 =
                new Row()
                {
                    RowIndex = rowIndex3,
                    Spans = new ListValue<StringValue>() {InnerText = "1:9"},
                    StyleIndex = (UInt32Value) 4U,
                    CustomFormat = true,
                    Height = 11.25D
                };
            Cell cell6 = new Cell() {CellReference = "A" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            Cell cell7 = new Cell() {CellReference = "B" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            Cell cell8 = new Cell() {CellReference = "C" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            Cell cell9 = new Cell() {CellReference = "D" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            Cell cell10 = new Cell() {CellReference = "E" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            Cell cell11 = new Cell() {CellReference = "F" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            Cell cell12 = new Cell() {CellReference = "G" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            Cell cell13 = new Cell() {CellReference = "H" + rowIndex3, StyleIndex = (UInt32Value) 3U};
            row23.Append(cell6);
            row23.Append(cell7);
            row23.Append(cell8);
            row23.Append(cell9);
            row23.Append(cell10);
            row23.Append(cell11);
            row23.Append(cell12);
            row23.Append(cell13);

            // The block is inserted after the header rows plus all rows of earlier pages. This
            // keeps the Row elements in ascending RowIndex order, which SpreadsheetML requires of
            // sheetData.
            int extraPageOffsetUsed = (int) _headerRowNo + (int) extraPageOffset;
            sheetData.InsertAt(row21, extraPageOffsetUsed);
            int newIndex;
            // newIndex moves the insert point forward by one each time, so the three rows land
            // next to each other in the order 9, 11, 12 (plus offset).
            sheetData.InsertAt(row22, (newIndex = extraPageOffsetUsed + 1));
            sheetData.InsertAt(row23, (newIndex = newIndex + 1));
        }

        // Create a package.
        private SpreadsheetDocument CreatePackage(string filePath)
        {
            // Creates the file at filePath and returns the package still open. The caller owns it
            // and must save and dispose it to write the file.
            var package = SpreadsheetDocument.Create(filePath, SpreadsheetDocumentType.Workbook);
            CreateParts(package);
            return package;
        }

        // Add the parts to the package.
        private void CreateParts(SpreadsheetDocument document)
        {
            // The relationship ids are fixed strings. Every id is scoped to the part that owns it,
            // so both worksheets can give their printer settings part "rId1" without a clash.
            var extendedFilePropertiesPart1 = document.AddNewPart<ExtendedFilePropertiesPart>("rId3");
            GenerateExtendedFilePropertiesPart1Content(extendedFilePropertiesPart1);

            // The workbook part must exist before the styles, theme, worksheet and shared string
            // parts, because they are added as its children.
            var workbookPart = document.AddWorkbookPart();
            GenerateWorkbookPartContent(workbookPart);

            var workbookStylesPart = workbookPart.AddNewPart<WorkbookStylesPart>("rId8");
            GenerateWorkbookStylesPart1Content(workbookStylesPart);

            var themePart = workbookPart.AddNewPart<ThemePart>("rId7");
            GenerateThemePart1Content(themePart);

            // Only this worksheet part is stored in a field. The second worksheet part stays local
            // to this method.
            this._worksheetForsidePart = workbookPart.AddNewPart<WorksheetPart>("rId1");
            var spreadsheetPrinterSettingsPart1 = this._worksheetForsidePart.AddNewPart<SpreadsheetPrinterSettingsPart>("rId1");
            GenerateForsidePrinterSettings(spreadsheetPrinterSettingsPart1);

            // Content for this worksheet is generated before its printer settings part is
            // attached. The Forside part above gets only its printer settings here.
            var worksheetPart = workbookPart.AddNewPart<WorksheetPart>("rId2");
            GenerateOpsamlingPart(worksheetPart);

            var spreadsheetPrinterSettingsPart = worksheetPart.AddNewPart<SpreadsheetPrinterSettingsPart>("rId1");
            GenerateOpsamlingPrinterSettings(spreadsheetPrinterSettingsPart);

            var sharedStringTablePart1 = workbookPart.AddNewPart<SharedStringTablePart>("rId9");
            GenerateSharedStringTablePart1Content(sharedStringTablePart1);

            // Package properties are set last, after every part has been added.
            SetPackageProperties(document);
        }

        // Generates content of extendedFilePropertiesPart1.
        private void GenerateExtendedFilePropertiesPart1Content(ExtendedFilePropertiesPart extendedFilePropertiesPart1)
        {
            // Fills the extended properties with fixed values: the application name, the security
            // flag, the sheet titles and a few link and sharing flags.
            DocumentFormat.OpenXml.ExtendedProperties.Properties properties1 = new DocumentFormat.OpenXml.ExtendedProperties.Properties();
            properties1.AddNamespaceDeclaration("vt", "http://schemas.openxmlformats.org/officeDocument/2006/docPropsVTypes");
            DocumentFormat.OpenXml.ExtendedProperties.Application application1 = new DocumentFormat.OpenXml.ExtendedProperties.Application();
            application1.Text = "Microsoft Excel";
            DocumentFormat.OpenXml.ExtendedProperties.DocumentSecurity documentSecurity1 = new DocumentFormat.OpenXml.ExtendedProperties.DocumentSecurity();
            documentSecurity1.Text = "0";
            DocumentFormat.OpenXml.ExtendedProperties.ScaleCrop scaleCrop1 = new DocumentFormat.OpenXml.ExtendedProperties.ScaleCrop();
            scaleCrop1.Text = "false";

            DocumentFormat.OpenXml.ExtendedProperties.HeadingPairs headingPairs1 = new DocumentFormat.OpenXml.ExtendedProperties.HeadingPairs();

            // HeadingPairs holds one label-and-count pair, so the vector has two variants: the
            // text "Worksheets" and the count that follows it.
            DocumentFormat.OpenXml.VariantTypes.VTVector vTVector1 = new DocumentFormat.OpenXml.VariantTypes.VTVector() { BaseType = DocumentFormat.OpenXml.VariantTypes.VectorBaseValues.Variant, Size = (UInt32Value)2U };

            DocumentFormat.OpenXml.VariantTypes.Variant variant1 = new DocumentFormat.OpenXml.VariantTypes.Variant();
            DocumentFormat.OpenXml.VariantTypes.VTLPSTR vTLPSTR1 = new DocumentFormat.OpenXml.VariantTypes.VTLPSTR();
            vTLPSTR1.Text = "Worksheets";

            variant1.Append(vTLPSTR1);

            DocumentFormat.OpenXml.VariantTypes.Variant variant2 = new DocumentFormat.OpenXml.VariantTypes.Variant();
            DocumentFormat.OpenXml.VariantTypes.VTInt32 vTInt321 = new DocumentFormat.OpenXml.VariantTypes.VTInt32();
            // This count tells readers how many entries of TitlesOfParts belong to the
            // "Worksheets" heading. It has to equal the six names appended to vTVector2 below.
            vTInt321.Text = "6";

            variant2.Append(vTInt321);

            vTVector1.Append(variant1);
            vTVector1.Append(variant2);

            headingPairs1.Append(vTVector1);

            DocumentFormat.OpenXml.ExtendedProperties.TitlesOfParts titlesOfParts1 = new DocumentFormat.OpenXml.ExtendedProperties.TitlesOfParts();

            // Size must match the number of VTLPSTR children appended, which is six names in this
            // order.
            DocumentFormat.OpenXml.VariantTypes.VTVector vTVector2 = new DocumentFormat.OpenXml.VariantTypes.VTVector() { BaseType = DocumentFormat.OpenXml.VariantTypes.VectorBaseValues.Lpstr, Size = (UInt32Value)6U };
            DocumentFormat.OpenXml.VariantTypes.VTLPSTR vTLPSTR2 = new DocumentFormat.OpenXml.VariantTypes.VTLPSTR();
            vTLPSTR2.Text = "Forside";
            DocumentFormat.OpenXml.VariantTypes.VTLPSTR vTLPSTR3 = new DocumentFormat.OpenXml.VariantTypes.VTLPSTR();
            vTLPSTR3.Text = "Opsamlingsliste";
            DocumentFormat.OpenXml.VariantTypes.VTLPSTR vTLPSTR4 = new DocumentFormat.OpenXml.VariantTypes.VTLPSTR();
            vTLPSTR4.Text = "TillægFradrag";
            DocumentFormat.OpenXml.VariantTypes.VTLPSTR vTLPSTR5 = new DocumentFormat.OpenXml.VariantTypes.VTLPSTR();
            vTLPSTR5.Text = "Arbejdsbeskrivelse1";
            DocumentFormat.OpenXml.VariantTypes.VTLPSTR vTLPSTR6 = new DocumentFormat.OpenXml.VariantTypes.VTLPSTR();
            vTLPSTR6.Text = "Arbejdsbeskrivelse2";

            DocumentFormat.OpenXml.VariantTypes.VTLPSTR vTLPSTR7 = new DocumentFormat.OpenXml.VariantTypes.VTLPSTR();
            vTLPSTR7.Text = "Enhedspriser";

            vTVector2.Append(vTLPSTR2);
            vTVector2.Append(vTLPSTR3);
            vTVector2.Append(vTLPSTR4);
            vTVector2.Append(vTLPSTR5);
            vTVector2.Append(vTLPSTR6);
            vTVector2.Append(vTLPSTR7);

            titlesOfParts1.Append(vTVector2);
            DocumentFormat.OpenXml.ExtendedProperties.Company company1 = new DocumentFormat.OpenXml.ExtendedProperties.Company();
            company1.Text = "JalbeZo";
            DocumentFormat.OpenXml.ExtendedProperties.LinksUpToDate linksUpToDate1 = new DocumentFormat.OpenXml.ExtendedProperties.LinksUpToDate();
            linksUpToDate1.Text = "false";
            DocumentFormat.OpenXml.ExtendedProperties.SharedDocument sharedDocument1 = new DocumentFormat.OpenXml.ExtendedProperties.SharedDocument();
            sharedDocument1.Text = "false";
            DocumentFormat.OpenXml.ExtendedProperties.HyperlinksChanged hyperlinksChanged1 = new DocumentFormat.OpenXml.ExtendedProperties.HyperlinksChanged();
            hyperlinksChanged1.Text = "false";
            DocumentFormat.OpenXml.ExtendedProperties.ApplicationVersion applicationVersion1 = new DocumentFormat.OpenXml.ExtendedProperties.ApplicationVersion();
            applicationVersion1.Text = "12.0000";

            properties1.Append(application1);
            properties1.Append(documentSecurity1);
            properties1.Append(scaleCrop1);
            properties1.Append(headingPairs1);
            properties1.Append(titlesOfParts1);
            properties1.Append(company1);
            properties1.Append(linksUpToDate1);
            properties1.Append(sharedDocument1);
            properties1.Append(hyperlinksChanged1);
            properties1.Append(applicationVersion1);

            // Assigning Properties sets the part's root element, which is saved into the package
            // with the other parts.
            extendedFilePropertiesPart1.Properties = properties1;
        }
    }
}
