/*
 * Contract for an RTF destination: it is started with the document state, then fed text, control
 * words and nested destination names (a name may yield a child destination), then ended.
 */
namespace Privelia.Rtf.Core
{
    internal delegate void DestinationEventFunc();
    internal delegate void DestinationOnTextFunc( string text );
    internal delegate IRtfDestination DestinationProviderFunc();
    
    internal interface IRtfDestination
    {
        void HandleStart( IRtfDocumentState documentState );
        void HandleEnd();
        bool HandleText( string text );
        bool HandleControlWord( string controlWord, int? param );
        bool HandleDestination( string destinationName, out IRtfDestination destinationObject );
    }
}
