/*
 * Mutable value bundling the paragraph properties that IRtfDocumentState exposes under its
 * Paragraph-prefixed members; numbering and list style may be null.
 */
namespace Privelia.Rtf.Core
{
    internal struct ParagraphParamsInfo
    {
        public bool InTable { get; set; }
        public int TextIndent { get; set; }
        public int MarginLeft { get; set; }
        public ParagraphAlignmentType Alignment { get; set; }
        public bool PageBreakBefore { get; set; }
        public NumberingParamsInfo? NumberingParams { get; set; }
        public int? ListStyleIndex { get; set; }
    }
}
