namespace Privelia.Rtf.Core
{
//	Transparent destinations and mover destinations are synonymous.
internal sealed class DestinationTransparent : IRtfDestination 
    {
    /// <summary>
    /// Holds no state, so a single shared instance serves every nested group.
    /// </summary>
    private static DestinationTransparent staticInstance = null;

    // not thread safe
    public static DestinationTransparent StaticInstance
        {
        get
            {
            if (staticInstance == null)
                {
                staticInstance = new DestinationTransparent();
                }
            return staticInstance;
            }
        }

    public void HandleStart(IRtfDocumentState documentState)
        {
        }
    
    public void HandleEnd()
        {
        }

    /// <returns>true if handled, false if not</returns>
    public bool HandleText(string text)
        {
        // Returning false leaves text, control words and nested destinations to the enclosing
        // handler.
        return false;
        }

		public bool HandleControlWord(string controlWord, int? param)
			{
			return false;
			}

    /// <returns>true if handled; false if not</returns>
    public bool HandleDestination(string destinationName, out IRtfDestination destinationObject)
        {
        destinationObject = null;
        return false;
        }
    }
}
