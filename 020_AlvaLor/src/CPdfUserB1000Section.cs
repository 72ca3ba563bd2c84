/*
 * Defines a page section that lays out its body as a table of rows, with a fixed header and footer
 * taken from the document layout settings. The constructor sets the page-break and page-number
 * rules and builds the layout via SetSectionLayout. It may add a revision data table, and then
 * adds the empty column table and two column paragraph collections: index 0 unnamed and index 1
 * named after the parser's single column. AddRow or AddSingleColumnRow then point those
 * collections at a new row's cells, so content written through them fills the latest row.
 * AddSpacingAfter and the named-column lookups work against that arrangement.
 */
using System;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Shapes;
using TallComponents.PDF.Layout.Pens;
using TallComponents.PDF.Layout.Colors;

namespace AlvaLor
{
    class CPdfUserB1000Section : CPdfSection
    {
        /// <summary>
        /// Holds the body rows. Each AddRow or AddSingleColumnRow call appends one row, and
        /// AddSpacingAfter inspects the last two.
        /// </summary>
        Table columnsTable = null;

        /// <summary>
        /// Starts empty and is changed only through RevisionDate.
        /// </summary>
        string revisionDate = "";

        internal CPdfUserB1000Section(string name, CPdfDocument pdfDocument, int level)
            : base(name, pdfDocument)
        {
            if (!FirstSection)
            {
                // Sections after the first start on a new page unless the owning document is a
                // CPdfUserBuildingpart.
                StartOnNewPage = !(pdfDocument is CPdfUserBuildingpart);

                if (!pdfDocument.parser.ChapterizedPageNumbering)
                {
                    // Without chapterized numbering, each later section restarts its page count at
                    // 1.
                    RestartPageNumber = 1;
                }
            }

            // SetSectionLayout is virtual, so an override in a derived class runs here, before
            // that class's constructor body.
            SetSectionLayout();

            // The revision data table goes only to non-first, non-IsBilag sections without
            // chapterized numbering, and at level 0 only when the section is not a building part.
            // It is added before columnsTable, so it appears above the body.
            if (!FirstSection && !pdfDocument.parser.ChapterizedPageNumbering && (level != 0 || !IsBuildingPart))
            {
                if (IsBilag == false)
                {
                    Paragraphs.Add(CPdfUserB1000Toc.CreateRevisionDataTable(this, pdfDocument));
                }
            }

            columnsTable = new Table();
            columnsTable.ForceWidth = true;
            columnsTable.PreferredWidth = PageSize.Width - Margin.Left - Margin.Right;
            Paragraphs.Add(columnsTable);

            // Exactly one column name is required; any other count, including zero, throws.
            if (this.pdfDocument.parser.ColumnNames.Count != 1)
                throw new Exception("Too many columns");

            // Index 0 is an unnamed column and index 1 carries the column name.
            // GetNamedColumnParagraph and AddSpacingAfter depend on this order.
            CPdfParagraphs onlyOneColumn = new CPdfParagraphs(this, "", null);
            ColumnsArray.Add(onlyOneColumn);

            CPdfParagraphs ordinaryColumn = new CPdfParagraphs(this, this.pdfDocument.parser.ColumnNames[0], null);
            ColumnsArray.Add(ordinaryColumn);
        }

        /// <summary>
        /// Adds a row with one cell spanning both table columns at full width and points column 0
        /// at it. Column 1 is left as it was.
        /// </summary>
        internal void AddSingleColumnRow()
        {
            Row row = new Row();
            columnsTable.Rows.Add(row);

            Cell cell1 = new Cell();
            row.Cells.Add(cell1);
            cell1.Fixed = true;
            cell1.FitToContent = false;
            cell1.ColSpan = 2;

            ColumnsArray[0].Paragraphs = cell1.Paragraphs;
            ColumnsArray[0].ColumnWidth = columnsTable.PreferredWidth;
            cell1.PreferredWidth = ColumnsArray[0].ColumnWidth;
        }

