/*
 * Holds an optional cell width and renders it as text using invariant culture formatting.
 */
using System.Globalization;

namespace Privelia.Rtf.Core
{
	internal struct CellParamsInfo
	{
		public readonly int? Width;

		public CellParamsInfo(int? width)
		{
			Width = width;
		}

		public override string ToString()
		{
			return string.Format(CultureInfo.InvariantCulture, "Width: {0}", Width);
		}
	}
}
