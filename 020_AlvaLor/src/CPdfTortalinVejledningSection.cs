using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

// ===========================================================
//
// Class instance declarations for the CPdfTortalinVejledningSection class.
//
//   Inherited from CPdfTortalinSection
//
// Multicolumn paragraph parsing section for the tortalin vejledning.
//
// ===========================================================
namespace AlvaLor   
{
    /// <summary>
    /// Single-text-flow section: every configured column gets its own CPdfParagraphs, all built on
    /// the section's base paragraphs.
    /// </summary>
    internal class CPdfTortalinVejledningSection :  CPdfTortalinSection
    {
        //******************************************************************************
        //  Class constructor - declaring a tortalin vejledning section
        //******************************************************************************
        internal CPdfTortalinVejledningSection(string name, CPdfDocument pdfDocument )
                : base(name, pdfDocument) 
        {
            //  Create a column paragraph instance for each column name
            CPdfParagraphs columnParagraphs;
            // Column order follows the parser's ColumnNames, so column index n means the n-th name
            // there.
            foreach (string columnName in this.pdfDocument.parser.ColumnNames)
            {
                columnParagraphs = new CPdfParagraphs(this, columnName, base.Paragraphs);
                ColumnsArray.Add(columnParagraphs);
            }
        }
    }
}
