/*
 * Builds the workbook's whole stylesheet in memory and makes it the root element of the given
 * styles part. Fonts, fills and borders are built first as positional lists. The cell formats then
 * point into those lists by zero-based index, so the append order of each list fixes the ids the
 * formats use. In SpreadsheetML a cell's style index selects an entry of the cell formats list,
 * and the //N labels give that index for each entry. The stylesheet's children are appended in the
 * order the schema requires, and the part only receives the tree at the last step.
 */
using System;
using System.Linq;
using System.Windows.Forms;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {

        // Generates content of workbookStylesPart1.
        private void GenerateWorkbookStylesPart1Content(DocumentFormat.OpenXml.Packaging.WorkbookStylesPart workbookStylesPart1)
        {
            // Root of the styles tree. It stays detached while every child list is built and is
            // attached to the part only at the final assignment, so an exception before then
            // leaves the part without this stylesheet.
            DocumentFormat.OpenXml.Spreadsheet.Stylesheet stylesheet1 = new DocumentFormat.OpenXml.Spreadsheet.Stylesheet();

            // Count is written by hand, not computed from the children. It must equal the seven
            // fonts appended further down; adding or removing a font means updating this number
            // too.
            DocumentFormat.OpenXml.Spreadsheet.Fonts fonts1 = new DocumentFormat.OpenXml.Spreadsheet.Fonts() { Count = (DocumentFormat.OpenXml.UInt32Value)7U };

            // Font 0, Arial at 10 points with no bold or italic. It becomes the default font
            // because the master cell style format and the Normal style both point at FontId 0.
            // Cell formats 0, 14, 16, 17, 21, 23 and 28 also use it.
            DocumentFormat.OpenXml.Spreadsheet.Font font0 = new DocumentFormat.OpenXml.Spreadsheet.Font();
            DocumentFormat.OpenXml.Spreadsheet.FontSize fontSize1 = new DocumentFormat.OpenXml.Spreadsheet.FontSize() { Val = 10D };
            DocumentFormat.OpenXml.Spreadsheet.FontName fontName1 = new DocumentFormat.OpenXml.Spreadsheet.FontName() { Val = "Arial" };

            font0.Append(fontSize1);
            font0.Append(fontName1);

            // Font 1 is italic Verdana at 8 points. Cell formats 1, 2 and 26 use it.
            DocumentFormat.OpenXml.Spreadsheet.Font font1 = new DocumentFormat.OpenXml.Spreadsheet.Font();
            DocumentFormat.OpenXml.Spreadsheet.Italic italic1 = new DocumentFormat.OpenXml.Spreadsheet.Italic();
            DocumentFormat.OpenXml.Spreadsheet.FontSize fontSize2 = new DocumentFormat.OpenXml.Spreadsheet.FontSize() { Val = 8D };
            DocumentFormat.OpenXml.Spreadsheet.FontName fontName2 = new DocumentFormat.OpenXml.Spreadsheet.FontName() { Val = "Verdana" };
            // Every Verdana font here carries family value 2, while the two Arial fonts (0 and 6)
            // carry no family element.
            DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering fontFamilyNumbering1 = new DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering() { Val = 2 };

            // Children go in the order italic, size, name, family. The bold font below follows the
            // same pattern with Bold in the italic slot, matching the font element's schema order.
            font1.Append(italic1);
            font1.Append(fontSize2);
            font1.Append(fontName2);
            font1.Append(fontFamilyNumbering1);

            // Font 2 is bold Verdana at 9 points. Cell formats 9, 22, 24 and 29 use it.
            DocumentFormat.OpenXml.Spreadsheet.Font font2 = new DocumentFormat.OpenXml.Spreadsheet.Font();
            DocumentFormat.OpenXml.Spreadsheet.Bold bold1 = new DocumentFormat.OpenXml.Spreadsheet.Bold();
            DocumentFormat.OpenXml.Spreadsheet.FontSize fontSize3 = new DocumentFormat.OpenXml.Spreadsheet.FontSize() { Val = 9D };
            DocumentFormat.OpenXml.Spreadsheet.FontName fontName3 = new DocumentFormat.OpenXml.Spreadsheet.FontName() { Val = "Verdana" };
            DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering fontFamilyNumbering2 = new DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering() { Val = 2 };

            font2.Append(bold1);
            font2.Append(fontSize3);
            font2.Append(fontName3);
            font2.Append(fontFamilyNumbering2);

            // Font 3 is plain Verdana at 9 points. It is the font most formats use: 3, 4, 5, 6, 8,
            // 10, 11, 12, 13, 15, 18, 19, 20, 25 and 30.
            DocumentFormat.OpenXml.Spreadsheet.Font font3 = new DocumentFormat.OpenXml.Spreadsheet.Font();
            DocumentFormat.OpenXml.Spreadsheet.FontSize fontSize4 = new DocumentFormat.OpenXml.Spreadsheet.FontSize() { Val = 9D };
            DocumentFormat.OpenXml.Spreadsheet.FontName fontName4 = new DocumentFormat.OpenXml.Spreadsheet.FontName() { Val = "Verdana" };
            DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering fontFamilyNumbering3 = new DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering() { Val = 2 };

            font3.Append(fontSize4);
            font3.Append(fontName4);
            font3.Append(fontFamilyNumbering3);

            // Font 4 is italic Verdana at 9 points. Only cell format 7 uses it.
            DocumentFormat.OpenXml.Spreadsheet.Font font4 = new DocumentFormat.OpenXml.Spreadsheet.Font();
            DocumentFormat.OpenXml.Spreadsheet.Italic italic2 = new DocumentFormat.OpenXml.Spreadsheet.Italic();
            DocumentFormat.OpenXml.Spreadsheet.FontSize fontSize5 = new DocumentFormat.OpenXml.Spreadsheet.FontSize() { Val = 9D };
            DocumentFormat.OpenXml.Spreadsheet.FontName fontName5 = new DocumentFormat.OpenXml.Spreadsheet.FontName() { Val = "Verdana" };
            DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering fontFamilyNumbering4 = new DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering() { Val = 2 };

            font4.Append(italic2);
            font4.Append(fontSize5);
            font4.Append(fontName5);
            font4.Append(fontFamilyNumbering4);

            // Font 5 is bold Verdana at 11 points, the largest font in the list. Only cell format
            // 27 uses it.
            DocumentFormat.OpenXml.Spreadsheet.Font font5 = new DocumentFormat.OpenXml.Spreadsheet.Font();
            DocumentFormat.OpenXml.Spreadsheet.Bold bold2 = new DocumentFormat.OpenXml.Spreadsheet.Bold();
            DocumentFormat.OpenXml.Spreadsheet.FontSize fontSize6 = new DocumentFormat.OpenXml.Spreadsheet.FontSize() { Val = 11D };
            DocumentFormat.OpenXml.Spreadsheet.FontName fontName6 = new DocumentFormat.OpenXml.Spreadsheet.FontName() { Val = "Verdana" };
            DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering fontFamilyNumbering5 = new DocumentFormat.OpenXml.Spreadsheet.FontFamilyNumbering() { Val = 2 };

            font5.Append(bold2);
            font5.Append(fontSize6);
            font5.Append(fontName6);
            font5.Append(fontFamilyNumbering5);

            // Font 6 is Arial at 8 points, the last entry, so its FontId is 6.
            DocumentFormat.OpenXml.Spreadsheet.Font font6 = new DocumentFormat.OpenXml.Spreadsheet.Font();
            DocumentFormat.OpenXml.Spreadsheet.FontSize fontSize7 = new DocumentFormat.OpenXml.Spreadsheet.FontSize() { Val = 8D };
            DocumentFormat.OpenXml.Spreadsheet.FontName fontName7 = new DocumentFormat.OpenXml.Spreadsheet.FontName() { Val = "Arial" };

            font6.Append(fontSize7);
            font6.Append(fontName7);

            // Append order sets the FontId: font0 gets id 0 and font6 gets id 6. A format with
            // FontId 5 therefore renders bold Verdana 11. Moving any line here shifts which font
            // every cell format gets.
            fonts1.Append(font0);
            fonts1.Append(font1);
            fonts1.Append(font2);
            fonts1.Append(font3);
            fonts1.Append(font4);
            fonts1.Append(font5);
            fonts1.Append(font6);

            // Three fills, matching the three appended below. The hand-written Count must follow
            // any change to that list.
            DocumentFormat.OpenXml.Spreadsheet.Fills fills1 = new DocumentFormat.OpenXml.Spreadsheet.Fills() { Count = (DocumentFormat.OpenXml.UInt32Value)3U };

            // Fill 0 (pattern none) and fill 1 (gray125) are the two entries SpreadsheetML places
            // first in every fills list. Custom fills therefore start at index 2, and that is why
            // every coloured format below uses FillId 2.
            DocumentFormat.OpenXml.Spreadsheet.Fill fill1 = new DocumentFormat.OpenXml.Spreadsheet.Fill();
            DocumentFormat.OpenXml.Spreadsheet.PatternFill patternFill1 = new DocumentFormat.OpenXml.Spreadsheet.PatternFill() { PatternType = DocumentFormat.OpenXml.Spreadsheet.PatternValues.None };

            fill1.Append(patternFill1);

            DocumentFormat.OpenXml.Spreadsheet.Fill fill2 = new DocumentFormat.OpenXml.Spreadsheet.Fill();
            DocumentFormat.OpenXml.Spreadsheet.PatternFill patternFill2 = new DocumentFormat.OpenXml.Spreadsheet.PatternFill() { PatternType = DocumentFormat.OpenXml.Spreadsheet.PatternValues.Gray125 };

            fill2.Append(patternFill2);

            DocumentFormat.OpenXml.Spreadsheet.Fill fill3 = new DocumentFormat.OpenXml.Spreadsheet.Fill();

            // Fill 2 is a solid pattern. With a solid pattern the cell shows the foreground
            // colour. Both colours are given as indexed palette entries rather than RGB values.
            DocumentFormat.OpenXml.Spreadsheet.PatternFill patternFill3 = new DocumentFormat.OpenXml.Spreadsheet.PatternFill() { PatternType = DocumentFormat.OpenXml.Spreadsheet.PatternValues.Solid };
            DocumentFormat.OpenXml.Spreadsheet.ForegroundColor foregroundColor1 = new DocumentFormat.OpenXml.Spreadsheet.ForegroundColor() { Indexed = (DocumentFormat.OpenXml.UInt32Value)43U };
            DocumentFormat.OpenXml.Spreadsheet.BackgroundColor backgroundColor1 = new DocumentFormat.OpenXml.Spreadsheet.BackgroundColor() { Indexed = (DocumentFormat.OpenXml.UInt32Value)64U };

            // Foreground is appended before background, the order the pattern fill schema
            // requires.
            patternFill3.Append(foregroundColor1);
            patternFill3.Append(backgroundColor1);

            fill3.Append(patternFill3);

            // Resulting ids are 0 for none, 1 for gray125 and 2 for solid. Cell formats 10, 11,
            // 13, 14, 15, 16, 17 and 20 refer to fill 2.
            fills1.Append(fill1);
            fills1.Append(fill2);
            fills1.Append(fill3);

            // Three borders, matching the appends further down. As with the other lists, Count is
            // kept by hand.
            DocumentFormat.OpenXml.Spreadsheet.Borders borders1 = new DocumentFormat.OpenXml.Spreadsheet.Borders() { Count = (DocumentFormat.OpenXml.UInt32Value)3U };

            // Border 0 has every side present but with no style, so nothing is drawn. The master
            // cell style format and every format with BorderId 0 use this unbordered entry.
            DocumentFormat.OpenXml.Spreadsheet.Border border1 = new DocumentFormat.OpenXml.Spreadsheet.Border();
            DocumentFormat.OpenXml.Spreadsheet.LeftBorder leftBorder1 = new DocumentFormat.OpenXml.Spreadsheet.LeftBorder();
            DocumentFormat.OpenXml.Spreadsheet.RightBorder rightBorder1 = new DocumentFormat.OpenXml.Spreadsheet.RightBorder();
            DocumentFormat.OpenXml.Spreadsheet.TopBorder topBorder1 = new DocumentFormat.OpenXml.Spreadsheet.TopBorder();
            DocumentFormat.OpenXml.Spreadsheet.BottomBorder bottomBorder1 = new DocumentFormat.OpenXml.Spreadsheet.BottomBorder();
            DocumentFormat.OpenXml.Spreadsheet.DiagonalBorder diagonalBorder1 = new DocumentFormat.OpenXml.Spreadsheet.DiagonalBorder();

            // The sides are appended left, right, top, bottom, diagonal, which is the order the
            // border schema expects. Each border below repeats that order.
            border1.Append(leftBorder1);
            border1.Append(rightBorder1);
            border1.Append(topBorder1);
            border1.Append(bottomBorder1);
            border1.Append(diagonalBorder1);

            // Border 1 draws only a thin bottom line. Formats 3, 10, 13, 14, 17, 20 to 24, 26 and
            // 30 use it.
            DocumentFormat.OpenXml.Spreadsheet.Border border2 = new DocumentFormat.OpenXml.Spreadsheet.Border();
            DocumentFormat.OpenXml.Spreadsheet.LeftBorder leftBorder2 = new DocumentFormat.OpenXml.Spreadsheet.LeftBorder();
            DocumentFormat.OpenXml.Spreadsheet.RightBorder rightBorder2 = new DocumentFormat.OpenXml.Spreadsheet.RightBorder();
            DocumentFormat.OpenXml.Spreadsheet.TopBorder topBorder2 = new DocumentFormat.OpenXml.Spreadsheet.TopBorder();

            // The bottom side is the only one with a Style. Its Color child sets the line colour
            // through the indexed palette; the empty sides keep no colour.
            DocumentFormat.OpenXml.Spreadsheet.BottomBorder bottomBorder2 = new DocumentFormat.OpenXml.Spreadsheet.BottomBorder() { Style = DocumentFormat.OpenXml.Spreadsheet.BorderStyleValues.Thin };
            DocumentFormat.OpenXml.Spreadsheet.Color color1 = new DocumentFormat.OpenXml.Spreadsheet.Color() { Indexed = (DocumentFormat.OpenXml.UInt32Value)64U };

            bottomBorder2.Append(color1);
            // The diagonal is created after the colour is attached, but only the append order
            // below decides its place in the XML, so it still comes last.
            DocumentFormat.OpenXml.Spreadsheet.DiagonalBorder diagonalBorder2 = new DocumentFormat.OpenXml.Spreadsheet.DiagonalBorder();

            border2.Append(leftBorder2);
            border2.Append(rightBorder2);
            border2.Append(topBorder2);
            border2.Append(bottomBorder2);
            border2.Append(diagonalBorder2);

            // Border 2 matches border 1 except that the bottom line is a double line. Only cell
            // formats 8 and 19 use it.
            DocumentFormat.OpenXml.Spreadsheet.Border border3 = new DocumentFormat.OpenXml.Spreadsheet.Border();
            DocumentFormat.OpenXml.Spreadsheet.LeftBorder leftBorder3 = new DocumentFormat.OpenXml.Spreadsheet.LeftBorder();
            DocumentFormat.OpenXml.Spreadsheet.RightBorder rightBorder3 = new DocumentFormat.OpenXml.Spreadsheet.RightBorder();
            DocumentFormat.OpenXml.Spreadsheet.TopBorder topBorder3 = new DocumentFormat.OpenXml.Spreadsheet.TopBorder();

            DocumentFormat.OpenXml.Spreadsheet.BottomBorder bottomBorder3 = new DocumentFormat.OpenXml.Spreadsheet.BottomBorder() { Style = DocumentFormat.OpenXml.Spreadsheet.BorderStyleValues.Double };
            DocumentFormat.OpenXml.Spreadsheet.Color color2 = new DocumentFormat.OpenXml.Spreadsheet.Color() { Indexed = (DocumentFormat.OpenXml.UInt32Value)64U };

            bottomBorder3.Append(color2);
            DocumentFormat.OpenXml.Spreadsheet.DiagonalBorder diagonalBorder3 = new DocumentFormat.OpenXml.Spreadsheet.DiagonalBorder();

            border3.Append(leftBorder3);
            border3.Append(rightBorder3);
            border3.Append(topBorder3);
            border3.Append(bottomBorder3);
            border3.Append(diagonalBorder3);

            // Border ids follow append order: 0 for none, 1 for thin bottom, 2 for double bottom.
            borders1.Append(border1);
            borders1.Append(border2);
            borders1.Append(border3);

            // The one master cell style format (index 0). Every cell format below sets FormatId 0,
            // and the Normal style points here, so all formats inherit from this entry. It uses
            // number format 4, font 0, fill 0 and border 0.
            DocumentFormat.OpenXml.Spreadsheet.CellStyleFormats cellStyleFormats1 = new DocumentFormat.OpenXml.Spreadsheet.CellStyleFormats() { Count = (DocumentFormat.OpenXml.UInt32Value)1U };
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat1 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U };

            cellStyleFormats1.Append(cellFormat1);

            // Count 31 covers the entries labelled //0 to //30. Each carries number format 4 and
            // FormatId 0 and differs only in font, fill, border, alignment, protection and which
            // Apply flags are set.
            DocumentFormat.OpenXml.Spreadsheet.CellFormats cellFormats1 = new DocumentFormat.OpenXml.Spreadsheet.CellFormats() { Count = (DocumentFormat.OpenXml.UInt32Value)31U };

            //0
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat2 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U };

            //1
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat3 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)1U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true };

            //2
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat4 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)1U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true };

            //3
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat5 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true };

            //4
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat6 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true };

            //5
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat7 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true };

            //6
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat8 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyAlignment = true };
            // Format 6 is Verdana 9 aligned right. The Alignment child takes effect because
            // ApplyAlignment is true on this format.
            DocumentFormat.OpenXml.Spreadsheet.Alignment alignment1 = new DocumentFormat.OpenXml.Spreadsheet.Alignment() { Horizontal = DocumentFormat.OpenXml.Spreadsheet.HorizontalAlignmentValues.Right };

            // The alignment goes inside the format element as its child. Formats 13, 15 and 24
            // repeat this pattern.
            cellFormat8.Append(alignment1);

            //7
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat9 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)4U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true };

            //8
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat10 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)2U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true };

            //9
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat11 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)2U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true };

            //10
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat12 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyFill = true, ApplyBorder = true, ApplyProtection = true };
            // Locked false keeps cells with this style editable once the worksheet is protected.
            // ApplyProtection on format 10 makes the setting take effect. Formats 11, 13, 14, 15,
            // 20 and 21 are unlocked the same way.
            DocumentFormat.OpenXml.Spreadsheet.Protection protection1 = new DocumentFormat.OpenXml.Spreadsheet.Protection() { Locked = false };

            cellFormat12.Append(protection1);

            //11
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat13 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyFill = true, ApplyAlignment = true, ApplyProtection = true };
            DocumentFormat.OpenXml.Spreadsheet.Protection protection2 = new DocumentFormat.OpenXml.Spreadsheet.Protection() { Locked = false };

            // Format 11 is format 10 without the bottom border: Verdana 9 on the solid fill,
            // unlocked.
            cellFormat13.Append(protection2);

            //12
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat14 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true, ApplyAlignment = true };

            //13
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat15 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyFill = true, ApplyBorder = true, ApplyAlignment = true, ApplyProtection = true };
            // Worked example for style index 13: font 3 gives Verdana 9, fill 2 gives the solid
            // fill, border 1 gives a thin bottom line, the text is aligned right and the cell is
            // unlocked. It is format 10 plus right alignment.
            DocumentFormat.OpenXml.Spreadsheet.Alignment alignment2 = new DocumentFormat.OpenXml.Spreadsheet.Alignment() { Horizontal = DocumentFormat.OpenXml.Spreadsheet.HorizontalAlignmentValues.Right };
            DocumentFormat.OpenXml.Spreadsheet.Protection protection3 = new DocumentFormat.OpenXml.Spreadsheet.Protection() { Locked = false };

            // Alignment is appended before Protection because the format element's schema puts
            // alignment first. Swapping these two appends would produce an element out of schema
            // order.
            cellFormat15.Append(alignment2);
            cellFormat15.Append(protection3);

            //14
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat16 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFill = true, ApplyBorder = true, ApplyAlignment = true, ApplyProtection = true };
            // Format 14 has the same fill, border and unlocked state as format 10 but uses default
            // font 0. No ApplyFont is set, since font 0 is the inherited font anyway.
            DocumentFormat.OpenXml.Spreadsheet.Protection protection4 = new DocumentFormat.OpenXml.Spreadsheet.Protection() { Locked = false };

            cellFormat16.Append(protection4);

            //15
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat17 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyFill = true, ApplyBorder = true, ApplyAlignment = true, ApplyProtection = true };
            DocumentFormat.OpenXml.Spreadsheet.Protection protection5 = new DocumentFormat.OpenXml.Spreadsheet.Protection() { Locked = false };
            // Format 15 aligns left at the top of the cell and wraps text, so long content grows
            // the row height instead of spilling into the next cells. It has no border (BorderId
            // 0) and sits on the solid fill, unlocked.
            DocumentFormat.OpenXml.Spreadsheet.Alignment alignment3 = new DocumentFormat.OpenXml.Spreadsheet.Alignment() { Horizontal = DocumentFormat.OpenXml.Spreadsheet.HorizontalAlignmentValues.Left, Vertical = DocumentFormat.OpenXml.Spreadsheet.VerticalAlignmentValues.Top, WrapText = true };

            // Protection5 was created before the alignment, but the appends follow schema order,
            // alignment then protection, as in format 13.
            cellFormat17.Append(alignment3);
            cellFormat17.Append(protection5);

            //16
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat18 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFill = true, ApplyAlignment = true };

            //17
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat19 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFill = true, ApplyBorder = true, ApplyAlignment = true };

            //18
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat20 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyAlignment = true };

            //19
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat21 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)2U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true, ApplyAlignment = true };

            //20
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat22 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)2U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyFill = true, ApplyBorder = true, ApplyAlignment = true, ApplyProtection = true };
            // Format 20 has the same ids and flags as format 10: Verdana 9, solid fill, thin
            // bottom line, unlocked.
            DocumentFormat.OpenXml.Spreadsheet.Protection protection6 = new DocumentFormat.OpenXml.Spreadsheet.Protection() { Locked = false };

            cellFormat22.Append(protection6);

            //21
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat23 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyBorder = true, ApplyAlignment = true, ApplyProtection = true };
            // Format 21 keeps the default font and no fill but adds the thin bottom line and is
            // unlocked, giving a plain editable cell that is underlined.
            DocumentFormat.OpenXml.Spreadsheet.Protection protection7 = new DocumentFormat.OpenXml.Spreadsheet.Protection() { Locked = false };

            cellFormat23.Append(protection7);

            //22
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat24 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)2U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true, ApplyAlignment = true };

            //23
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat25 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyBorder = true, ApplyAlignment = true };

            //24
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat26 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)2U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true, ApplyAlignment = true };
            // Format 24 is bold Verdana 9 with a thin bottom line, aligned right. Format 22 has
            // the same font and border with no alignment child.
            DocumentFormat.OpenXml.Spreadsheet.Alignment alignment4 = new DocumentFormat.OpenXml.Spreadsheet.Alignment() { Horizontal = DocumentFormat.OpenXml.Spreadsheet.HorizontalAlignmentValues.Right };

            cellFormat26.Append(alignment4);

            //25
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat27 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true, ApplyAlignment = true };

            //26
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat28 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)1U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true, ApplyAlignment = true };

            //27
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat29 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)5U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyAlignment = true };

            //28
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat30 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)0U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyAlignment = true };

            //29
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat31 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)2U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)0U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyAlignment = true };

            //30
            DocumentFormat.OpenXml.Spreadsheet.CellFormat cellFormat32 = new DocumentFormat.OpenXml.Spreadsheet.CellFormat() { NumberFormatId = (DocumentFormat.OpenXml.UInt32Value)4U, FontId = (DocumentFormat.OpenXml.UInt32Value)3U, FillId = (DocumentFormat.OpenXml.UInt32Value)0U, BorderId = (DocumentFormat.OpenXml.UInt32Value)1U, FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, ApplyFont = true, ApplyBorder = true, ApplyAlignment = true };

            // Append order here is the style index cells refer to, and it matches the //N labels
            // above. Inserting an entry anywhere except the end shifts the index of every later
            // format and changes the look of cells that already use those indexes.
            cellFormats1.Append(cellFormat2);
            cellFormats1.Append(cellFormat3);
            cellFormats1.Append(cellFormat4);
            cellFormats1.Append(cellFormat5);
            cellFormats1.Append(cellFormat6);
            cellFormats1.Append(cellFormat7);
            cellFormats1.Append(cellFormat8);
            cellFormats1.Append(cellFormat9);
            cellFormats1.Append(cellFormat10);
            cellFormats1.Append(cellFormat11);
            cellFormats1.Append(cellFormat12);
            cellFormats1.Append(cellFormat13);
            cellFormats1.Append(cellFormat14);
            cellFormats1.Append(cellFormat15);
            cellFormats1.Append(cellFormat16);
            cellFormats1.Append(cellFormat17);
            cellFormats1.Append(cellFormat18);
            cellFormats1.Append(cellFormat19);
            cellFormats1.Append(cellFormat20);
            cellFormats1.Append(cellFormat21);
            cellFormats1.Append(cellFormat22);
            cellFormats1.Append(cellFormat23);
            cellFormats1.Append(cellFormat24);
            cellFormats1.Append(cellFormat25);
            cellFormats1.Append(cellFormat26);
            cellFormats1.Append(cellFormat27);
            cellFormats1.Append(cellFormat28);
            cellFormats1.Append(cellFormat29);
            cellFormats1.Append(cellFormat30);
            cellFormats1.Append(cellFormat31);
            cellFormats1.Append(cellFormat32);

            // One named style, Normal, with built-in id 0. It points at master format 0 through
            // FormatId, which ties the default appearance to font 0, fill 0 and border 0.
            DocumentFormat.OpenXml.Spreadsheet.CellStyles cellStyles1 = new DocumentFormat.OpenXml.Spreadsheet.CellStyles() { Count = (DocumentFormat.OpenXml.UInt32Value)1U };
            DocumentFormat.OpenXml.Spreadsheet.CellStyle cellStyle1 = new DocumentFormat.OpenXml.Spreadsheet.CellStyle() { Name = "Normal", FormatId = (DocumentFormat.OpenXml.UInt32Value)0U, BuiltinId = (DocumentFormat.OpenXml.UInt32Value)0U };

            cellStyles1.Append(cellStyle1);
            // No differential formats are defined, so Count is 0.
            DocumentFormat.OpenXml.Spreadsheet.DifferentialFormats differentialFormats1 = new DocumentFormat.OpenXml.Spreadsheet.DifferentialFormats() { Count = (DocumentFormat.OpenXml.UInt32Value)0U };
            // No custom table styles are defined. The two default names select built-in styles for
            // tables and pivot tables that have no style of their own.
            DocumentFormat.OpenXml.Spreadsheet.TableStyles tableStyles1 = new DocumentFormat.OpenXml.Spreadsheet.TableStyles() { Count = (DocumentFormat.OpenXml.UInt32Value)0U, DefaultTableStyle = "TableStyleMedium9", DefaultPivotStyle = "PivotStyleLight16" };

            // Children are appended in the stylesheet schema's order: fonts, fills, borders, cell
            // style formats, cell formats, cell styles, differential formats, table styles. A
            // changed order would produce a stylesheet out of schema order.
            stylesheet1.Append(fonts1);
            stylesheet1.Append(fills1);
            stylesheet1.Append(borders1);
            stylesheet1.Append(cellStyleFormats1);
            stylesheet1.Append(cellFormats1);
            stylesheet1.Append(cellStyles1);
            stylesheet1.Append(differentialFormats1);
            stylesheet1.Append(tableStyles1);

            // Assigning the tree makes it the root element of the styles part. The font, fill and
            // border ids and the 31 format indexes are fixed from this point.
            workbookStylesPart1.Stylesheet = stylesheet1;
        }
    }
}
