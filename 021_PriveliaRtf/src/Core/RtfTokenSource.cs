/*
 * Token inputs: one reads tokens in sequence, the other looks ahead or enumerates upcoming tokens.
 */
using System.Collections.Generic;

namespace Privelia.Rtf.Core
{
    public interface IRtfTokenSource
    {
        void ReadToken( out RtfToken token );
    }

    internal interface IRtfTokenPeekSource
    {
        void PeekToken( out RtfToken token );
        IEnumerator<RtfToken> GetPeekEnumerator();
    }
}
