using System;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Actions;

namespace AlvaLor
{
    class CPdfTortalinVejlBasisSection : CPdfTortalinSection
    {
        Table columnsTable;

        /// <summary>
        /// Creates one full-width table for the section's rows and one column object per parser
        /// column. Each column has no paragraph target until AddRow connects it to a cell.
        /// </summary>
        internal CPdfTortalinVejlBasisSection(string name, CPdfDocument pdfDocument)
            : base(name, pdfDocument)
        {

            columnsTable = new Table();
            columnsTable.ForceWidth = true;
            columnsTable.PreferredWidth = PageSize.Width - Margin.Left - Margin.Right;
            Paragraphs.Add(columnsTable);

            foreach (string name1 in this.pdfDocument.parser.ColumnNames)
            {
                CPdfParagraphs paraCol = new CPdfParagraphs(this, name1, null);
                ColumnsArray.Add(paraCol);
            }
        }

        /// <summary>
        /// Adds a table row and points the column objects at its cells, so the text that follows
        /// goes into this row. The level argument is not used.
        /// </summary>
        internal void AddRow(int level)
        {
            Row row = new Row();
            columnsTable.Rows.Add(row);

            if ((IsBuildingPart || IsBilag) && pdfDocument.parser.ColumnNames.Contains("basistekst"))
            {
                int actColId = pdfDocument.parser.GetColumnIdx("basistekst");
                // This assumes exactly two columns: it picks the index that is not the basistekst
                // column.
                int otherColId = (actColId + 1) % 2;
                Cell cell1 = new Cell();
                row.Cells.Add(cell1);
                cell1.Fixed = true;
                cell1.FitToContent = false;
                cell1.ColSpan = 1;

                ColumnsArray[otherColId].Paragraphs = cell1.Paragraphs;
                ColumnsArray[otherColId].ColumnWidthCorrection = new Unit(4, UnitType.Millimeter); // Marge mellem afsnit i bygningsdel eller bilag, i 4 mm - svarer til en spalte i spalten
                // The column width is 120 mm plus the basistekst column's width, so it spans both
                // columns.
                ColumnsArray[otherColId].ColumnWidth = new Unit(120, UnitType.Millimeter) + ColumnsArray[actColId].ColumnWidth; // I disse to dokumenttyper er der ikke kun en 120 mm kolonne til vejlednings teksten, den fylder helt til højre og der er plads til begge kolonner

                cell1.PreferredWidth = ColumnsArray[otherColId].ColumnWidth;

                // The basistekst column gets no cell in this layout; writers must expect its
                // Paragraphs to be null.
                ColumnsArray[actColId].Paragraphs = null;
            }
            else
            {
                Cell cell1 = new Cell();
                row.Cells.Add(cell1);
                cell1.Fixed = true;

                ColumnsArray[0].ColumnWidthCorrection = new Unit(4, UnitType.Millimeter); // Marge mellem afsnit i bygningsdel eller bilag, i 4 mm - svarer til en spalte i spalten
                cell1.PreferredWidth = new Unit(120, UnitType.Millimeter);
                cell1.FitToContent = false;
                cell1.ColSpan = 1;
                ColumnsArray[0].Paragraphs = cell1.Paragraphs;
                ColumnsArray[0].ColumnWidth = new Unit(120, UnitType.Millimeter);

                Cell dummyCell = new Cell();
                dummyCell.Fixed = true;
                // This spacer puts the second column 130 mm to the right of the start of the
                // first, counting the first column's 4 mm correction.
                dummyCell.PreferredWidth = new Unit(130, UnitType.Millimeter) - ColumnsArray[0].ColumnWidthCorrection; // 10 mm til højre for alm. tekst - 4 til spalte-spalte margin
                dummyCell.FitToContent = false;
                dummyCell.ColSpan = 1;
                row.Cells.Add(dummyCell);

                Cell cell0 = new Cell();
                row.Cells.Add(cell0);
                cell0.Fixed = true;
                ColumnsArray[1].ColumnWidthCorrection = new Unit(4, UnitType.Millimeter); // Marge mellem afsnit i bygningsdel eller bilag, i 4 mm - svarer til en spalte i spalten
                cell0.PreferredWidth = new Unit(120, UnitType.Millimeter) + ColumnsArray[1].ColumnWidthCorrection;
                cell0.FitToContent = false;
                cell0.ColSpan = 1;
                ColumnsArray[1].Paragraphs = cell0.Paragraphs;
                ColumnsArray[1].ColumnWidth = new Unit(120, UnitType.Millimeter);
            }
        }
    }
}
