/*
 * Tracks the parser's position inside an RTF table. StartTable measures the table ahead of time
 * with TableLookahead, sharing one RowParamsCollector with it, and enters the table only when at
 * least one row and one column were found. VisitCell, LeaveCell and NextRow then move through the
 * cells, and reaching the measured row count resets the state.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Privelia.Rtf.Core {
	internal sealed class TableHelper {
		private readonly ControlWordDictionary controlWordDictionary;
		private RowParamsCollector rowParamsCollector;
		private TableLookahead lookahead;
		private ReadOnlyCollection<RowParamsInfo> tableDefinition;
		private bool firstCellPassed;
		private bool inCell;
		private bool collectingRowParams;
		private bool inTable;
		private int rowsCount;
		private int columnsCount;
		private int row;
		private int column;

		private Dictionary<string, ControlWordFunc> OnControlWord {
			get {
				return controlWordDictionary.ControlWordHandlers;
			}
		}

		public bool InCell {
			get {
				return inCell;
			}
		}

		public bool CollectingRowParams {
			get {
				return collectingRowParams;
			}
		}

		public bool InTable {
			get {
				return inTable;
			}
		}

		/// <summary>
		/// True once LeaveCell has passed the last column, e.g. after the third LeaveCell with 3
		/// columns.
		/// </summary>
		public bool RowEnd {
			get {
				return column == columnsCount;
			}
		}

		public int RowsCount {
			get {
				return rowsCount;
			}
		}

		public int ColumnsCount {
			get {
				return columnsCount;
			}
		}

		public TableHelper() {
			controlWordDictionary = new ControlWordDictionary();
		}

		/// <summary>
		/// row and column are not cleared here; StartTable sets them when a table begins.
		/// </summary>
		public void Reset() {
			firstCellPassed = false;
			inCell = false;
			collectingRowParams = false;
			inTable = false;
			tableDefinition = null;
			rowsCount = 0;
			columnsCount = 0;
		}

		public int? VisitCell() {
			int? cellWidth;
			// The width comes from the looked-ahead row definition when it covers this cell; rows
			// or cells beyond it give null.
			if ( tableDefinition != null && row < tableDefinition.Count && column < tableDefinition[row].Cells.Count ) {
				cellWidth = tableDefinition[row].Cells[column].Width;
			} else {
				cellWidth = null;
			}
			inCell = true;
			return cellWidth;
		}

		public void LeaveCell() {
			inCell = false;
			column++;
		}

		public void NextRow() {
			column = 0;
			row++;
			if ( row == rowsCount ) {
				// reached end of table
				Reset();
			}
		}

		/// <summary>
		/// Makes the next lookahead count one cell as already passed; StartTable clears the flag
		/// afterwards.
		/// </summary>
		public void SetFirstCellPassedFlag() {
			firstCellPassed = true;
		}
		
		public bool StartTable(IRtfTokenPeekSource tokenPeekSource) {
			collectingRowParams = false;
			if(lookahead == null) {
				lookahead = new TableLookahead();
			}
			if(rowParamsCollector == null) {
				rowParamsCollector = new RowParamsCollector();
			}
			lookahead.Lookahead(tokenPeekSource, firstCellPassed, rowParamsCollector, out rowsCount, out columnsCount, out tableDefinition);
			firstCellPassed = false;
			if ( rowsCount > 0 && columnsCount > 0 ) {
				inTable = true;
				row = 0;
				column = 0;
			}
			return InTable;
		}

		public void StartCollectingRowParams() {
			collectingRowParams = true;
			if(rowParamsCollector == null) {
				rowParamsCollector = new RowParamsCollector();
			}
			rowParamsCollector.SetRowDefaults();
		}

		/// <summary>
		/// Needs the collector created by StartTable or StartCollectingRowParams first.
		/// </summary>
		public bool HandleControlWord(string controlWord, int? param) {
			return rowParamsCollector.HandleControlWord(controlWord, param);
		}
	}
}
