/*
 * Builds a footer holding one Normal-style paragraph, indented by the layout's Left value. Its
 * only text is the placeholder "<x>", wrapped in a bookmark named "Firma".
 */
using Independentsoft.Office.Word;
using Independentsoft.Office.Word.Sections;
using Independentsoft.Office.Word.HeaderFooter;
using Independentsoft.Office.Word.Fields;

namespace AlvaLor
{
    public class DocxFooter : Footer
    {
        public DocxFooter(string doc_type, HeaderLayout layout_)
        {

            Paragraph paragraph = new Paragraph();
            paragraph.StyleName = "Normal";
            paragraph.Indentation = new Indentation();
            paragraph.Indentation.Left = layout_.Left;
            /* x-marker */
            BookmarkStart bs = new BookmarkStart();
            bs.Name = "Firma";
            // Start and end carry the same ID, 10000, which is what pairs them into one bookmark
            // spanning just the placeholder run.
            bs.ID = 10000;
            paragraph.Add(bs);
            paragraph.Add(new Run("<x>"));
            BookmarkEnd b2 = new BookmarkEnd();
            b2.ID = 10000;
            paragraph.Add(b2);

            Add(paragraph);
        }
    }
}
