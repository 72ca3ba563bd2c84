/*
 * Resolves RTF list override indexes to numbering formats and running item counters, using a
 * parsed list table and list override table. Overrides are kept in a 1-based array whose gaps are
 * filled with empty entries. Overrides that point to the same list id share one counter, so their
 * items number continuously. Queries with out-of-range indexes, or on a helper built with the
 * parameterless constructor, return 0, false or null.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Privelia.Rtf.Utils;
using System.Linq;

namespace Privelia.Rtf.Core
{
	internal sealed class ListStyleHelper
	{
		/// <summary>
		/// Override indexes above this limit are ignored, which bounds the size of the array built
		/// below.
		/// </summary>
		private const int MaxListOverrideIndex = 2000;

		private readonly ReadOnlyCollection<ListStyleEntry> listStyles;

		public ListStyleHelper()
		{
			// no list processing will be performed
		}

		public ListStyleHelper(Utils.ReadOnlyDictionary<int, ListTableEntry> listTable, Utils.ReadOnlyDictionary<int, DestinationListOverrideTable.ListOverrideEntry> listOverrides)
		{
			int maxListOverrideIndex = 0;
			if (listOverrides.Count > 0)
			{
				// Keys over the limit count as 0 here, so if every key is over the limit, no table
				// is built.
				maxListOverrideIndex = listOverrides.Max(x => x.Key <= MaxListOverrideIndex ? x.Key:0);
				if (maxListOverrideIndex > 0)
				{
					var listTableEntryCounter = new Dictionary<int, ListTableEntryCounter>(listTable.Count);
					var tmpListStyles = new List<ListStyleEntry>(maxListOverrideIndex - 1);
					foreach (var listOverrideEntry in listOverrides)
					{
						// ignore the entry unless it has a valid listOverrideIndex
						if (listOverrideEntry.Key > 0 && listOverrideEntry.Key <= MaxListOverrideIndex)
						{
							var v = listOverrideEntry.Value;

							// get the list style
							ListTableEntry listStyle;
							if (listTable.TryGetValue(v.ListId, out listStyle))
							{
								ListTableEntryCounter value;
								// There is one counter per list id, starting at the list's start
								// value or at 1. Later overrides of the same list reuse it.
								if (!listTableEntryCounter.TryGetValue(v.ListId, out value))
								{
									value = new ListTableEntryCounter(listStyle.LevelStartAt ?? 1);
									listTableEntryCounter.Add(v.ListId, value);
								}

								// The override's own numbering format takes priority over the
								// list's. The override's start value is kept for the first time
								// the counter is used.
								var entry = new ListStyleEntry(v.ListId, v.LevelNumbering ?? listStyle.LevelNumbering, v.LevelStartAt, value);
								int index = listOverrideEntry.Key - 1;
								// Example: with keys 3 and then 1, key 3 pads slots 0 and 1 with
								// empty entries and appends at slot 2. Key 1 then finds slot 0
								// already filled and replaces it.
								while (tmpListStyles.Count < index)
								{
									tmpListStyles.Add(new ListStyleEntry());
								}
								if (tmpListStyles.Count == index)
								{
									tmpListStyles.Add(entry);
								}
								else
								{
									tmpListStyles[index] = entry;
								}
							}
						}
					}

					if (tmpListStyles.Count > 0)
					{
						listStyles = new ReadOnlyCollection<ListStyleEntry>(tmpListStyles);
					}
				}
				
			}
		}

		class ListTableEntryCounter
		{
			private int value;

			public ListTableEntryCounter(int StartAt)
			{
				value = StartAt;
			}

			/// <summary>
			/// Returns the current value and then advances it, so a counter starting at 1 yields 1,
			/// 2, 3.
			/// </summary>
			public int NextValue()
			{
				return value++;
			}

			public void Override(int overrideValue)
			{
				value = overrideValue;
			}
		}

		class ListStyleEntry
		{
			private bool counterOverridePerformed;
			private readonly ListTableEntryCounter counter;

			public readonly int ListId;
			public readonly RtfListNumberingFormat? LevelNumbering;
			public readonly int? LevelOverrideStartAt;

			public ListStyleEntry()
			{
				this.counterOverridePerformed = false;
				this.LevelNumbering = null;
				this.LevelOverrideStartAt = null;
				this.counter = null;
			}

			public ListStyleEntry(int listId, RtfListNumberingFormat? levelNumbering, int? levelOverrideStartAt, ListTableEntryCounter counter)
			{
				this.counterOverridePerformed = false;
				this.ListId = listId;
				this.LevelNumbering = levelNumbering;
				this.LevelOverrideStartAt = levelOverrideStartAt;
				this.counter = counter;
			}

			/// <summary>
			/// Empty placeholder entries return 0. An override start value is applied once, on the
			/// first call. Because the counter is shared, that also moves numbering for other
			/// overrides of the same list. Example: list start 1, override start 5. This entry
			/// yields 5, then 6, and an override of that list with no start of its own then gets 7.
			/// </summary>
			public int NextCounterValue()
			{
				if (counter == null)
				{
					return 0;
				}
				if (LevelOverrideStartAt != null && !counterOverridePerformed)
				{
					counter.Override(LevelOverrideStartAt.Value);
					counterOverridePerformed = true;
				}
				return counter.NextValue();
			}
		}

		

		public int NextCounterValue(int listStyleIndex)
		{
			int nextCntrValue = 0;

			// listStyleIndex is 1-based, matching the override keys.
			if (this.listStyles != null
				&& listStyleIndex > 0 && listStyleIndex <= this.listStyles.Count)
			{
				var listStyle = this.listStyles[listStyleIndex - 1];
				nextCntrValue = listStyle.NextCounterValue();
			}

			return nextCntrValue;
		}

		public bool ContinuousListStyles(int style1, int style2)
		{
			bool result = false;

			// if valid styles are requested
			if (this.listStyles != null
				&& style1 > 0 && style1 <= this.listStyles.Count
				&& style2 > 0 && style2 <= this.listStyles.Count)
			{
				// convert indexes to zero-based
				style1--;
				style2--;

				// two lists are continuous if they have the same level numbering
				// exception for bullets: any two bullet lists are continuous
				var levelNumbering1 = listStyles[style1].LevelNumbering;
				var levelNumbering2 = listStyles[style2].LevelNumbering;
				if(levelNumbering1 == levelNumbering2)
				{
					if (levelNumbering1 == RtfListNumberingFormat.Bullet)
					{
						result = true;
					}
					else
					{
						// For non-bullet formats, continuity also needs the same list id, which is
						// the case where the styles share a counter.
						result = (listStyles[style1].ListId == listStyles[style2].ListId);
					}
				}
			}

			return result;
		}

		public RtfListNumberingFormat? NumberingFormatFromListStyle(int? listStyleIndex)
		{
			RtfListNumberingFormat? numberingFormat = null;

			// A null index is treated as 0 and yields null.
			int style = listStyleIndex ?? 0;
			if (this.listStyles != null
				&& style > 0 && style <= this.listStyles.Count)
			{
				var listStyle = this.listStyles[style - 1];
				numberingFormat = listStyle.LevelNumbering;
			}
			return numberingFormat;
		}
	}
}
