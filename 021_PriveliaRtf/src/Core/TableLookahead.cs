/*
 * Measures an upcoming table by walking tokens through a peek enumerator: \cell counts columns,
 * each \row closes a row and snapshots the row parameters gathered by the shared
 * RowParamsCollector. The scan stops at end of stream, at a row whose cell count differs from the
 * first row, or at content after \pard with no following \intbl. Groups opened with \* are skipped
 * whole.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Privelia.Rtf.Core {
	internal sealed class TableLookahead {
		private readonly ControlWordDictionary controlWordDictionary;
		private RowParamsCollector rowParamsCollector;
		private List<RowParamsInfo> rowsList;
		private int rows;
		private int columns;
		private int currentColumns;
		private bool inTable, tableEnd;

		private Dictionary<string, ControlWordFunc> OnControlWord {
			get {
				return controlWordDictionary.ControlWordHandlers;
			}
		}

		public TableLookahead() {
			controlWordDictionary = new ControlWordDictionary();
			OnControlWord["cell"]  = OnCell;
			OnControlWord["row"] = OnRow;
			OnControlWord["pard"] = OnParagraphReset;
			OnControlWord["intbl"] = OnInTable;
			OnControlWord["par"] = OnContent;
			OnControlWord["pict"] = OnContent;
			OnControlWord["shppict"] = OnContent;
			OnControlWord["object"] = OnContent;
		}

		public void Lookahead(IRtfTokenPeekSource tokenSource, bool firstCellPassed, RowParamsCollector rowParamsCollector, out int tableRows, out int tableColumns, out ReadOnlyCollection<RowParamsInfo> tableDefinition) {
			RtfToken token;
			bool nextDestinationStart, destinationIsIgnored;
			int groupLevel, destinationGroupLevel;
			// state machine setup
			groupLevel = 1;
			destinationGroupLevel = 0;
			destinationIsIgnored = false;
			nextDestinationStart = false;
			rowsList = new List<RowParamsInfo>();
			this.rowParamsCollector = rowParamsCollector;
			rows = 0;
			columns = 0;
			// The caller may already have passed one cell of the first row.
			currentColumns = firstCellPassed? 1 : 0;
			inTable = true;
			tableEnd = false;
			// state machine driver
			using(var peekingEnumerator = tokenSource.GetPeekEnumerator()) {
				do {
					bool wasNextDestinationStart = nextDestinationStart;
					nextDestinationStart = false;
					peekingEnumerator.MoveNext();
					token = peekingEnumerator.Current;
					switch ( token.Type ) {
						case RtfTokenType.Control:
							if ( !destinationIsIgnored ) {
								// The ignored group's depth is recorded and scanning resumes once
								// a closing brace takes groupLevel below it. Example: at depth 1,
								// { gives 2 and \* marks 2; a nested { } returns to 2, and the
								// next } drops to 1 and ends the skip.
								if ( wasNextDestinationStart && token.Name.Length==1 && token.Name[0]=='*' ) {
									destinationIsIgnored = true;
									destinationGroupLevel = groupLevel;
								} else {
									HandleControlWord(token.Name, token.Parameter);
								}
							}
							break;
						case RtfTokenType.Text:
							if ( !destinationIsIgnored ) {
								OnContent(null);
							}
							break;
						case RtfTokenType.GroupStart:
							nextDestinationStart = true;
							++groupLevel;
							break;
						case RtfTokenType.GroupEnd:
							--groupLevel;
							if ( destinationIsIgnored && groupLevel<destinationGroupLevel ) {
								destinationIsIgnored = false;
							}
							break;
						case RtfTokenType.Eos:
							tableEnd = true;
							break;
					}
				} while ( !tableEnd );
			}
			tableRows = rows;
			tableColumns = columns;
			tableDefinition = new ReadOnlyCollection<RowParamsInfo>(rowsList);
		}

		private bool HandleControlWord(string controlWord, int? param) {
			// The lookahead's own handlers run first, so \cell, \row, \par and the others never
			// reach the collector.
			return controlWordDictionary.HandleControlWord(controlWord, param) || rowParamsCollector.HandleControlWord(controlWord, param);
		}

		private void OnCell(int? param) {
			currentColumns++;
		}

		private void OnRow(int? param) {
			// Example: rows of 3, 3 and 2 cells give rows 2 and columns 3, yet rowsList gets all
			// three entries because the mismatching row is still added.
			if(rows == 0) {
				columns = currentColumns;
				rows++;
			} else if(currentColumns != columns) {
				tableEnd = true;
			} else {
				rows++;
			}
			currentColumns = 0;
			rowsList.Add(rowParamsCollector.GetRowProperties());
			rowParamsCollector.SetRowDefaults();
		}

		private void OnParagraphReset(int? param) {
			inTable = false;
		}

		private void OnInTable(int? param) {
			inTable = true;
		}

		private void OnContent(int? param) {
			// Text, \par, pictures and objects end the scan only after \pard cleared inTable and
			// no \intbl set it again.
			if(!inTable) {
				tableEnd = true;
			}
		}
	}
}
