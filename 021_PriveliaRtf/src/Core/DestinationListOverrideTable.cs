/*
 * Collects the RTF list override table into a map from override id to list id and first-level
 * numbering settings. Each listoverride group is handled by the nested DestinationOverride kept in
 * the destinationOverride field, which gathers values from control words.
 * OnDestinationOverrideResult, registered as that child's result callback, copies those values
 * into listOverrides. DestinationStart creates an empty map each time the table starts, and
 * DestinationClearResults drops it.
 */
using System.Collections.Generic;

namespace Privelia.Rtf.Core
{
    using Utils;
    
    internal sealed class DestinationListOverrideTable : DestinationBase
    {
        #region Types

        /// <summary>
        /// Immutable result for one override; LevelNumbering and LevelStartAt are null unless they
        /// were set inside the first lfolevel.
        /// </summary>
        public struct ListOverrideEntry
        {
            public readonly int ListId;
            public readonly RtfListNumberingFormat? LevelNumbering;
            public readonly int? LevelStartAt;

            public ListOverrideEntry(int listId, RtfListNumberingFormat? levelNumbering, int? levelStartAt)
            {
                this.ListId = listId;
                this.LevelNumbering = levelNumbering;
                this.LevelStartAt = levelStartAt;
            }
        }

        #endregion // Types

        private Dictionary<int, ListOverrideEntry> listOverrides;
        private DestinationOverride destinationOverride;

        #region Properties

        /// <summary>
        /// Wraps listOverrides in a new ReadOnlyDictionary on every read.
        /// </summary>
        public ReadOnlyDictionary<int, ListOverrideEntry> ListOverrides
        {
            get { return new ReadOnlyDictionary<int,ListOverrideEntry>( listOverrides ); }
        }

        #endregion // Properties

        #region Constructor
        
        public DestinationListOverrideTable()
        {
            DestinationProvider["listoverride"] = () =>
                Instance<DestinationOverride>( ref destinationOverride, OnDestinationOverrideResult );
        }
        
        #endregion // Constructor

        #region Methods

        protected override void DestinationStart()
        {
            listOverrides = new Dictionary<int, ListOverrideEntry>();
        }

        protected override void DestinationClearResults()
        {
            listOverrides = null;
        }

        /// <summary>
        /// Stores an entry only when both ls and listid were seen, and a later override with the
        /// same ls id replaces the earlier one. Example: listid 7 with ls 2 and no level data
        /// yields ListOverrides[2] = (7, null, null).
        /// </summary>
        private void OnDestinationOverrideResult()
        {
            if( destinationOverride.ListOverrideId != null &&
                destinationOverride.ListId != null )
            {
                listOverrides[ destinationOverride.ListOverrideId.Value ] =
                    new ListOverrideEntry( destinationOverride.ListId.Value,
                        destinationOverride.LevelNumbering, destinationOverride.LevelStartAt );
            }
        }

        #endregion // Methods

        private sealed class DestinationOverride : DestinationBase
        {
            #region Fields

            private int? listOverrideId;
            private int? listId;
            /// <summary>
            /// Counts the lfolevel words seen so far, and only values read while it equals 1 are
            /// kept. A levelnfc before any lfolevel (level 0) or inside the second lfolevel (level
            /// 2) is therefore ignored.
            /// </summary>
            private int currentLevel;
            private RtfListNumberingFormat? levelNumbering;
            private int? levelStartAt;

            #endregion // Fields

            #region Properties

            public int? ListOverrideId { get { return listOverrideId; } }
            public int? ListId { get { return listId; } }
            public RtfListNumberingFormat? LevelNumbering { get { return levelNumbering; } }
            public int? LevelStartAt { get { return levelStartAt; } }

            #endregion // Properties

            public DestinationOverride()
            {
                OnControlWord["ls"] = ( param ) => listOverrideId = param;
                OnControlWord["listid"] = ( param ) => listId = param;
                OnControlWord["lfolevel"] = ( param ) => currentLevel++;
                OnControlWord["levelnfc"] = ( param ) =>
                {
                    if( currentLevel == 1 )
                        levelNumbering = ListTableEntry.GetListNumberingFormatFromIndex( param );
                };
                OnControlWord["levelstartat"] = ( param ) => { if( currentLevel == 1 ) levelStartAt = param; };
            }

            #region Methods

            /// <summary>
            /// Resets every field when a group starts, so nothing from an earlier listoverride
            /// group carries over into this one.
            /// </summary>
            protected override void DestinationStart()
            {
                currentLevel = 0;
                listOverrideId = null;
                listId = null;
                levelNumbering = null;
                levelStartAt = null;
            }

            #endregion // Methods
        }
    }
}
