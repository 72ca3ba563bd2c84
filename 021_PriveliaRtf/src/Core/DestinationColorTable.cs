using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Privelia.Rtf.Core
{
	/// <summary>
	/// A class for collating a color table of RGB colors.
	/// </summary>
	internal sealed class DestinationColorTable : DestinationBase
	{
		/// <summary>
		/// The color table.
		/// </summary>
		private List<uint?> colorTable;

		/// <summary>
		/// The red component of the current color.
		/// </summary>
		private int? r;

		/// <summary>
		/// The green component of the current color.
		/// </summary>
		private int? g;

		/// <summary>
		/// The blue component of the current color.
		/// </summary>
		private int? b;

		/// <summary>
		/// Gets a <see cref="ReadOnlyCollection{T}"/> over the <see cref="colorTable"/> of this <see cref="DestinationColorTable"/>.
		/// </summary>
		public ReadOnlyCollection<uint?> ColorTable { get { return new ReadOnlyCollection<uint?>(colorTable); } }

		/// <summary>
		/// Constructs a new instance of the <see cref="DestinationColorTable"/> class.
		/// </summary>
		public DestinationColorTable()
		{
			// A later \red, \green or \blue before the next ';' replaces the earlier value.
			OnControlWord["red"] = delegate(int? param) { r = param; };
			OnControlWord["green"] = delegate(int? param) { g = param; };
			OnControlWord["blue"] = delegate(int? param) { b = param; };
		}

		/// <summary>
		/// Called when a destination is started.
		/// </summary>
		protected override void DestinationStart()
		{
			colorTable = new List<uint?>();
			// Starting a destination drops any table from an earlier colour table.
			r = g = b = null;
		}

		/// <summary>
		/// Called when a text is accepted.
		/// </summary>
		/// <param name="text">The text accepted.</param>
		/// <returns>True to accept the text.</returns>
		/// <remarks>
		/// Text is tokenized, and thus can be a limiter character.
		/// </remarks>
		protected override bool DestinationText(string text)
		{
			// If it's a semicolon, then we have just finished a color def.
			// For compatibility's sake, skip any other text.
			if (text == ";")
			{
				// Add the color to our table.
				if (r == null && g == null && b == null)
					colorTable.Add(null);
				else
					colorTable.Add((uint)(((b ?? 0) & 0xff) << 16 | ((g ?? 0) & 0xff) << 8 | ((r ?? 0) & 0xff)));

				// And reset to defaults.
				r = g = b = null;
			}

			return true;
		}
	}
}
