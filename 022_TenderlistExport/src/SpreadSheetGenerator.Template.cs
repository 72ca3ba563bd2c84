using System;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using A = DocumentFormat.OpenXml.Drawing;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        // Generates content of workbookPart: the front page, the summary sheet and the two sheets
        // that are filled on demand (ResolvePageNumbers removes them when unused). Work sheets are
        // inserted before "Enhedspriser" by AddWorkSheetLazy.
        private void GenerateWorkbookPartContent(WorkbookPart workbookPart)
        {
            Workbook workbook1 = new Workbook();
            workbook1.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
            FileVersion fileVersion1 = new FileVersion() { ApplicationName = "xl", LastEdited = "4", LowestEdited = "4", BuildVersion = "4507" };
            WorkbookProperties workbookProperties1 = new WorkbookProperties() { DefaultThemeVersion = 124226U };

            BookViews bookViews1 = new BookViews();
            WorkbookView workbookView1 = new WorkbookView() { XWindow = 120, YWindow = 120, WindowWidth = 15180U, WindowHeight = 8580U };
            bookViews1.Append(workbookView1);

            Sheets sheets1 = new Sheets();
            Sheet sheet1 = new Sheet() { Name = "Forside", SheetId = 1U, Id = "rId1" };
            Sheet sheet2 = new Sheet() { Name = "Opsamlingsliste", SheetId = 2U, Id = "rId2" };
            _sheetTillaegFradrag = new Sheet() { Name = "TillægFradrag", SheetId = 3U, Id = "rId3" };
            _sheetEnhedspriser = new Sheet() { Name = "Enhedspriser", SheetId = 6U, Id = "rId6" };

            sheets1.Append(sheet1);
            sheets1.Append(sheet2);
            sheets1.Append(_sheetTillaegFradrag);
            sheets1.Append(_sheetEnhedspriser);

            // The cached formula values are 0, so the totals are calculated when the file opens.
            CalculationProperties calculationProperties1 = new CalculationProperties() { CalculationId = 125725U, FullCalculationOnLoad = true };

            workbook1.Append(fileVersion1);
            workbook1.Append(workbookProperties1);
            workbook1.Append(bookViews1);
            workbook1.Append(sheets1);
            workbook1.Append(calculationProperties1);

            workbookPart.Workbook = workbook1;
        }

        // Generates content of themePart1: the plain Office colours and fonts.
        private void GenerateThemePart1Content(ThemePart themePart1)
        {
            A.Theme theme1 = new A.Theme() { Name = "Office Theme" };
            theme1.AddNamespaceDeclaration("a", "http://schemas.openxmlformats.org/drawingml/2006/main");

            A.ColorScheme colorScheme1 = new A.ColorScheme() { Name = "Office" };
            colorScheme1.Append(new A.Dark1Color(new A.SystemColor() { Val = A.SystemColorValues.WindowText, LastColor = "000000" }));
            colorScheme1.Append(new A.Light1Color(new A.SystemColor() { Val = A.SystemColorValues.Window, LastColor = "FFFFFF" }));
            colorScheme1.Append(new A.Dark2Color(new A.RgbColorModelHex() { Val = "1F497D" }));
            colorScheme1.Append(new A.Light2Color(new A.RgbColorModelHex() { Val = "EEECE1" }));
            colorScheme1.Append(new A.Accent1Color(new A.RgbColorModelHex() { Val = "4F81BD" }));
            colorScheme1.Append(new A.Accent2Color(new A.RgbColorModelHex() { Val = "C0504D" }));
            colorScheme1.Append(new A.Accent3Color(new A.RgbColorModelHex() { Val = "9BBB59" }));
            colorScheme1.Append(new A.Accent4Color(new A.RgbColorModelHex() { Val = "8064A2" }));
            colorScheme1.Append(new A.Accent5Color(new A.RgbColorModelHex() { Val = "4BACC6" }));
            colorScheme1.Append(new A.Accent6Color(new A.RgbColorModelHex() { Val = "F79646" }));
            colorScheme1.Append(new A.Hyperlink(new A.RgbColorModelHex() { Val = "0000FF" }));
            colorScheme1.Append(new A.FollowedHyperlinkColor(new A.RgbColorModelHex() { Val = "800080" }));

            A.FontScheme fontScheme1 = new A.FontScheme() { Name = "Office" };
            fontScheme1.Append(new A.MajorFont(new A.LatinFont() { Typeface = "Cambria" }, new A.EastAsianFont() { Typeface = "" }, new A.ComplexScriptFont() { Typeface = "" }));
            fontScheme1.Append(new A.MinorFont(new A.LatinFont() { Typeface = "Calibri" }, new A.EastAsianFont() { Typeface = "" }, new A.ComplexScriptFont() { Typeface = "" }));

            // The schema asks for three entries in each style list; all three are plain here.
            A.FillStyleList fillStyleList1 = new A.FillStyleList();
            A.LineStyleList lineStyleList1 = new A.LineStyleList();
            A.EffectStyleList effectStyleList1 = new A.EffectStyleList();
            A.BackgroundFillStyleList backgroundFillStyleList1 = new A.BackgroundFillStyleList();
            for (int i = 0; i < 3; i++)
            {
                fillStyleList1.Append(new A.SolidFill(new A.SchemeColor() { Val = A.SchemeColorValues.PhColor }));
                lineStyleList1.Append(new A.Outline(new A.SolidFill(new A.SchemeColor() { Val = A.SchemeColorValues.PhColor })) { Width = 9525 });
                effectStyleList1.Append(new A.EffectStyle(new A.EffectList()));
                backgroundFillStyleList1.Append(new A.SolidFill(new A.SchemeColor() { Val = A.SchemeColorValues.PhColor }));
            }

            A.FormatScheme formatScheme1 = new A.FormatScheme() { Name = "Office" };
            formatScheme1.Append(fillStyleList1);
            formatScheme1.Append(lineStyleList1);
            formatScheme1.Append(effectStyleList1);
            formatScheme1.Append(backgroundFillStyleList1);

            A.ThemeElements themeElements1 = new A.ThemeElements();
            themeElements1.Append(colorScheme1);
            themeElements1.Append(fontScheme1);
            themeElements1.Append(formatScheme1);

            theme1.Append(themeElements1);
            theme1.Append(new A.ObjectDefaults());
            theme1.Append(new A.ExtraColorSchemeList());

            themePart1.Theme = theme1;
        }

        // Generates content of sharedStringTablePart1. The sheets refer to these texts by their
        // position; the empty places are not used.
        private void GenerateSharedStringTablePart1Content(SharedStringTablePart sharedStringTablePart1)
        {
            string[] texts = new string[42];
            for (int i = 0; i < texts.Length; i++)
            {
                texts[i] = "";
            }
            texts[0] = "Tilbudsliste";
            texts[1] = "Arbejder i alt, jf. opsamlingsliste";
            texts[3] = "Tillæg / fradrag i alt";
            texts[4] = "Arbejder i alt, overføres til forside";
            texts[5] = "Tilbudssum i alt, ekskl. moms";
            texts[6] = "Tillæg / fradrag i alt, overføres til forside";
            texts[8] = "Dato";
            texts[10] = "Side";
            texts[22] = ":";
            texts[24] = "kr.";
            texts[27] = "Sammentælling";
            texts[41] = "Bygningsdele i alt, overføres til opsamlingsliste";

            SharedStringTable sharedStringTable1 = new SharedStringTable() { UniqueCount = (UInt32Value)(uint)texts.Length };
            foreach (string text in texts)
            {
                sharedStringTable1.Append(new SharedStringItem(new Text(text)));
            }

            sharedStringTablePart1.SharedStringTable = sharedStringTable1;
        }

        // Generates content of the summary sheet ("Opsamlingsliste"). Its rows are added by
        // AddWorkPartToOpsamling and AddTotalSumWorkToOpsamling, so the sheet data starts empty.
        private void GenerateOpsamlingPart(WorksheetPart worksheetOpsamlingPart)
        {
            Worksheet worksheet1 = new Worksheet();
            worksheet1.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
            SheetDimension sheetDimension = new SheetDimension() { Reference = "A1:I23" };

            SheetViews sheetViews = new SheetViews();
            SheetView sheetView = new SheetView() { WorkbookViewId = 0U };
            Selection selection1 = new Selection() { ActiveCell = "H17" };
            selection1.SequenceOfReferences = new ListValue<StringValue>() { InnerText = "H17" };
            sheetView.Append(selection1);
            sheetViews.Append(sheetView);
            SheetFormatProperties sheetFormatProperties = new SheetFormatProperties() { DefaultRowHeight = 12.75D };

            _opsamlingSheetData = new SheetData();
            _opsamlingMergeCells = new MergeCells();

            worksheet1.Append(sheetDimension);
            worksheet1.Append(sheetViews);
            worksheet1.Append(sheetFormatProperties);
            worksheet1.Append(GenerateColumns());
            worksheet1.Append(_opsamlingSheetData);
            worksheet1.Append(new SheetProtection() { Password = "CF25", Sheet = true });
            worksheet1.Append(_opsamlingMergeCells);
            worksheet1.Append(new PhoneticProperties() { FontId = 6U, Type = PhoneticValues.FullWidthKatakana });
            worksheet1.Append(new PrintOptions() { HorizontalCentered = true });
            worksheet1.Append(new PageMargins() { Left = 0.75D, Right = 0.25D, Top = 0.5D, Bottom = 1D, Header = 0D, Footer = 0D });
            worksheet1.Append(new PageSetup() { PaperSize = 9U, Orientation = OrientationValues.Portrait, Id = "rId1" });
            worksheet1.Append(new HeaderFooter() { AlignWithMargins = false });

            worksheetOpsamlingPart.Worksheet = worksheet1;
        }

        // Generates content of the summary sheet's printer settings.
        private void GenerateOpsamlingPrinterSettings(SpreadsheetPrinterSettingsPart opsamlingPrinterSettings)
        {
            System.IO.Stream data = GetBinaryDataStream(spreadsheetPrinterSettingsPart1Data);
            opsamlingPrinterSettings.FeedData(data);
            data.Close();
        }

        // Generates content of the front page ("Forside"): the page header, the title block and
        // the tender sum, which is the works' total from the summary sheet plus the additions and
        // deductions. AddTotalSumWorkToOpsamling and AddTotalSumTillaegFradrag link the two
        // formulas; until then they give 0.
        private void GenerateForsidePart(WorksheetPart worksheetForsidePart)
        {
            Worksheet worksheet1 = new Worksheet();
            worksheet1.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
            SheetDimension sheetDimension = new SheetDimension() { Reference = "A1:I21" };

            SheetViews sheetViews = new SheetViews();
            SheetView sheetView = new SheetView() { TabSelected = true, WorkbookViewId = 0U };
            Selection selection1 = new Selection() { ActiveCell = "A1" };
            selection1.SequenceOfReferences = new ListValue<StringValue>() { InnerText = "A1" };
            sheetView.Append(selection1);
            sheetViews.Append(sheetView);
            SheetFormatProperties sheetFormatProperties = new SheetFormatProperties() { DefaultRowHeight = 12.75D };

            SheetData sheetData = new SheetData();
            MergeCells mergeCells = new MergeCells();

            AddToPageNoDataContainer("Forside", AddHeader(sheetData, mergeCells, "Forside", 0, 0));
            AddStaticText(sheetData, mergeCells, "Tilbudsliste", _entreprisenavn, "Tilbudssum", 0);

            _forsideOpsamlingFormula = new CellFormula() { Text = "0" };
            _forsideTillaegFradragFormula = new CellFormula() { Text = "0" };
            sheetData.Append(GenerateForsideSumRow(mergeCells, 17U, "1", 3U, _forsideOpsamlingFormula));
            sheetData.Append(GenerateForsideSumRow(mergeCells, 19U, "3", 3U, _forsideTillaegFradragFormula));
            sheetData.Append(GenerateForsideSumRow(mergeCells, 21U, "5", 8U, new CellFormula() { Text = "H17+H19" }));

            worksheet1.Append(sheetDimension);
            worksheet1.Append(sheetViews);
            worksheet1.Append(sheetFormatProperties);
            worksheet1.Append(GenerateColumns());
            worksheet1.Append(sheetData);
            worksheet1.Append(new SheetProtection() { Password = "CF25", Sheet = true });
            worksheet1.Append(mergeCells);
            worksheet1.Append(new PhoneticProperties() { FontId = 6U, Type = PhoneticValues.FullWidthKatakana });
            worksheet1.Append(new PrintOptions() { HorizontalCentered = true });
            worksheet1.Append(new PageMargins() { Left = 0.75D, Right = 0.25D, Top = 0.5D, Bottom = 1D, Header = 0D, Footer = 0D });
            worksheet1.Append(new PageSetup() { PaperSize = 9U, Orientation = OrientationValues.Portrait, Id = "rId1" });
            worksheet1.Append(new HeaderFooter() { AlignWithMargins = false });

            worksheetForsidePart.Worksheet = worksheet1;
        }

        // One front-page line: the shared text over A:E, "kr." in F and the amount in H.
        private Row GenerateForsideSumRow(MergeCells mergeCells, uint rowNo, string textIndex, UInt32Value amountStyle, CellFormula formula)
        {
            Row row = new Row() { RowIndex = rowNo, Spans = new ListValue<StringValue>() { InnerText = "1:8" }, StyleIndex = 4U, CustomFormat = true, Height = 11.25D };
            Cell cell1 = new Cell() { CellReference = "A" + rowNo, StyleIndex = 30U, DataType = CellValues.SharedString };
            cell1.Append(new CellValue() { Text = textIndex });
            row.Append(cell1);
            foreach (string column in new[] { "B", "C", "D", "E" })
            {
                row.Append(new Cell() { CellReference = column + rowNo, StyleIndex = 30U });
            }
            Cell cell6 = new Cell() { CellReference = "F" + rowNo, StyleIndex = 3U, DataType = CellValues.SharedString };
            cell6.Append(new CellValue() { Text = "24" });
            row.Append(cell6);
            row.Append(new Cell() { CellReference = "G" + rowNo, StyleIndex = 3U });
            Cell cell8 = new Cell() { CellReference = "H" + rowNo, StyleIndex = amountStyle };
            cell8.Append(formula);
            cell8.Append(new CellValue() { Text = "0" });
            row.Append(cell8);

            mergeCells.Append(new MergeCell() { Reference = "A" + rowNo + ":E" + rowNo });
            return row;
        }

        // The column widths shared by all sheets (D to H).
        private Columns GenerateColumns()
        {
            Columns columns = new Columns();
            columns.Append(new Column() { Min = 4U, Max = 4U, Width = 12.7109375D, CustomWidth = true });
            columns.Append(new Column() { Min = 5U, Max = 5U, Width = 21D, CustomWidth = true });
            columns.Append(new Column() { Min = 6U, Max = 6U, Width = 9.7109375D, CustomWidth = true });
            columns.Append(new Column() { Min = 7U, Max = 7U, Width = 1.7109375D, CustomWidth = true });
            columns.Append(new Column() { Min = 8U, Max = 8U, Width = 17D, CustomWidth = true });
            return columns;
        }
    }
}
