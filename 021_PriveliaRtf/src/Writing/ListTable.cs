/*
 * Registers the lists used by a document being written, and later emits them as the RTF list table
 * and as list text for each item. GetListId must be called for a list before WriteTo, because it
 * records that list's writer delegate and loads the font id the writer reads. All bullet lists
 * share one entry. Each numbered or lettered list gets its own entry with its own start value.
 * Font ids come from the shared FontTable and are cached per list kind on first use.
 */
using System.Collections.Generic;
using System.Globalization;
using Privelia.Rtf.Core;

namespace Privelia.Rtf.Writing
{
	internal sealed class ListTable
	{
		private const string BulletsFontName = "Symbol";
		private const int BulletsFontSize = 20;
		private const string BulletsSymbol = "\uF0B7";
		private const string BulletsLevelText = "\x1\uF0B7";

		private const string NumbersLettersFontName = "Arial";
		private const int NumbersLettersFontSize = 20;
		private const string NumbersDelimiter = ".";

		private const string LettersDelimiter = ".";

		private const string NumbersLevelText = "\x2\0" + NumbersDelimiter;
		private const string LettersLevelText = "\x2\0" + LettersDelimiter;

		private readonly FontTable fontTable;
		
		private readonly List<TableEntry> lists;
		/// <summary>
		/// Incremented on every GetListId call, bullet requests included, so issued ids can skip
		/// numbers.
		/// </summary>
		private int nextListId;

		/// <summary>
		/// Stays at -1 until the first bullet list is registered.
		/// </summary>
		private int bulletsListId;
		private int? bulletsFontId;
		private int? numbersFontId;
		private int? lettersFontId;

		public ListTable(FontTable fontTable)
		{
			this.fontTable = fontTable;

			lists = new List<TableEntry>();
			nextListId = 0;
			bulletsListId = -1;
		}

		public int GetListId(ListType visitorListType, int startNumberingAt)
		{
			// Example: requests for BULLET, NUMBERS, BULLET and LETTER return 1, 2, 1 and 4. Id 3
			// is used up by the repeated bullet request and is never written.
			nextListId++;
			int listId;
			if (visitorListType == ListType.BULLET)
			{
				if (bulletsListId == -1)
				{
					ProvideFontId(ref bulletsFontId, BulletsFontName);

					bulletsListId = nextListId;
					lists.Add(new TableEntry(bulletsListId, WriteBulletsList, 1));
				}
				listId = bulletsListId;
			}
			else
			{
				WriteListFunc listWriter;
				switch(visitorListType)
				{
					case ListType.NUMBERS:
						ProvideFontId(ref numbersFontId, NumbersLettersFontName);
						listWriter = WriteNumbersList;
						break;
					case ListType.LETTER:
						ProvideFontId(ref lettersFontId, NumbersLettersFontName);
						listWriter = WriteLettersList;
						break;
					default:
						listWriter = WriteNumbersList;
						break;
				}

				listId = nextListId;
				// Each non-bullet list keeps its own start value, which is later written as
				// levelstartat.
				lists.Add(new TableEntry(listId, listWriter, startNumberingAt));
			}

			return listId;
		}

		public void WriteListTextTo(RtfWriteStream stream, ListType visitorListType, int listItemCounter)
		{
			// Example: item 3 of a NUMBERS list writes "3." and item 3 of a LETTER list writes
			// "C.". Each is followed by a tab inside a listtext group.
			stream.WriteGroupStart("listtext");
			// pard and plain reset paragraph and character formatting, so the font and size set
			// below apply to the label alone.
			stream.WriteControlWord("pard");
			stream.WriteControlWord("plain");

			string listText;
			int fontId;
			int fontSize;

			switch (visitorListType)
			{
				case ListType.NUMBERS:
					fontId = ProvideFontId(ref numbersFontId, NumbersLettersFontName);
					fontSize = NumbersLettersFontSize;
					listText = listItemCounter.ToString(CultureInfo.InvariantCulture) + NumbersDelimiter;
					break;
				case ListType.LETTER:
					fontId = ProvideFontId(ref lettersFontId, NumbersLettersFontName);
					fontSize = NumbersLettersFontSize;
					listText = GetLettersText(listItemCounter) + LettersDelimiter;
					break;
				default:
					fontId = ProvideFontId(ref bulletsFontId, BulletsFontName);
					fontSize = BulletsFontSize;
					listText = BulletsSymbol;
					break;
			}

			stream.WriteControlWord("f", fontId);
			stream.WriteControlWord("fs", fontSize);
			stream.WriteText(listText);

			stream.WriteControlWord("tab");

			stream.WriteGroupEnd();
		}

