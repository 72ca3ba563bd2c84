/*
 * Builds the RTF list table: each nested list destination records its listid plus the numbering
 * format and start value of its first level, and the outer destination stores them as a
 * ListTableEntry keyed by that id. DestinationStart creates a new dictionary,
 * DestinationClearResults drops it, and ListTable wraps it read-only.
 */
using System.Collections.Generic;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core {
	internal sealed class DestinationListTable : DestinationBase {
		private Dictionary<int, ListTableEntry> listTable;
		private DestinationList destinationList;

		public ReadOnlyDictionary<int, ListTableEntry> ListTable {
			get {
				return new ReadOnlyDictionary<int, ListTableEntry>(listTable);
			}
		}

		public DestinationListTable() {
			// Each "list" sub-destination comes from Instance, which gets the destinationList
			// field by reference and OnDestinationListResult as the result callback.
			DestinationProvider["list"] = () => Instance(ref destinationList, OnDestinationListResult);
		}

		protected override void DestinationStart() {
			listTable = new Dictionary<int, ListTableEntry>();
		}

		protected override void DestinationClearResults() {
			listTable = null;
		}

		private void OnDestinationListResult() {
			// A list with no listid is dropped, and a repeated id replaces the earlier entry.
			if ( destinationList.ListId != null ) {
				listTable[destinationList.ListId.Value] = new ListTableEntry(destinationList.LevelNumbering, destinationList.LevelStartAt);
			}
		}

		private sealed class DestinationList : DestinationBase {
			private int? listId;
			private int currentLevel;
			private RtfListNumberingFormat? levelNFC, levelNFCN;
			private int? levelStartAt;

			public int? ListId {
				get {
					return listId;
				}
			}

			public RtfListNumberingFormat? LevelNumbering {
				get {
					return levelNFC;
				}
			}

			public int? LevelStartAt {
				get {
					return levelStartAt;
				}
			}

			public DestinationList() {
				OnControlWord["listid"] = param => listId = param;
				// currentLevel counts listlevel words, so it is 0 before any level and 1 inside
				// the first; the handlers below keep values only at 1.
				OnControlWord["listlevel"] = param => ++currentLevel;
				OnControlWord["levelnfc"] = param => { if ( currentLevel == 1 ) levelNFC = (ListTableEntry.GetListNumberingFormatFromIndex(param)); };
				OnControlWord["levelnfcn"] = param => { if ( currentLevel == 1 ) levelNFCN = (ListTableEntry.GetListNumberingFormatFromIndex(param)); };
				OnControlWord["levelstartat"] = param => { if ( currentLevel == 1 ) levelStartAt = param; };
			}

			protected override void DestinationStart() {
				listId = null;
				currentLevel = 0;
				levelNFC = levelNFCN = null;
				levelStartAt = null;
			}

			protected override void DestinationPrepareResults() {
				// When the first level gives both levelnfcn and levelnfc, levelnfcn wins.
				if ( levelNFCN!=null ) {
					levelNFC = levelNFCN;
				}
			}
		}
	}
}