        /// <summary>
        /// Adds a two-cell row in which column 0 gets a fixed 25 mm cell and column 1 gets the rest
        /// of the table width. For example, if the table is 500 wide and the 25 mm value converts
        /// to 71, column 1 gets 429.
        /// </summary>
        internal void AddRow()
        {
            Row row = new Row();
            columnsTable.Rows.Add(row);

            Cell cell1 = new Cell();
            row.Cells.Add(cell1);
            cell1.Fixed = true;
            cell1.FitToContent = false;
            cell1.ColSpan = 1;

            ColumnsArray[0].Paragraphs = cell1.Paragraphs;
            ColumnsArray[0].ColumnWidth = (double)new Unit(25, UnitType.Millimeter);
            cell1.PreferredWidth = ColumnsArray[0].ColumnWidth;

            Cell cell2 = new Cell();
            row.Cells.Add(cell2);
            cell2.Fixed = true;
            cell2.FitToContent = false;
            cell2.ColSpan = 1;

            ColumnsArray[1].Paragraphs = cell2.Paragraphs;
            ColumnsArray[1].ColumnWidth = columnsTable.PreferredWidth - ColumnsArray[0].ColumnWidth;
            cell2.PreferredWidth = ColumnsArray[1].ColumnWidth;
        }

        /// <summary>
        /// Sets section spacing after the last body paragraph. When CanAddSpacingAfter is false for
        /// column 1, the spacing goes to the last paragraph of the previous row's second cell
        /// instead.
        /// </summary>
        internal override void AddSpacingAfter()
        {
            if (CanAddSpacingAfter(ColumnsArray[1]))
                ColumnsArray[1].Paragraphs[ColumnsArray[1].Paragraphs.Count - 1].SpacingAfter = pdfDocument.layout.Document.SectionSpacing_points;
            else if (columnsTable.Rows.Count > 1
                    && columnsTable.Rows[columnsTable.Rows.Count - 2].Cells != null
                    && columnsTable.Rows[columnsTable.Rows.Count - 2].Cells.Count > 1
                    && columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[1].Paragraphs != null)
            {
                // The checks above skip a table with a single row and a previous row with only one
                // cell, such as a row from AddSingleColumnRow. An empty cell is skipped here.
                int n = columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[1].Paragraphs.Count;
                if (n > 0)
                    columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[1].Paragraphs[n - 1].SpacingAfter = pdfDocument.layout.Document.SectionSpacing_points;
            }
        }

        /// <summary>
        /// Maps a column name to a ColumnsArray index: the parser's index plus 1, or plus 0 for
        /// IsBilag sections. If the parser returns 0 for the single column, a normal section gets
        /// index 1 and an IsBilag section gets index 0.
        /// </summary>
        internal override CPdfParagraphs GetNamedColumnParagraph(string columnType)
        {
            try
            {
                int f = 1;
                if (IsBilag)
                    f = 0;

                return GetColumnParagraph(pdfDocument.parser.GetColumnIdx(columnType) + f);
            }
            catch (Exception ex)
            {
                // If the lookup throws, it is repeated with offset 1 regardless of IsBilag. An
                // exception from this second call propagates to the caller.
                string dummy = ex.Message;
                return GetColumnParagraph(pdfDocument.parser.GetColumnIdx(columnType) + 1);
            }
        }

        /// <summary>
        /// Uses the same offset as GetNamedColumnParagraph but has no fallback.
        /// </summary>
        internal override bool NamedColumnExists(string columnType)
        {
            int f = 1;
            if (IsBilag)
                f = 0;

            return ColumnExists(pdfDocument.parser.GetColumnIdx(columnType) + f);
        }

        internal string RevisionDate
        {
            get { return revisionDate; }
            set { revisionDate = value; }
        }

