/*
 * Resolves an optional color index to an entry of an optional color table.
 */
using System.Collections.ObjectModel;

namespace Privelia.Rtf.Core
{
	internal sealed class ColorHelper
	{
		private readonly ReadOnlyCollection<uint?> colorTable;

		public ColorHelper()
		{
		}

		public ColorHelper(ReadOnlyCollection<uint?> colorTable)
			: this()
		{
			this.colorTable = colorTable;
		}

		public uint? GetTableColor(int? colorIndex)
		{
			// Yields null with no table, a null index, or an index at or past the count.
			if (colorTable != null && colorIndex < colorTable.Count && colorIndex != null)
				return colorTable[colorIndex.Value];
			else
				return null;
		}
	}
}
