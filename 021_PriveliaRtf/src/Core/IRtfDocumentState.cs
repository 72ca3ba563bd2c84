/*
 * Read-only view of the formatting in effect at the current point of parsing: codepage settings,
 * character properties (with colors as uint values), and paragraph properties whose numbering
 * parameters and list style index are nullable. IRtfDocumentProcessor methods receive it with each
 * event.
 */
namespace Privelia.Rtf.Core
{
    internal interface IRtfDocumentState
    {
        int Codepage { get; }
        int TextAnsiCodepage { get; }
        int TextUnicodeCount { get; }

        string CharFontName { get; }
        int CharFontSize { get; }
        bool CharBold { get; }
        bool CharItalic { get; }
        bool CharStrike { get; }
        UnderlineType CharUnderline { get; }
        ScriptingType CharScripting { get; }
        int CharDownPoints { get; }
        int CharUpPoints { get; }
        uint CharForegroundColor { get; }
        uint CharBackgroundColor { get; }

        bool ParagraphInTable { get; }
        int ParagraphTextIndent { get; }
        int ParagraphMarginLeft { get; }
        ParagraphAlignmentType ParagraphAlignment { get; }
        bool ParagraphPageBreakBefore { get; }
        NumberingParamsInfo? ParagraphNumberingParams { get; }
        int? ParagraphListStyleIndex { get; }
    }
}
