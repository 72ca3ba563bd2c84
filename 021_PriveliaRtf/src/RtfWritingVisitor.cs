/*
 * Implements ChapterVisitor by forwarding every call to an RtfWriter, so the visitor's caller
 * builds up an RTF document. Beyond plain forwarding, it maps the public Alignment to the internal
 * ParagraphAlignmentType and drops images without data. The accumulated output comes out through
 * SaveFile, which writes it to a stream or file, or through the Rtf property, which writes it to
 * memory and reads it back as a string.
 */
using System;
using System.IO;
using Privelia.Rtf.Writing;
using Privelia.Rtf.Core;

namespace Privelia.Rtf
{
    public sealed class RtfWritingVisitor : ChapterVisitor, IDisposable
    {
        /// <summary>
        /// Guards Dispose so the writer is disposed only once.
        /// </summary>
        private bool disposed = false;
        private RtfWriter rtfWriter;

        /// <summary>
        /// Each read re-serializes the whole document through GetRtf, so repeated reads repeat that
        /// work.
        /// </summary>
        public string Rtf { get { return GetRtf(); } }

        public RtfWritingVisitor()
        {
            rtfWriter = new RtfWriter();
        }

        public void Dispose()
        {
            if (!disposed)
            {
                disposed = true;
                rtfWriter.Dispose();
                GC.SuppressFinalize(this);
            }
        }

        public void SaveFile(Stream data)
        {
            rtfWriter.WriteTo(data);
        }

        /// <summary>
        /// FileMode.Create truncates an existing file, and the stream is closed after writing even
        /// if WriteTo throws.
        /// </summary>
        public void SaveFile(string path)
        {
            using (Stream dataStream = File.Open(path, FileMode.Create, FileAccess.Write))
            {
                SaveFile(dataStream);
            }
        }

        #region ChapterVisitor Members

        public void VisitList(ListType type, int startNumberingAt)
        {
            rtfWriter.VisitList(type, startNumberingAt);
        }

        public void LeaveList()
        {
            rtfWriter.LeaveList();
        }

        public void VisitListItem()
        {
            rtfWriter.VisitListItem();
        }

        public void LeaveListItem()
        {
            rtfWriter.LeaveListItem();
        }

        public void AddPageBreak()
        {
            rtfWriter.AddPageBreak();
        }

        public void VisitTable(bool verticalExport, int rows, int columns)
        {
            rtfWriter.VisitTable(verticalExport, rows, columns);
        }

        public void LeaveTable()
        {
            rtfWriter.LeaveTable();
        }

        public void VisitRow()
        {
            rtfWriter.VisitRow();
        }

        public void LeaveRow()
        {
            rtfWriter.LeaveRow();
        }

        public void VisitCell(int? cellWidthTwips)
        {
            rtfWriter.VisitCell(cellWidthTwips);
        }

        public void LeaveCell()
        {
            rtfWriter.LeaveCell();
        }

        /// <summary>
        /// Because aliases share values, each case also matches its mixed-case name; for example,
        /// Alignment.Justified hits JUSTIFY. LEFT, Left and any value outside the enum fall to
        /// default and become Left.
        /// </summary>
        public void VisitParagraph(int textIndent, int marginLeft, Alignment alignment)
        {
            ParagraphAlignmentType paragraphAlignment;
            switch (alignment)
            {
                case Alignment.CENTER:
                    paragraphAlignment = ParagraphAlignmentType.Center;
                    break;
                case Alignment.RIGHT:
                    paragraphAlignment = ParagraphAlignmentType.Right;
                    break;
                case Alignment.JUSTIFY:
                    paragraphAlignment = ParagraphAlignmentType.Justify;
                    break;
                default:
                    paragraphAlignment = ParagraphAlignmentType.Left;
                    break;
            }
            rtfWriter.TextBlockEnter(textIndent, marginLeft, paragraphAlignment);
        }

        public void LeaveParagraph()
        {
            rtfWriter.TextBlockLeave();
        }

        public void AddTextFragment(string text, string fontFamily, float fontSize,
            string fontForeground, string fontBackground, bool bold, bool italic,
            UnderlineType underline, bool subscript, bool superscript, bool strike)
        {
            rtfWriter.AddTextFragment(text, fontFamily, fontSize, fontForeground, fontBackground, bold, italic, underline, subscript, superscript, strike);
        }

        public void AddLineBreak()
        {
            rtfWriter.AddLineBreak();
        }

        public void AddNonBreakingSpace()
        {
            rtfWriter.AddNonBreakingSpace();
        }

        public void AddURI(string text, string href, string fontFamily, float fontSize,
            string fontForeground, string fontBackground, bool bold, bool italic,
            UnderlineType underline, bool subscript, bool superscript, bool strike)
        {
            rtfWriter.AddURI(text, href, fontFamily, fontSize, fontForeground, fontBackground, bold, italic, underline, subscript, superscript, strike);
        }

        public void AddImage(byte[] pictureBuffer, RtfPictureProperties pictureProperties)
        {
            // A null buffer is ignored, so the writer never receives an image without data.
            if (pictureBuffer != null)
            {
                rtfWriter.AddImage(pictureBuffer, pictureProperties);
            }
        }

        #endregion

        /// <summary>
        /// Writes the full output into a MemoryStream, then decodes it with StreamReader's default
        /// UTF-8 encoding. The rewind to position 0 is needed because SaveFile leaves the position
        /// at the end, where ReadToEnd would return an empty string.
        /// </summary>
        private string GetRtf()
        {
            string text;
            using (MemoryStream rtfStream = new MemoryStream())
            {
                SaveFile(rtfStream);
                rtfStream.Position = 0;
                using (StreamReader rtfReader = new StreamReader(rtfStream))
                {
                    text = rtfReader.ReadToEnd();
                }
            }
            return text;
        }
    }
}
