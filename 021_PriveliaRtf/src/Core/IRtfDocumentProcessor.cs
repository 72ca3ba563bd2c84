/*
 * Receives document events, each paired with the IRtfDocumentState current at that point, so
 * implementations read character and paragraph formatting from the state instead of from
 * arguments. OnAddURI is the exception and gets explicit character formatting. OnVisitList takes
 * only the list's numbering format and start value, without a state.
 */
namespace Privelia.Rtf.Core
{
    internal interface IRtfDocumentProcessor
    {
        void VisitTable( IRtfDocumentState state, bool verticalExport,
            int row, int columns );
        void LeaveTable( IRtfDocumentState state );

        void VisitRow( IRtfDocumentState state );
        void LeaveRow( IRtfDocumentState state );

        void VisitCell( IRtfDocumentState state, int? cellWidthTwips );
        void LeaveCell( IRtfDocumentState state );

        void OnVisitTextBlock( IRtfDocumentState state );
        void OnLeaveTextBlock( IRtfDocumentState state );

        void OnTextHandler( IRtfDocumentState state, string text );

        void OnAddLineBreak( IRtfDocumentState state );

        void OnAddNonBreakingSpace( IRtfDocumentState state );

        void OnAddURI( IRtfDocumentState state, CVCharFormattingInfo charParams,
            string text, string href );
        
        void OnVisitList( RtfListNumberingFormat? numberingFormat, int startNumberingAt );

        void OnVisitListItem( IRtfDocumentState state );

        void OnLeaveListItem( IRtfDocumentState state );

        void OnLeaveList( IRtfDocumentState state );
        
        void OnAddPicture( IRtfDocumentState state,
            byte[] pictureBuffer, RtfPictureProperties pictureInfo );

        void OnAddPageBreak( IRtfDocumentState state );
    }
}
