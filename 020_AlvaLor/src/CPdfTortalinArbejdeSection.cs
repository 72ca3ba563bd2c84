/*
 * Lays out a section as one full-width outer table whose rows each hold the columns of one entry,
 * and routes content into those rows through CPdfParagraphs column objects. The constructor adds
 * the table to the section and creates one column object per parser column name, none of them with
 * paragraphs yet. Each AddRow call appends a row, creates its cells and repoints the first two
 * column objects at them, so AddRow has to run before anything is written to a column and again
 * for every new row. Which cells are made depends on IsBuildingPart, BuildingPartNo, IsBilag and
 * the level argument.
 */
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout;


namespace AlvaLor
{
    /// <summary>
    /// Tortalin document Arbejdssection (column type)
    /// </summary>
    class CPdfTortalinArbejdeSection : CPdfTortalinSection
    {
        /// <summary>
        /// Outer table that gets one row per AddRow call; the constructor adds it to the section's
        /// paragraphs.
        /// </summary>
        Table columnsTable;


        /// <summary>
        /// create a document section
        /// </summary>
        /// <param name="name"></param>
        internal CPdfTortalinArbejdeSection(string name, CPdfDocument pdfDocument)
            : base(name, pdfDocument)
        {
            // outer table
            columnsTable = new Table();
            columnsTable.ForceWidth = true;
            // Page width minus the left and right margins, so the table spans the text area;
            // ForceWidth holds it at this width.
            columnsTable.PreferredWidth = this.PageSize.Width - this.Margin.Left - this.Margin.Right;
            this.Paragraphs.Add(columnsTable);

            // inner table paragraphs
            CPdfParagraphs pdfParagraphs;
            // One column object per name, in parser order. AddRow addresses only indexes 0 and 1,
            // so at least two names are needed, and AddRow never gives any further columns
            // paragraphs.
            foreach (string colname in this.pdfDocument.parser.ColumnNames)
            {
                pdfParagraphs = new CPdfParagraphs(this, colname, null);
                ColumnsArray.Add(pdfParagraphs);
            }
        }

