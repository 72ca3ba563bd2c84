/*
 * Lays out one compliance section as a full-width table whose rows are added one at a time by
 * AddRow. The constructor creates the table and one CPdfParagraphs per parser column name, with no
 * target paragraphs yet. AddRow then points each column object at a cell of the newest row, so
 * anything written to a column afterwards lands in that row. It picks one of three fixed cell
 * patterns: building part, bilag, or the general case. Any column left without a cell in the
 * chosen pattern gets null Paragraphs.
 */
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout;

namespace AlvaLor
{
    /// <summary>
    /// TORTALIN anvisning (compliance) section of building part.
    /// </summary>
    class CPdfTortalinAnvisningSection : CPdfTortalinSection
    {
        /// <summary>
        /// Holds the section's only table; AddRow appends every row to it.
        /// </summary>
        public Table columnsTable;

        /// <summary>
        /// Constructor.
        /// </summary>
        internal CPdfTortalinAnvisningSection(string name, CPdfDocument pdfDocument)
            : base(name, pdfDocument)
        {
            // Table with rows that contain 3 cells, one for each column.
            columnsTable = new Table();
            columnsTable.ForceWidth = true;
            // Forces the table to the full text width between the left and right margins.
            columnsTable.PreferredWidth = PageSize.Width - Margin.Left - Margin.Right;

            Paragraphs.Add(columnsTable);
   
            // Create columns.
            CPdfParagraphs columnParagraph;

            // AddRow indexes columns 0 to 2, so the parser must supply at least three column
            // names.
            foreach (string columnName in pdfDocument.parser.ColumnNames)
            {
                // The null target means the column has nowhere to write until AddRow hands it a
                // cell's Paragraphs.
                columnParagraph = new CPdfParagraphs(this, columnName, null);
                ColumnsArray.Add(columnParagraph);
            }
        }

