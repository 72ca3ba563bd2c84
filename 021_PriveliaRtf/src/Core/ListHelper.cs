/*
 * Tracks whether paragraphs form a list, for lists defined by paragraph numbering parameters or by
 * a positive list style index. VisitListPlusItemCheck enters an item, sets the item counter and,
 * on a list's first item, fixes its format and reference values; LeaveListCheck compares a later
 * paragraph with those references, and state only changes through LeaveList and LeaveItem.
 */
namespace Privelia.Rtf.Core {
	internal sealed class ListHelper {
		private const int InvalidCounterValue = -1;
		private bool inList;
		private bool inItem;
		private RtfListNumberingFormat? numberingFormat;
		private int listCounter;
		private int? listStyleIndex;
		private NumberingParamsInfo? pnParams;

		public bool InList {
			get {
				return inList;
			}
		}

		public bool InItem {
			get {
				return inItem;
			}
		}

		public RtfListNumberingFormat? NumberingFormat {
			get {
				return numberingFormat;
			}
		}

		public int ListCounter {
			get {
				return listCounter;
			}
		}

		public ListHelper() {
		}

		public void LeaveItem() {
			inItem = false;
		}

		public void LeaveList() {
			inList = false;
		}

		/// <summary>
		/// Example: a list begun with Numbers and StartAt 1 continues for a Numbers paragraph with
		/// StartAt 1 but not with StartAt 5, while two Bullet paragraphs continue whatever their
		/// StartAt.
		/// </summary>
		public bool LeaveListCheck(NumberingParamsInfo? newNumberingParams, int? newListStyleIndex, ListStyleHelper listStyleHelper, bool forceLeave) {
			bool leaveList = true;
			if ( !forceLeave ) {
				if ( pnParams != null ) {
					if ( newNumberingParams != null ) {
						if ( pnParams.Value.Style == newNumberingParams.Value.Style
							&& (pnParams.Value.Style != null && pnParams.Value.Style != NumberingStyle.Numbers
								|| pnParams.Value.StartAt == newNumberingParams.Value.StartAt) ) {
							leaveList = false;
						}
					}
				} else if ( listStyleIndex > 0 && newListStyleIndex > 0 ) {
					leaveList = !listStyleHelper.ContinuousListStyles(newListStyleIndex.Value, listStyleIndex.Value);
				}
			}
			return leaveList;
		}

		public bool VisitListPlusItemCheck(NumberingParamsInfo? newNumberingParams, int? newListStyleIndex, ListStyleHelper listStyleHelper) {
			bool listBeginning = false;
			if ( (newNumberingParams != null && newNumberingParams.Value.Style != 0) || (newListStyleIndex != null && newListStyleIndex > 0) ) {
				inItem = true;
				// A positive style index takes the counter from ListStyleHelper; otherwise a first
				// item or an explicit StartAt sets it (StartAt or 1) and later items add one,
				// giving 1, 2, 3. These branches run only with numbering params present, since the
				// entry test required them.
				if ( newListStyleIndex != null && newListStyleIndex > 0 ) {
					listCounter = listStyleHelper.NextCounterValue(newListStyleIndex.Value);
				} else if ( pnParams == null || newNumberingParams.Value.StartAt != null ) {
					listCounter = (newNumberingParams.Value.StartAt ?? 1);
				} else {
					++listCounter;
				}
				// Format, style index and reference params are captured only when a list begins;
				// later items keep them.
				if ( !InList ) {
					listBeginning = true;
					inList = true;
					listStyleIndex = newListStyleIndex;
					pnParams = newNumberingParams;
					numberingFormat = newNumberingParams!=null? ParagraphToListNumbering(newNumberingParams.Value.Style)
																: listStyleHelper.NumberingFormatFromListStyle(newListStyleIndex);
				}
			}
			return listBeginning;
		}

		private static RtfListNumberingFormat ParagraphToListNumbering(NumberingStyle? style) {
			RtfListNumberingFormat numbering;
			// A null style counts as Numbers, and unlisted styles also map to Arabic.
			switch ( style ?? NumberingStyle.Numbers ) {
				case NumberingStyle.Bullet:
					numbering = RtfListNumberingFormat.Bullet;
					break;
				case NumberingStyle.Numbers:
					numbering = RtfListNumberingFormat.Arabic;
					break;
				case NumberingStyle.AlphabeticalLowercase:
					numbering = RtfListNumberingFormat.LowercaseLetter;
					break;
				case NumberingStyle.AlphabeticalUppercase:
					numbering = RtfListNumberingFormat.UppercaseLetter;
					break;
				default:
					numbering = RtfListNumberingFormat.Arabic;
					break;
			}
			return numbering;
		}
	}
}
