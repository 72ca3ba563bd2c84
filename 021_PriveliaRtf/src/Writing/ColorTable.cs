/*
 * Gives each distinct parsed color a 1-based index and writes the colortbl group, whose first
 * entry, written before any color, is index 0, the auto color.
 */
using System.Collections.Generic;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Writing {
	internal sealed class ColorTable {
		private const int autoColorIndex = 0;
		private List<uint> colorTable;

		public ColorTable() {
			colorTable = new List<uint>();
		}

		public int GetColorIndex(string colorString) {
			int index;
			uint color;
			// Strings HexToUInt rejects map to 0; a repeated color reuses its index, e.g. the
			// first two distinct colors get 1 and 2.
			if(!HexConverting.HexToUInt(colorString, out color)) {
				index = autoColorIndex;
			} else {
				index = colorTable.IndexOf(color);
				if(index == -1) {
					colorTable.Add(color);
					index = colorTable.Count - 1;
				}
				index += 1;
			}
			return index;
		}

		public void WriteTo(RtfWriteStream stream) {
			stream.WriteNewLine();
			stream.WriteGroupStart("colortbl");
			stream.WriteSpecialSemicolumn();
			foreach ( uint col in colorTable ) {
				// Red is the low byte, green bits 8 to 15, blue bits 16 to 23.
				stream.WriteControlWord("red", (int)(col & 0xFF));
				stream.WriteControlWord("green", (int)(col >> 8) & 0xFF);
				stream.WriteControlWord("blue", (int)(col >> 16) & 0xFF);
				stream.WriteSpecialSemicolumn();
			}
			stream.WriteGroupEnd();
		}
	}
}