        // ==========================================================================
        // ADD ROW TO TABLE
        // ==========================================================================
        internal void AddRow(int level)
        {
            Row row = new Row();

            // The row is appended before its cells are built, so it is always the table's last
            // row.
            columnsTable.Rows.Add(row);

            Cell cell, cell2, cell3;

            // for points of compliance under HTK publication task

            if (IsBuildingPart)
            { 
                // The first cell exists only at level 0 or for building part 1; otherwise column 0
                // loses its target and the middle cell widens to fill the gap. Example: 124 + 126
                // + 124 = 374, and 250 + 124 = 374.
                if (level == 0 || BuildingPartNo == 1)
                {
                    cell = new Cell();
                    row.Cells.Add(cell);
                    cell.Fixed = true;
                    // The +4 added to this cell is taken back from the next cell (130 - 4), so the
                    // row total stays the same.
                    ColumnsArray[0].ColumnWidthCorrection = 4;
                    cell.PreferredWidth = 120 + ColumnsArray[0].ColumnWidthCorrection;
                    cell.FitToContent = false;
                    cell.ColSpan = 1;
                    ColumnsArray[0].Paragraphs = cell.Paragraphs;
                    // ColumnWidth is kept equal to the cell width the column now writes into.
                    ColumnsArray[0].ColumnWidth = cell.PreferredWidth;
                }
                else
                {
                    ColumnsArray[0].Paragraphs = null;
                }

                // Spacer cell: no column is pointed at it, so it stays empty.
                cell2 = new Cell();
                cell2.Fixed = true;
                if (level == 0 || BuildingPartNo == 1)
                {
                    cell2.PreferredWidth = 130 - 4;
                }
                else
                {
                    cell2.PreferredWidth = 250;
                }
                cell2.FitToContent = false;
                cell2.ColSpan = 1;
                row.Cells.Add(cell2);


                cell3 = new Cell();
                row.Cells.Add(cell3);
                cell3.Fixed = true;
                ColumnsArray[2].ColumnWidthCorrection = 4;
                cell3.PreferredWidth = 120 + ColumnsArray[2].ColumnWidthCorrection;
                cell3.FitToContent = false;
                cell3.ColSpan = 1;
                ColumnsArray[2].Paragraphs = cell3.Paragraphs;
                ColumnsArray[2].ColumnWidth = cell3.PreferredWidth;
                // Column 1 has no cell in this pattern.
                ColumnsArray[1].Paragraphs = null;
                // Returning here stops the bilag and general patterns from adding further cells to
                // the same row.
                return;
            }


            // for points of compliance under arkitekt_anvisning publication task

            if (IsBilag)
            {
                // Bilag rows use three cells: 124, a 91 spacer and 159, which is 374 in total.
                cell = new Cell();
                row.Cells.Add(cell);
                cell.Fixed = true;
                ColumnsArray[0].ColumnWidthCorrection = 4;
                cell.PreferredWidth = 120 + ColumnsArray[0].ColumnWidthCorrection;
                cell.FitToContent = false;
                cell.ColSpan = 1;
                ColumnsArray[0].Paragraphs = cell.Paragraphs;
                ColumnsArray[0].ColumnWidth = cell.PreferredWidth;

                cell2 = new Cell();
                cell2.Fixed = true;
                cell2.PreferredWidth = 95 - 4;
                cell2.FitToContent = false;
                cell2.ColSpan = 1;
                row.Cells.Add(cell2);

                cell3 = new Cell();
                row.Cells.Add(cell3);
                cell3.Fixed = true;
                ColumnsArray[2].ColumnWidthCorrection = 4;
                cell3.PreferredWidth = 155 + ColumnsArray[2].ColumnWidthCorrection;
                cell3.FitToContent = false;
                cell3.ColSpan = 1;
                ColumnsArray[2].Paragraphs = cell3.Paragraphs;
                ColumnsArray[2].ColumnWidth = cell3.PreferredWidth;
                ColumnsArray[1].Paragraphs = null;
                return;
            }


            // the rest of row types: arkitekt_anvisning, ror_anvisning, mm_anvisning, etc

            Cell cell4 = new Cell();
            // General rows alternate column and spacer cells: 124, 91, 77, 3, 77, which is 372 in
            // total.
            row.Cells.Add(cell4);
            cell4.Fixed = true;
            ColumnsArray[0].ColumnWidthCorrection = 4;
            cell4.PreferredWidth = 120 + ColumnsArray[0].ColumnWidthCorrection;
            cell4.FitToContent = false;
            cell4.ColSpan = 1;
            ColumnsArray[0].Paragraphs = cell4.Paragraphs;
            ColumnsArray[0].ColumnWidth = cell4.PreferredWidth;

            Cell cell5 = new Cell();
            cell5.Fixed = true;
            cell5.PreferredWidth = 95 - 4;
            cell5.FitToContent = false;
            cell5.ColSpan = 1;
            row.Cells.Add(cell5);

            //column2
            Cell cell6 = new Cell();
            row.Cells.Add(cell6);
            cell6.Fixed = true;
            ColumnsArray[1].ColumnWidthCorrection = 2;
            cell6.PreferredWidth = 75 + ColumnsArray[1].ColumnWidthCorrection;
            cell6.FitToContent = false;
            cell6.ColSpan = 1;
            ColumnsArray[1].Paragraphs = cell6.Paragraphs;
            ColumnsArray[1].ColumnWidth = cell6.PreferredWidth;

            Cell cell7 = new Cell();
            cell7.Fixed = true;
            // The -2 offsets the +2 correction given to column 1's cell.
            cell7.PreferredWidth = 5 - 2;
            cell7.FitToContent = false;
            cell7.ColSpan = 1;
            row.Cells.Add(cell7);


            //column3
            Cell cell8 = new Cell();
            row.Cells.Add(cell8);
            cell8.Fixed = true;
            ColumnsArray[2].ColumnWidthCorrection = 2;
            cell8.PreferredWidth = 75 + ColumnsArray[2].ColumnWidthCorrection;
            cell8.FitToContent = false;
            cell8.ColSpan = 1;
            ColumnsArray[2].Paragraphs = cell8.Paragraphs;
            ColumnsArray[2].ColumnWidth = cell8.PreferredWidth;
        }
    }
}
