/*
 * Defines the callback contract through which document content is reported, plus the public enums
 * its calls carry. Containers are opened and closed by Visit/Leave pairs (list and list item,
 * table, row and cell, paragraph), while Add methods report leaf content such as formatted text
 * runs, line breaks, non-breaking spaces, links, images and page breaks. RtfParser passes an
 * implementation to its parsing session, and RtfWritingVisitor is an implementation that turns the
 * calls back into RTF.
 */
namespace Privelia.Rtf
{
    public interface ChapterVisitor
    {
        void VisitList(ListType type, int startNumberingAt);
        void LeaveList();
        void VisitListItem();
        void LeaveListItem();

        void AddPageBreak();

        void VisitTable(bool verticalExport, int row, int columns);
        void LeaveTable();

        void VisitRow();
        void LeaveRow();

        /// <summary>
        /// The width is given in twips, or null when the cell has none.
        /// </summary>
        void VisitCell(int? cellWidthTwips);
        void LeaveCell();

        void VisitParagraph(int textIndent, int marginLeft, Alignment alignment);
        void LeaveParagraph();

        void AddTextFragment(string text, string fontFamily, float fontSize,
            string fontForeground, string fontBackground, bool bold, bool italic,
            UnderlineType underline, bool subscript, bool superscript, bool strike);
        void AddLineBreak();

        void AddNonBreakingSpace();

        void AddURI(string text, string href, string fontFamily, float fontSize,
            string fontForeground, string fontBackground, bool bold, bool italic,
            UnderlineType underline, bool subscript, bool superscript, bool strike);

        void AddImage(byte[] pictureBuffer, RtfPictureProperties pictureProperties);
    }

    /// <summary>
    /// Each uppercase member has a mixed-case alias with the same value, so Numeric and NUMBERS are
    /// both 1 and compare equal.
    /// </summary>
    public enum ListType
    {
        BULLET,
        NUMBERS,
        LETTER,
        Unordered = BULLET,
        Numeric = NUMBERS,
        Alphabetic = LETTER
    }

    public enum Alignment
    {
        LEFT,
        CENTER,
        RIGHT,
        JUSTIFY,
        Left = LEFT,
        Center = CENTER,
        Justified = JUSTIFY,
        Right = RIGHT
    }

    public enum TextType
    {
        PROJECTTEXT
    }

    public enum DocumentType
    {
        DOCUMENT,
    }

    public enum RtfPictureType 
    {
        BMP,
        DIB,
        PNG,
        JPEG,
        MAC,
        EMF,
        OS2METAFILE,
        WMF,
        Jpeg = JPEG
    }

    /// <summary>
    /// Single shares the value of CONTINUOUS (1) and Double shares the value of DOUBLE (6).
    /// </summary>
    public enum UnderlineType
    {
        NONE,
        CONTINUOUS,
        DOTTED,
        DASHED,
        DASHDOTTED,
        DASHDOTDOTTED,
        DOUBLE,
        HEAVYWAVE,
        LONGDASHED,
        THICK,
        THICKDOTTED,
        THICKDASHED,
        THICKDASHDOTTED,
        THICKDASHDOTDOTTED,
        THICKLONGDASHED,
        DOUBLEWAVE,
        WORD,
        WAVE,
        None = NONE,
        Single = CONTINUOUS,
        Double = DOUBLE
    }
}
