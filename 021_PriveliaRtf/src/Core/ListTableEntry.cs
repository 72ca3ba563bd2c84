/*
 * Holds one list table definition's numbering format and start value, both optional, and converts
 * a raw numbering index to RtfListNumberingFormat.
 */
using System;

namespace Privelia.Rtf.Core
{
	internal struct ListTableEntry
	{
		public readonly RtfListNumberingFormat? LevelNumbering;
		public readonly int? LevelStartAt;

		public ListTableEntry(RtfListNumberingFormat? levelNumbering, int? levelStartAt)
		{
			LevelNumbering = levelNumbering;
			LevelStartAt = levelStartAt;
		}

		public static RtfListNumberingFormat GetListNumberingFormatFromIndex(int? index)
		{
			RtfListNumberingFormat parsedResult;
			// A null index, or one not defined in the enum, falls back to Arabic.
			if (index != null && Enum.IsDefined(typeof(RtfListNumberingFormat), index.Value))
			{
				parsedResult = (RtfListNumberingFormat)index.Value;
			}
			else
			{
				parsedResult = RtfListNumberingFormat.Arabic;
			}

			return parsedResult;
		}
	}
}
