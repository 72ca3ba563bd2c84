using System;
using System.Data.Linq;
using System.IO;
using System.Linq;
using System.Text;
using Privelia.Rtf;

namespace XSearch
{
    /// <summary>
    /// Reads rich text (RTF) and gives its plain text: paragraphs and line breaks as new lines,
    /// table cells ended by tabs. Text that is not RTF is refused with an ArgumentException.
    /// </summary>
    public class XRTFProcessor : ChapterVisitor, IDisposable
    {
        StringBuilder plainText = new StringBuilder();

        /// <summary>
        /// Default constructor
        /// </summary>
        public XRTFProcessor()
        {
        }

        /// <summary>
        /// Loads the rich text of the entity property whose GUID and tag code, written one after
        /// the other, give path (the document data the search index keeps for it).
        /// </summary>
        /// <param name="path">Entity GUID followed by the property tag code</param>
        /// <param name="db">DataContext holding the entity properties</param>
        public XRTFProcessor(string path, DataContext db)
        {
            XapianDemo.Entity entity = db.GetTable<XapianDemo.Entity>().Where(e => e.mText != null).AsEnumerable()
                .FirstOrDefault(e => e.entityguid + e.tagcode == path);
            if (entity != null)
                LoadRichText(entity.mText.ToString());
        }

        /// <summary>
        /// The plain text of the last rich text loaded
        /// </summary>
        public string PlainText
        {
            get { return plainText.ToString(); }
        }

        /// <summary>
        /// Parses rich text; PlainText then holds its text.
        /// </summary>
        /// <param name="richText">RTF text</param>
        public void LoadRichText(string richText)
        {
            if (richText == null || !richText.TrimStart().StartsWith(@"{\rtf", StringComparison.Ordinal))
                throw new ArgumentException("The text is not rich text (RTF)");
            plainText.Length = 0;
            using (MemoryStream rtf = new MemoryStream(Encoding.GetEncoding(1252).GetBytes(richText)))
            {
                new RtfParser().Parse(rtf, this);
            }
        }

        public void Dispose()
        {
            plainText.Length = 0;
        }

        #region ChapterVisitor Members

        public void VisitList(ListType type, int startNumberingAt) { }
        public void LeaveList() { }
        public void VisitListItem() { }
        public void LeaveListItem() { }
        public void AddPageBreak() { plainText.Append('\n'); }
        public void VisitTable(bool verticalExport, int row, int columns) { }
        public void LeaveTable() { }
        public void VisitRow() { }
        public void LeaveRow() { plainText.Append('\n'); }
        public void VisitCell(int? cellWidthTwips) { }
        public void LeaveCell() { plainText.Append('\t'); }
        public void VisitParagraph(int textIndent, int marginLeft, Alignment alignment) { }
        public void LeaveParagraph() { plainText.Append('\n'); }

        public void AddTextFragment(string text, string fontFamily, float fontSize,
            string fontForeground, string fontBackground, bool bold, bool italic,
            UnderlineType underline, bool subscript, bool superscript, bool strike)
        {
            plainText.Append(text);
        }

        public void AddLineBreak() { plainText.Append('\n'); }
        public void AddNonBreakingSpace() { plainText.Append(' '); }

        public void AddURI(string text, string href, string fontFamily, float fontSize,
            string fontForeground, string fontBackground, bool bold, bool italic,
            UnderlineType underline, bool subscript, bool superscript, bool strike)
        {
            plainText.Append(text);
        }

        public void AddImage(byte[] pictureBuffer, RtfPictureProperties pictureProperties) { }

        #endregion
    }
}