        /// <summary>
        /// Builds the page geometry, the header and the footer. It is called from the constructor
        /// before any body content is added.
        /// </summary>
        internal virtual void SetSectionLayout()
        {
            PageSize = pdfDocument.layout.Document.PageSize;
            Margin.Left = pdfDocument.layout.Document.Margin.Left_mm;
            Margin.Right = pdfDocument.layout.Document.Margin.Right_mm;
            Margin.Top = pdfDocument.layout.Document.Margin.Top_mm;
            Margin.Bottom = pdfDocument.layout.Document.Margin.Bottom_mm;

            // The header width equals the content width, so the header table lines up with the
            // body table.
            Header header = new TallComponents.PDF.Layout.Header();
            header.Width = PageSize.Width - Margin.Left - Margin.Right;
            header.Height = pdfDocument.layout.Document.Header.Height;
            header.TopMargin = pdfDocument.layout.Document.Header.TopMargin;

            // The header table forms a five-column grid, with each row's ColSpan values adding up
            // to 5 (1+4, 5, 2+1+1+1, 5).
            Table headerTable = new Table();
            headerTable.PreferredWidth = header.Width;
            headerTable.ForceWidth = true;

            Row row1 = new Row();

            Cell cell15 = new Cell();
            // Row 1 splits the width in half: left-aligned bold text on the left and right-aligned
            // bold text on the right.
            cell15.PreferredWidth = header.Width / 2;
            cell15.Fixed = true;
            cell15.ColSpan = 1;

            TextParagraph par12 = new TextParagraph();
            par12.HorizontalAlignment = HorizontalAlignment.Left;
            Fragment frag12 = new Fragment();
            frag12.Bold = true;
            frag12.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
            frag12.Font = pdfDocument.layout.Document.DefaultBoldFont;
            frag12.Text = pdfDocument.parser.stamdata.Brugerstamdata.Bygherre;
            par12.Fragments.Add(frag12);

            cell15.Paragraphs.Add(par12);

            row1.Cells.Add(cell15);

            Cell cell16 = new Cell();
            cell16.PreferredWidth = header.Width / 2;
            cell16.Fixed = true;
            cell16.ColSpan = 4;

            TextParagraph par16 = new TextParagraph();
            par16.HorizontalAlignment = HorizontalAlignment.Right;
            Fragment frag16 = new Fragment();
            frag16.Bold = true;
            frag16.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
            frag16.Font = pdfDocument.layout.Document.DefaultBoldFont;
            frag16.Text = pdfDocument.parser.stamdata.Brugerstamdata.Byggesag;
            par16.Fragments.Add(frag16);

            cell16.Paragraphs.Add(par16);

            row1.Cells.Add(cell16);

            headerTable.Rows.Add(row1);

            Row row2 = new Row();

            Cell cell21 = new Cell();
            cell21.PreferredWidth = header.Width;
            cell21.Fixed = true;
            cell21.ColSpan = 5;

            Drawing line21 = new Drawing();
            line21.Width = header.Width;
            line21.Height = 3;

            LineShape shape1 = new LineShape(0, 0, header.Width, 0);
            // The pen width comes from the layout but is capped at 3, which is the height of the
            // drawing that holds the line.
            shape1.Pen = new Pen(RgbColor.Black, Math.Min(pdfDocument.layout.Document.Header.LineWidth, 3));
            line21.Shapes.Add(shape1);
            cell21.Paragraphs.Add(line21);

            row2.Cells.Add(cell21);

            headerTable.Rows.Add(row2);

            Row row3 = new Row();

            Cell cell31 = new Cell();
            // Row 3 widths are 0.6875, 0.125, 0.03125 and 0.15625 of the header width, summing to
            // exactly 1. On a 480-point header that gives 330, 60, 15 and 75 points.
            cell31.PreferredWidth = 0.6875 * header.Width;
            cell31.Fixed = true;
            cell31.ColSpan = 2;

            TextParagraph par31 = new TextParagraph();
            par31.HorizontalAlignment = HorizontalAlignment.Left;
            par31.SpacingBefore = 3;
            par31.SpacingAfter = 3;

            Fragment frag31 = new Fragment();
            frag31.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag31.Font = pdfDocument.layout.Document.DefaultFont;
            frag31.Text = pdfDocument.parser.stamdata.Brugerstamdata.Entreprise;
            par31.Fragments.Add(frag31);

            // Each text fragment is followed by a line break, so every item sits on its own line
            // within the cell.
            LineBreakFragment frag32a = new LineBreakFragment();
            par31.Fragments.Add(frag32a);

            Fragment frag32 = new Fragment();
            frag32.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag32.Font = pdfDocument.layout.Document.DefaultFont;
            frag32.Text = pdfDocument.parser.stamdata.Beskrivelsestitel;
            par31.Fragments.Add(frag32);

            LineBreakFragment frag33a = new LineBreakFragment();
            par31.Fragments.Add(frag33a);

            Fragment frag33 = new Fragment();
            frag33.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag33.Font = pdfDocument.layout.Document.DefaultFont;
            frag33.Text = "Indholdsfortegnelse";
            par31.Fragments.Add(frag33);

            LineBreakFragment frag34a = new LineBreakFragment();
            par31.Fragments.Add(frag34a);

            Fragment frag34 = new Fragment();
            frag34.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag34.Font = pdfDocument.layout.Document.DefaultFont;
            // An empty fragment with preserved white space, followed by a line break, keeps a
            // fourth line in this cell.
            frag34.Text = "";
            frag34.PreserveWhiteSpace = true;
            par31.Fragments.Add(frag34);

            LineBreakFragment frag35a = new LineBreakFragment();
            par31.Fragments.Add(frag35a);

            cell31.Paragraphs.Add(par31);

            row3.Cells.Add(cell31);

            Cell cell32 = new Cell();
            cell32.PreferredWidth = 0.125 * header.Width;
            cell32.Fixed = true;
            cell32.ColSpan = 1;

            // Cells 2 to 4 each hold three lines, so labels, separators and values line up line by
            // line across the cells.
            TextParagraph par32 = new TextParagraph();
            par32.HorizontalAlignment = HorizontalAlignment.Left;
            par32.SpacingBefore = 3;
            par32.SpacingAfter = 3;

            Fragment frag36 = new Fragment();
            frag36.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag36.Font = pdfDocument.layout.Document.DefaultFont;
            frag36.HasContextFields = true;
            frag36.Text = "Dato";
            par32.Fragments.Add(frag36);

            LineBreakFragment frag37a = new LineBreakFragment();
            par32.Fragments.Add(frag37a);

            Fragment frag37 = new Fragment();
            frag37.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag37.Font = pdfDocument.layout.Document.DefaultFont;
            frag37.PreserveWhiteSpace = true;
            frag37.Text = "Rev.dato";
            par32.Fragments.Add(frag37);

            LineBreakFragment frag38a = new LineBreakFragment();
            par32.Fragments.Add(frag38a);

            Fragment frag38 = new Fragment();
            frag38.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag38.Font = pdfDocument.layout.Document.DefaultFont;
            frag38.HasContextFields = true;
            frag38.Text = "Side";
            par32.Fragments.Add(frag38);

            LineBreakFragment frag39a = new LineBreakFragment();
            par32.Fragments.Add(frag39a);

            cell32.Paragraphs.Add(par32);

            row3.Cells.Add(cell32);

            Cell cell33 = new Cell();
            cell33.PreferredWidth = 0.03125 * header.Width;
            cell33.Fixed = true;
            cell33.ColSpan = 1;

            TextParagraph par33 = new TextParagraph();
            par33.HorizontalAlignment = HorizontalAlignment.Left;
            par33.SpacingBefore = 3;
            par33.SpacingAfter = 3;

            Fragment frag40 = new Fragment();
            frag40.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag40.Font = pdfDocument.layout.Document.DefaultFont;
            frag40.HasContextFields = true;
            frag40.Text = ":";
            par33.Fragments.Add(frag40);

            LineBreakFragment frag41a = new LineBreakFragment();
            par33.Fragments.Add(frag41a);

            Fragment frag41 = new Fragment();
            frag41.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag41.Font = pdfDocument.layout.Document.DefaultFont;
            frag41.PreserveWhiteSpace = true;
            frag41.Text = ":";
            par33.Fragments.Add(frag41);

            LineBreakFragment frag42a = new LineBreakFragment();
            par33.Fragments.Add(frag42a);

            Fragment frag42 = new Fragment();
            frag42.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag42.Font = pdfDocument.layout.Document.DefaultFont;
            frag42.HasContextFields = true;
            frag42.Text = ":";
            par33.Fragments.Add(frag42);

            LineBreakFragment frag43a = new LineBreakFragment();
            par33.Fragments.Add(frag43a);

            cell33.Paragraphs.Add(par33);

            row3.Cells.Add(cell33);

            Cell cell34 = new Cell();
            cell34.PreferredWidth = 0.15625 * header.Width;
            cell34.Fixed = true;
            cell34.ColSpan = 1;

            TextParagraph par34 = new TextParagraph();
            par34.HorizontalAlignment = HorizontalAlignment.Right;
            par34.SpacingBefore = 3;
            par34.SpacingAfter = 3;

            Fragment frag44 = new Fragment();
            frag44.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag44.Font = pdfDocument.layout.Document.DefaultFont;
            frag44.HasContextFields = true;
            frag44.Text = pdfDocument.parser.stamdata.Brugerstamdata.Udgivelsesdato;
            par34.Fragments.Add(frag44);

            LineBreakFragment frag45a = new LineBreakFragment();
            par34.Fragments.Add(frag45a);

            Fragment frag45 = new Fragment();
            frag45.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag45.Font = pdfDocument.layout.Document.DefaultFont;
            frag45.PreserveWhiteSpace = true;
            // The revision id and revision date share one line, joined by a space.
            frag45.Text = pdfDocument.parser.stamdata.Brugerstamdata.Revisionsid + " " + pdfDocument.parser.stamdata.Brugerstamdata.Revisionsdato;
            par34.Fragments.Add(frag45);

            LineBreakFragment frag46a = new LineBreakFragment();
            par34.Fragments.Add(frag46a);

            Fragment frag46 = new Fragment();
            frag46.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            frag46.Font = pdfDocument.layout.Document.DefaultFont;
            frag46.HasContextFields = true;
            // The page field pattern depends on ChapterizedPageNumbering, the same flag the
            // constructor uses to decide whether page numbers restart per section.
            if (pdfDocument.parser.ChapterizedPageNumbering)
                frag46.Text = "#p/#P";
            else
                frag46.Text = "#p/#Q";
            par34.Fragments.Add(frag46);

            LineBreakFragment frag47a = new LineBreakFragment();
            par34.Fragments.Add(frag47a);

            cell34.Paragraphs.Add(par34);

            row3.Cells.Add(cell34);

            headerTable.Rows.Add(row3);

            Row row4 = new Row();

            Cell cell41 = new Cell();
            cell41.PreferredWidth = header.Width;
            cell41.Fixed = true;
            cell41.ColSpan = 5;

            Drawing line41 = new Drawing();
            line41.Width = header.Width;
            line41.Height = 3;

            // A second rule, built like the one in row 2, closes the header below the info rows.
            LineShape shape2 = new LineShape(0, 0, header.Width, 0);
            shape2.Pen = new Pen(RgbColor.Black, Math.Min(pdfDocument.layout.Document.Header.LineWidth, 3));
            line41.Shapes.Add(shape2);
            cell41.Paragraphs.Add(line41);

            row4.Cells.Add(cell41);

            headerTable.Rows.Add(row4);

            header.Paragraphs.Add(headerTable);

            // One header instance serves both odd and even pages, so any change to it shows on
            // both.
            this.OddHeader = header;
            this.EvenHeader = header;

            Footer footer = new Footer();
            footer.Width = PageSize.Width - Margin.Left - Margin.Right;
            footer.Height = pdfDocument.layout.Document.Footer.Height_mm;
            if (pdfDocument.layout.Document.Footer.CompanyLogo != null)
            {
                // The logo comes from the document layout and is resized in place to the footer
                // height. Each section built this way adds that same instance to its footer.
                pdfDocument.layout.Document.Footer.CompanyLogo.Height = footer.Height;
                footer.Paragraphs.Add(pdfDocument.layout.Document.Footer.CompanyLogo);
            }

            // As with the header, odd and even pages share one footer instance.
            OddFooter = footer;
            EvenFooter = footer;
        }
    }
}
