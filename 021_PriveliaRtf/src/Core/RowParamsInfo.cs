/*
 * Immutable description of one table row: whether it is the last row, the optional half gap
 * between cells in twips, and its cell parameters.
 */
using System.Collections.ObjectModel;
using System.Globalization;

namespace Privelia.Rtf.Core
{
	internal struct RowParamsInfo
	{
		public readonly bool LastRow;
		public readonly int? GapHalfTwips;
		public readonly ReadOnlyCollection<CellParamsInfo> Cells;

		public RowParamsInfo(bool lastRow, int? gapHalfTwips, ReadOnlyCollection<CellParamsInfo> cells)
		{
			LastRow = lastRow;
			GapHalfTwips = gapHalfTwips;
			Cells = cells;
		}

		/// <summary>
		/// Cells is shown only as a count, or as null when absent. The invariant culture keeps the
		/// output the same in every locale.
		/// </summary>
		public override string ToString()
		{
			return string.Format(
				CultureInfo.InvariantCulture,
				"LastRow: {0}; GapHalf: {1}; Cells: {2}",
				LastRow,
				GapHalfTwips,
				Cells == null ? "null" : Cells.Count.ToString(CultureInfo.InvariantCulture));
		}
	}
}
