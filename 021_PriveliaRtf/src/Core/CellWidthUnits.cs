/*
 * Units a table cell width can be expressed in, or Null.
 */
namespace Privelia.Rtf.Core
{
    internal enum CellWidthUnits
    {
        Null,
        Auto,
        Percentage,
        Twips
    }
}
