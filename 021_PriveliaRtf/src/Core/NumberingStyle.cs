/*
 * Kinds of list numbering, with zero meaning numbering is skipped.
 */
namespace Privelia.Rtf.Core
{
    internal enum NumberingStyle
    {
        SkipNumbering = 0,
        Bullet = 1,
        Numbers = 2,
        AlphabeticalUppercase = 3,
        AlphabeticalLowercase = 4,

    }
}
