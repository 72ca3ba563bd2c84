/*
 * Builds a section that starts on a new page and lays out its paragraphs in one column, registered
 * in ColumnsArray.
 */
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    class CPdfTortalinPrefaceSection : CPdfTortalinSection
    {
        internal CPdfTortalinPrefaceSection(string name, CPdfDocument pdfDocument) : base(name, pdfDocument)
        {
            StartOnNewPage = true;
            CPdfParagraphs para = new CPdfParagraphs(this, name, Paragraphs);
            para.ColumnWidthCorrection = (double)new Unit(4.0, UnitType.Millimeter);
            // The correction is added on top of the base width, so the column ends up 120 + 4 =
            // 124 mm wide.
            para.ColumnWidth = (double)new Unit(120.0, UnitType.Millimeter) + para.ColumnWidthCorrection;
            ColumnsArray.Add(para);
        }
    }
}
