using System.Collections.Generic;
using System.Globalization;

namespace Privelia.Rtf.Writing
{
	/// <summary>
	/// Builds the output font table and gives out font ids. Id 0 is always Arial.
	/// </summary>
	internal sealed class FontTable
	{
		/// <summary>
		/// ID of the default font.
		/// </summary>
		private const int defaultFontId = 0;

		/// <summary>
		/// Dictionary of names and ids of fonts.
		/// </summary>
		private Dictionary<string, int> fontDictionary;

		/// <summary>
		/// The next available font id.
		/// </summary>
		private int lastId;

		public FontTable()
		{
			// Create the dictionary and add default font.
			fontDictionary = new Dictionary<string, int>();
			// The default font takes id 0, so later fonts start at 1.
			fontDictionary["Arial"] = defaultFontId;

			// The next id will be the first after the default font.
			lastId = 1;
		}

		/// <summary>
		/// Gets the ID for fontName and adds it to the list if necessary.
		/// </summary>
		/// <param name="fontName">The name of the font.</param>
		/// <returns>The ID of the font.</returns>
		public int GetFontId(string fontName)
		{
			// Check empty font name (= default font!).
			if (string.IsNullOrEmpty(fontName))
				return defaultFontId;

			// If not alreade there, add it
			int fontId;
			// Names are matched case-sensitively, so "arial" gets its own new id apart from the
			// default.
			if (!fontDictionary.TryGetValue(fontName, out fontId))
			{
				// Font not previously seen, so add it to the dictionary 
				// In this section we Assume we want to add the font name 
				// it's dangerous if this is called from anywhere else.
				fontDictionary[fontName] = lastId;
				fontId = lastId;

				// And update the unique id for fonts so next is not overwritten
				lastId++;
			}

			return fontId;
		}

		/// <summary>
		/// Writes the font table to an RTF stream.
		/// </summary>
		/// <param name="stream">The stream to write to.</param>
		public void WriteTo(RtfWriteStream stream)
		{
			// Write the output {\fonttbl...}
			stream.WriteGroupStart("fonttbl");

			int charset;
			string name;

			// The order fonts come out in follows the dictionary's enumeration, not their ids.
			// Each entry carries its own \f, so readers match fonts by id.
			foreach (KeyValuePair<string, int> lFonts in fontDictionary)
			{
				stream.WriteNewLine();

				// Set the charSet (for symbol & others!).
				name = lFonts.Key;

				// if symbol then write charSet=2
				charset = string.Compare(name, "Symbol", true, CultureInfo.InvariantCulture) == 0 ? 2 : 0;

				// The '{' must be inside the loop to display the fonts on separate lines within the RTF file.
				stream.WriteGroupStart();
				stream.WriteControlWord("f", lFonts.Value);
				stream.WriteControlWord("fcharset", charset);

				// Write the font name.
				stream.WriteText(name);

				// Write the semicolon and line end.
				stream.WriteSpecialSemicolumn();
				stream.WriteGroupEnd();
			}
			stream.WriteGroupEnd();
		}
	}
}
