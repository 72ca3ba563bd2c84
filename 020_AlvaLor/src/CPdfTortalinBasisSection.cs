/*
 * Creates a section with one CPdfParagraphs per parser column name, in that order, all writing
 * into the section's own Paragraphs collection rather than into separate table cells.
 */
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Actions;

namespace AlvaLor
{
    class CPdfTortalinBasisSection : CPdfTortalinSection
    {
        internal CPdfTortalinBasisSection(string name, CPdfDocument pdfDocument)
            : base(name, pdfDocument)
        {
            foreach (string name1 in this.pdfDocument.parser.ColumnNames)
            {
                CPdfParagraphs paraCol = new CPdfParagraphs(this, name1, Paragraphs);
                ColumnsArray.Add(paraCol);
            }
        }
    }
}