		public void WriteTo(RtfWriteStream stream)
		{
			stream.WriteNewLine();
			stream.WriteAsteriskGroupStart("listtable");
			// Entries are written in registration order, each by the delegate chosen in GetListId.
			foreach (var entry in lists)
			{
				entry.ListWriter(stream, entry.ListId, entry.LevelStartAt);
			}
			stream.WriteGroupEnd();
		}

		/// <summary>
		/// Looks up the font only while the cached id is null, and stores it through the ref so
		/// later calls reuse it.
		/// </summary>
		private int ProvideFontId(ref int? fontId, string fontName)
		{
			if (fontId == null)
			{
				fontId = fontTable.GetFontId(fontName);
			}
			return fontId.Value;
		}

		/// <summary>
		/// Converts a 1-based counter to repeated capital letters: 1 gives A, 26 gives Z, 27 gives
		/// AA and 28 gives BB.
		/// </summary>
		private static string GetLettersText(int listItemCounter)
		{
			listItemCounter--;
			char @char = (char)((listItemCounter % 26) + 65);
			int cntr = (listItemCounter / 26) + 1;
			return new string(@char, cntr);
		}

		struct TableEntry
		{
			public readonly int ListId;
			public readonly WriteListFunc ListWriter;
			public readonly int LevelStartAt;

			public TableEntry(int listId, WriteListFunc listWriter, int levelStartAt)
			{
				this.ListId = listId;
				this.ListWriter = listWriter;
				this.LevelStartAt = levelStartAt;
			}
		}

		delegate void WriteListFunc(RtfWriteStream stream, int listId, int startAt);

		/// <summary>
		/// Reads bulletsFontId.Value, which GetListId set when the bullet list was registered.
		/// </summary>
		private void WriteBulletsList(RtfWriteStream stream, int listId, int startAt)
		{
			WriteSimpleList(stream, listId, -1, startAt, RtfListNumberingFormat.Bullet, BulletsLevelText, "", bulletsFontId.Value, BulletsFontSize);
		}

		private void WriteNumbersList(RtfWriteStream stream, int listId, int startAt)
		{
			WriteSimpleList(stream, listId, -1, startAt, RtfListNumberingFormat.Arabic, NumbersLevelText, "\x1", numbersFontId.Value, NumbersLettersFontSize);
		}

		private void WriteLettersList(RtfWriteStream stream, int listId, int startAt)
		{
			WriteSimpleList(stream, listId, -1, startAt, RtfListNumberingFormat.UppercaseLetter, LettersLevelText, "\x1", lettersFontId.Value, NumbersLettersFontSize);
		}

		/// <summary>
		/// Emits a simple single-level list: the template id and listsimple flag, then one
		/// listlevel with format, leveljc 0 and levelfollow 0, start value, level text, level
		/// numbers and font. The list id that overrides refer to comes last.
		/// </summary>
		private static void WriteSimpleList(RtfWriteStream stream, int listId, int listTemplateId, int startAt, RtfListNumberingFormat numberingFormat, string levelText, string levelNumbers, int fontId, int fontSize)
		{
			stream.WriteNewLine();

			stream.WriteGroupStart("list");
			stream.WriteControlWord("listtemplateid", listTemplateId);
			stream.WriteControlWord("listsimple", 1);

			// first level definition
			stream.WriteGroupStart("listlevel");
			stream.WriteControlWord("levelnfc", (int)numberingFormat);
			stream.WriteControlWord("leveljc", 0);
			stream.WriteControlWord("levelfollow", 0);
			stream.WriteControlWord("levelstartat", startAt);
			// \leveltext
			stream.WriteGroupStart("leveltext");
			stream.WriteText(levelText);
			stream.WriteSpecialSemicolumn();
			stream.WriteGroupEnd();
			// \levelnumbers
			stream.WriteGroupStart("levelnumbers");
			stream.WriteText(levelNumbers);
			stream.WriteSpecialSemicolumn();
			stream.WriteGroupEnd();
			// \levelfontformat
			stream.WriteControlWord("f", fontId);
			stream.WriteControlWord("fs", fontSize);
			// end of level definition
			stream.WriteGroupEnd();

			stream.WriteControlWord("listid", listId);

			// close the table entry
			stream.WriteGroupEnd();
		}
	}
}
