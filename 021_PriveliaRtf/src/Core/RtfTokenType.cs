/*
 * Kinds of RTF token; Count equals the five kinds before it.
 */
namespace Privelia.Rtf.Core
{
    public enum RtfTokenType
    {
        Control,
        Text,
        GroupStart,
        GroupEnd,
        Eos,
        Count
    }
}
