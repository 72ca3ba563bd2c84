/*
 * Handler for an RTF control word, given its optional numeric parameter.
 */
namespace Privelia.Rtf.Core
{
    internal delegate void ControlWordFunc( int? param );
}
