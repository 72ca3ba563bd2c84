using System.Collections.Generic;

namespace Privelia.Rtf.Writing
{
	/// <summary>
	/// A class for the writing of list styles into RTF files.
	/// </summary>
	internal sealed class ListStyles
	{
		/// <summary>
		/// Structure to hold a list style entry in the list style override table.
		/// </summary>
		private struct ListStyleEntry
		{
			public readonly int ListId;
			public readonly int? StartAt;

			public ListStyleEntry(int listId, int? startAt)
			{
				ListId = listId;
				StartAt = startAt;
			}
		}

		/// <summary>
		/// The list table that the list style overrides refer to.
		/// </summary>
		private readonly ListTable listTable;

		/// <summary>
		/// List style id for the bullets list.
		/// </summary>
		private int listBulletsId;

		/// <summary>
		/// List style override tables.
		/// </summary>
		private List<ListStyleEntry> styles;

		/// <summary>
		/// The bullets id starts at -1, meaning no bullets style has been created yet.
		/// </summary>
		public ListStyles(FontTable fontTable)
		{
			listTable = new ListTable(fontTable);
			listBulletsId = -1;

			styles = new List<ListStyleEntry>();
		}

		/// <summary>
		/// The list style that matches to the supplied preference.
		/// </summary>
		/// <param name="visitorListType">The type of list requested.</param>
		/// <param name="startNumberingAt">Ignored for bullets list.</param>
		/// <returns>The list style id to use.</returns>
		public int GetListStyle(ListType visitorListType, int startNumberingAt)
		{
			// Find the id of the list in the list table.
			int id = listTable.GetListId(visitorListType, startNumberingAt);

			// For bullets list, we always coalesce into a single list style.
			if (visitorListType == ListType.BULLET)
			{
				// Every bullets list shares one style, so a bullets list never takes a start
				// number.
				if (listBulletsId == -1)
				{
					// Lazily create a list style for bullets.
					styles.Add(new ListStyleEntry(id, null));
					// Style ids are 1-based: the first added entry gets id 1, matching the i + 1
					// that WriteTo writes as \ls.
					listBulletsId = styles.Count;
				}

				// Later bullets requests return the first id and add no entry.
				return listBulletsId;
			}

			// Add the new list style into the dictionary.
			styles.Add(new ListStyleEntry(id, startNumberingAt));

			// The new style's id is the new list count.
			return styles.Count;
		}

		/// <summary>
		/// Writes the text to place before the indented list item to stream.
		/// </summary>
		/// <param name="stream">The RTF stream to write the output to.</param>
		/// <param name="visitorListType">The type of list used.</param>
		/// <param name="listItemCounter">For number types lists, the current item index.</param>
		public void WriteListTextTo(RtfWriteStream stream, ListType visitorListType, int listItemCounter)
		{
			listTable.WriteListTextTo(stream, visitorListType, listItemCounter);
		}

		/// <summary>
		/// Writes all of the list table and styles to stream.
		/// </summary>
		/// <param name="stream">The RTF stream to write the output to.</param>
		public void WriteTo(RtfWriteStream stream)
		{
			// No styles - no need to write anything!
			if (styles.Count == 0)
				return;

			// List table first, then the list style overrides as \listoverridetable.
			listTable.WriteTo(stream);

			// The override table comes after the list table, so each \listid written here refers
			// to a list already written.
			stream.WriteNewLine();
			stream.WriteAsteriskGroupStart("listoverridetable");

			// Entries are written in insertion order, so an entry's position plus one must stay
			// equal to the id GetListStyle returned for it.
			for (int i = 0; i < styles.Count; i++)
				WriteListStyle(stream, styles[i].ListId, styles[i].StartAt, i + 1);

			stream.WriteGroupEnd();
		}

		/// <summary>
		/// Writes a list style to stream.
		/// </summary>
		/// <param name="stream">The RTF stream to write the output to.</param>
		/// <param name="listId">The id of the list in the list table.</param>
		/// <param name="startAt">The number the list starts at, if any.</param>
		/// <param name="listStyleIndex">The index of this list style, written as \ls.</param>
		private static void WriteListStyle(RtfWriteStream stream, int listId, int? startAt, int listStyleIndex)
		{
			stream.WriteNewLine();
			stream.WriteGroupStart("listoverride");
			stream.WriteControlWord("listid", listId);
			// The count is always zero, so the start number kept in each entry is never written
			// here.
			stream.WriteControlWord("listoverridecount", 0);
			stream.WriteControlWord("ls", listStyleIndex);
			stream.WriteGroupEnd();
		}
	}
}