        /// <summary>
        /// add a row to the arbejdeSection
        /// </summary>
        /// <param name="level"></param>
        internal void AddRow(int level)
        {

            Row row = new Row();
            columnsTable.Rows.Add(row);

            if (this.IsBuildingPart)
            {
                // The left cell is made only for a level 0 heading or for the first building part.
                // Later parts at other levels get no cell for column 0.
                if (level == 0 || this.BuildingPartNo == 1)  // first level (heading) or first building part
                {
                    Cell bratsRowCell = new Cell();
                    row.Cells.Add(bratsRowCell);
                    bratsRowCell.Fixed = true;
                    // Widths in points: the cell is 120 + 4 = 124 wide while ColumnWidth records
                    // the nominal 120. The spacer below subtracts the same 4, giving 126, so the
                    // pair still totals 250.
                    ColumnsArray[0].ColumnWidthCorrection = (double)(new Unit(4, UnitType.Points));
                    bratsRowCell.PreferredWidth = (double)(new Unit(120, UnitType.Points)) + ColumnsArray[0].ColumnWidthCorrection;
                    bratsRowCell.FitToContent = false;
                    bratsRowCell.ColSpan = 1;
                    ColumnsArray[0].Paragraphs = bratsRowCell.Paragraphs;
                    ColumnsArray[0].ColumnWidth = (double)(new Unit(120, UnitType.Points));
                }
                else
                {   // for subsequent building parts don't add the left cell
                    // Column 0 no longer points at a cell from an earlier row.
                    ColumnsArray[0].Paragraphs = null;
                }

                Cell bratsEmptyCell = new Cell();
                bratsEmptyCell.Fixed = true;
                if (level == 0 || this.BuildingPartNo == 1)
                {
                    bratsEmptyCell.PreferredWidth = (double)(new Unit(130, UnitType.Points)) - ColumnsArray[0].ColumnWidthCorrection;
                }
                else
                {
                    // Without a left cell the spacer takes the full 250 points (124 + 126), so the
                    // column 1 cell starts at the same position as in rows that have the left
                    // cell.
                    bratsEmptyCell.PreferredWidth = (double)(new Unit(250, UnitType.Points));
                }
                bratsEmptyCell.FitToContent = false;
                bratsEmptyCell.ColSpan = 1;
                row.Cells.Add(bratsEmptyCell);

                // Column 1 always gets a 124 point cell. Pointing its Paragraphs at this cell
                // sends later column 1 content into the new row.
                Cell komtekstRowCell = new Cell();
                row.Cells.Add(komtekstRowCell);
                komtekstRowCell.Fixed = true;
                ColumnsArray[1].ColumnWidthCorrection = (double)(new Unit(4, UnitType.Points));
                komtekstRowCell.PreferredWidth = (double)(new Unit(120, UnitType.Points)) + ColumnsArray[1].ColumnWidthCorrection;
                komtekstRowCell.FitToContent = false;
                komtekstRowCell.ColSpan = 1;
                ColumnsArray[1].Paragraphs = komtekstRowCell.Paragraphs;
                ColumnsArray[1].ColumnWidth = (double)(new Unit(120, UnitType.Points));
            }
            else if (this.IsBilag)
            {
                // Appendix rows use the same three cells and widths as the default branch: 124,
                // 126 and 124 points, 374 in all.
                Cell bratsRowCell = new Cell();
                row.Cells.Add(bratsRowCell);
                bratsRowCell.Fixed = true;
                ColumnsArray[0].ColumnWidthCorrection = (double)(new Unit(4, UnitType.Points));
                bratsRowCell.PreferredWidth = (double)(new Unit(120, UnitType.Points)) + ColumnsArray[0].ColumnWidthCorrection;
                bratsRowCell.FitToContent = false;
                bratsRowCell.ColSpan = 1;
                ColumnsArray[0].Paragraphs = bratsRowCell.Paragraphs;
                ColumnsArray[0].ColumnWidth = (double)(new Unit(120, UnitType.Points));

                Cell bratsEmptyCell = new Cell();
                bratsEmptyCell.Fixed = true;
                bratsEmptyCell.PreferredWidth = (double)(new Unit(130, UnitType.Points)) - ColumnsArray[0].ColumnWidthCorrection;
                bratsEmptyCell.FitToContent = false;
                bratsEmptyCell.ColSpan = 1;
                row.Cells.Add(bratsEmptyCell);

                Cell komtekstRowCell = new Cell();
                row.Cells.Add(komtekstRowCell);
                komtekstRowCell.Fixed = true;
                ColumnsArray[1].ColumnWidthCorrection = (double)(new Unit(4, UnitType.Points));
                komtekstRowCell.PreferredWidth = (double)(new Unit(120, UnitType.Points)) + ColumnsArray[1].ColumnWidthCorrection;
                komtekstRowCell.FitToContent = false;
                komtekstRowCell.ColSpan = 1;
                ColumnsArray[1].Paragraphs = komtekstRowCell.Paragraphs;
                ColumnsArray[1].ColumnWidth = (double)(new Unit(120, UnitType.Points));
            }
            else
            {
                // Ordinary rows: left cell, spacer, then the column 1 cell, added to the row in
                // that order.
                Cell arbejdRowCell = new Cell();
                row.Cells.Add(arbejdRowCell);
                arbejdRowCell.Fixed = true;
                ColumnsArray[0].ColumnWidthCorrection = (double)(new Unit(4, UnitType.Points));
                arbejdRowCell.PreferredWidth = (double)(new Unit(120, UnitType.Points)) + ColumnsArray[0].ColumnWidthCorrection;
                arbejdRowCell.FitToContent = false;
                arbejdRowCell.ColSpan = 1;
                ColumnsArray[0].Paragraphs = arbejdRowCell.Paragraphs;
                ColumnsArray[0].ColumnWidth = (double)(new Unit(120, UnitType.Points));

                Cell arbejdEmptyCell = new Cell();
                arbejdEmptyCell.Fixed = true;
                arbejdEmptyCell.PreferredWidth = (double)(new Unit(130, UnitType.Points)) - ColumnsArray[0].ColumnWidthCorrection;
                arbejdEmptyCell.FitToContent = false;
                arbejdEmptyCell.ColSpan = 1;
                row.Cells.Add(arbejdEmptyCell);

                Cell komRowCell = new Cell();
                row.Cells.Add(komRowCell);
                komRowCell.Fixed = true;
                ColumnsArray[1].ColumnWidthCorrection = (double)(new Unit(4, UnitType.Points));
                komRowCell.PreferredWidth = (double)(new Unit(120, UnitType.Points)) + ColumnsArray[1].ColumnWidthCorrection;
                komRowCell.FitToContent = false;
                komRowCell.ColSpan = 1;
                ColumnsArray[1].Paragraphs = komRowCell.Paragraphs;
                ColumnsArray[1].ColumnWidth = (double)(new Unit(120, UnitType.Points));
            }
        }
    }
}
