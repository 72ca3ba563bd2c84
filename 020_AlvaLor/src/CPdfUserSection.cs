/*
 * Sets up a plain page section: page breaks, page-number restarts, one column object per parser
 * column name, and the header and footer. The constructor handles the new-page and numbering
 * settings and adds columns that all write into the section's own Paragraphs. It then calls the
 * virtual SetSectionLayout, which copies page size and margins from the layout settings. That
 * method builds the header as a four-column table: client and case names, a rule line, a title
 * block with date, revision and page labels and values, and a closing rule. The footer holds only
 * the company logo, when one is set. Header text changes with ChapterizedPageNumbering and with
 * whether the section is named Indholdsfortegnelse.
 */
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Colors;

namespace AlvaLor
{
    class CPdfUserSection : CPdfSection
    {
        // ==========================================================================
        // CREATE SECTION
        // ==========================================================================
        internal CPdfUserSection(string name, CPdfDocument pdfDocument)
            : base(name, pdfDocument)
        {
            // every new section except the first one starts on a new page
            if (!FirstSection)
            {
                StartOnNewPage = true;

                // restart numbering on each section page except when numbering in continuation from TOC
                if (!pdfDocument.parser.ChapterizedPageNumbering)
                    RestartPageNumber = 1;
            }

            // Create columns. By default, there is just one column.
            CPdfParagraphs columnParagraph;

            foreach (string columnName in pdfDocument.parser.ColumnNames)
            {
                // Every column gets the same section Paragraphs list, so all columns write into
                // one shared flow.
                columnParagraph = new CPdfParagraphs(this, columnName, Paragraphs);
                // The width is taken from the layout settings, since SetSectionLayout assigns
                // PageSize and Margin only at the end of this constructor.
                columnParagraph.ColumnWidth = pdfDocument.layout.Document.PageSize.Width - pdfDocument.layout.Document.Margin.Left_mm - pdfDocument.layout.Document.Margin.Right_mm;
                ColumnsArray.Add(columnParagraph);
            }

            // make sections header and footer
            SetSectionLayout();
        }
        // ==========================================================================
        // SET SECTION LAYOUT
        // ==========================================================================
         internal virtual void SetSectionLayout()
        {
            // Page size and margins must be set first, because the header and footer widths below
            // are computed from them.
            PageSize = pdfDocument.layout.Document.PageSize;

            // standard margins
            Margin.Left = pdfDocument.layout.Document.Margin.Left_mm;
            Margin.Right = pdfDocument.layout.Document.Margin.Right_mm;

            Margin.Top = pdfDocument.layout.Document.Margin.Top_mm;
            Margin.Bottom = pdfDocument.layout.Document.Margin.Bottom_mm;


            // -----------------------------------------------------------------
            // define HEADER for odd pages
            // -----------------------------------------------------------------
            Header h = new Header();
            // The header width equals the text width between the margins, and every header cell
            // width derives from it.
            h.Width = PageSize.Width - Margin.Left - Margin.Right;
            h.Height = pdfDocument.layout.Document.Header.Height;
            h.TopMargin = pdfDocument.layout.Document.Header.TopMargin;

            TallComponents.PDF.Layout.Paragraphs.Table table = new TallComponents.PDF.Layout.Paragraphs.Table();
            table.PreferredWidth = h.Width;
            table.ForceWidth = true;

            TallComponents.PDF.Layout.Paragraphs.Row Row = new TallComponents.PDF.Layout.Paragraphs.Row();
            // The two header text cells split the width by weight. Example: weights 1 and 3 on a
            // width of 160 give 40 and 120. If both weights are 0, the division yields NaN widths.
            double textWeightSum = pdfDocument.layout.Document.Header.LeftTextWeight + pdfDocument.layout.Document.Header.RightTextWeight;

            TallComponents.PDF.Layout.Paragraphs.Cell Cell = new TallComponents.PDF.Layout.Paragraphs.Cell();
            Cell.PreferredWidth = h.Width * pdfDocument.layout.Document.Header.LeftTextWeight / textWeightSum;
            Cell.Fixed = true;
            Cell.ColSpan = 1;

            TextParagraph FragmentParagraph = new TextParagraph();
            FragmentParagraph.HorizontalAlignment = HorizontalAlignment.Left;

            Fragment fragment = new Fragment();
            fragment.Bold = true;
            fragment.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
            fragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment.Text = pdfDocument.parser.stamdata.Brugerstamdata.Bygherre;
            FragmentParagraph.Fragments.Add(fragment);

            Cell.Paragraphs.Add(FragmentParagraph);
            Row.Cells.Add(Cell);

            TallComponents.PDF.Layout.Paragraphs.Cell Cell2 = new TallComponents.PDF.Layout.Paragraphs.Cell();
            Cell2.PreferredWidth = h.Width * pdfDocument.layout.Document.Header.RightTextWeight / textWeightSum;
            Cell2.Fixed = true;
            // Spanning 3 grid columns, plus 1 for the left cell, makes this row span the same four
            // grid columns as the rows below.
            Cell2.ColSpan = 3;

            TextParagraph FragmentParagraph2 = new TextParagraph();
            FragmentParagraph2.HorizontalAlignment = HorizontalAlignment.Right;

            Fragment fragment2 = new Fragment();
            fragment2.Bold = true;
            fragment2.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
            fragment2.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment2.Text = pdfDocument.parser.stamdata.Brugerstamdata.Byggesag;
            FragmentParagraph2.Fragments.Add(fragment2);

            Cell2.Paragraphs.Add(FragmentParagraph2);
            Row.Cells.Add(Cell2);

            table.Rows.Add(Row);


            // ----------------------------------

            TallComponents.PDF.Layout.Paragraphs.Row Row2 = new TallComponents.PDF.Layout.Paragraphs.Row();

            TallComponents.PDF.Layout.Paragraphs.Cell Cell3 = new TallComponents.PDF.Layout.Paragraphs.Cell();
            Cell3.PreferredWidth = h.Width;
            Cell3.Fixed = true;
            // Spans all four grid columns so the rule runs the full header width.
            Cell3.ColSpan = 4;

            TallComponents.PDF.Layout.Paragraphs.Drawing drawing = new TallComponents.PDF.Layout.Paragraphs.Drawing();
            drawing.Width = h.Width;
            // The drawing is exactly as tall as the pen is thick, so the line drawn at y = 0 fills
            // it.
            drawing.Height = pdfDocument.layout.Document.Header.LineWidth;

            TallComponents.PDF.Layout.Shapes.LineShape line = new TallComponents.PDF.Layout.Shapes.LineShape(0, 0, h.Width, 0);
            line.Pen = new TallComponents.PDF.Layout.Pens.Pen(RgbColor.Black, drawing.Height);
            drawing.Shapes.Add(line);
            Cell3.Paragraphs.Add(drawing);
            Row2.Cells.Add(Cell3);
            table.Rows.Add(Row2);

            // ----------------------------------
            TallComponents.PDF.Layout.Paragraphs.Row Row3 = new TallComponents.PDF.Layout.Paragraphs.Row();

            TallComponents.PDF.Layout.Paragraphs.Cell Cell4 = new TallComponents.PDF.Layout.Paragraphs.Cell();
            // The three fractions add up to 1 (0.65625 + 0.1875 + 0.15625). Example: a width of
            // 160 gives 105, 30 and 25.
            Cell4.PreferredWidth = 0.65625 * h.Width;
            Cell4.Fixed = true;
            // ColSpan 2 + 1 + 1 keeps this row at four grid columns.
            Cell4.ColSpan = 2;

            TextParagraph FragmentParagraph4 = new TextParagraph();
            FragmentParagraph4.HorizontalAlignment = HorizontalAlignment.Left;

            LineBreakFragment lineBreak = new LineBreakFragment();
            // All three cells of this row start with a line break, so their text lines stay level
            // with each other.
            FragmentParagraph4.Fragments.Add(lineBreak);

            Fragment fragment4 = new Fragment();
            fragment4.Bold = true;
            fragment4.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment4.Font = pdfDocument.layout.Document.DefaultBoldFont;
            // Title line built from a fixed prefix and the description title from the parser's
            // stamdata.
            fragment4.Text = "Arbejdsbeskrivelse – " + pdfDocument.parser.stamdata.Beskrivelsestitel;
            FragmentParagraph4.Fragments.Add(fragment4);

            LineBreakFragment lineBreak2 = new LineBreakFragment();
            FragmentParagraph4.Fragments.Add(lineBreak2);

            Fragment fragment5 = new Fragment();
            fragment5.Bold = true;
            fragment5.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment5.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment5.Text = "Indholdsfortegnelse";
            FragmentParagraph4.Fragments.Add(fragment5);

            LineBreakFragment lineBreak3 = new LineBreakFragment();
            FragmentParagraph4.Fragments.Add(lineBreak3);

            Fragment fragment6 = new Fragment();
            fragment6.Bold = true;
            fragment6.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment6.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment6.Text = "";
            FragmentParagraph4.Fragments.Add(fragment6);

            LineBreakFragment lineBreak4 = new LineBreakFragment();
            FragmentParagraph4.Fragments.Add(lineBreak4);

            Cell4.Paragraphs.Add(FragmentParagraph4);
            Row3.Cells.Add(Cell4);

            // ------

            TallComponents.PDF.Layout.Paragraphs.Cell Cell5 = new TallComponents.PDF.Layout.Paragraphs.Cell();
            Cell5.PreferredWidth = 0.1875 * h.Width;
            Cell5.Fixed = true;
            Cell5.ColSpan = 1;

            TextParagraph FragmentParagraph5 = new TextParagraph();
            FragmentParagraph5.HorizontalAlignment = HorizontalAlignment.Left;

            LineBreakFragment lineBreak5 = new LineBreakFragment();
            FragmentParagraph5.Fragments.Add(lineBreak5);

            Fragment fragment8 = new Fragment();
            fragment8.Bold = true;
            fragment8.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment8.Font = pdfDocument.layout.Document.DefaultBoldFont;
            // HasContextFields tells the layout engine that this text may hold context fields to
            // evaluate.
            fragment8.HasContextFields = true;
            fragment8.Text = "Dato\t: ";
            FragmentParagraph5.Fragments.Add(fragment8);

            LineBreakFragment lineBreak6 = new LineBreakFragment();
            FragmentParagraph5.Fragments.Add(lineBreak6);

            Fragment fragment9 = new Fragment();
            fragment9.Bold = true;
            fragment9.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment9.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment9.PreserveWhiteSpace = true;
            fragment9.Text = "Rev.dato : ";
            FragmentParagraph5.Fragments.Add(fragment9);

            LineBreakFragment lineBreak7 = new LineBreakFragment();
            FragmentParagraph5.Fragments.Add(lineBreak7);

            Fragment fragment10 = new Fragment();
            fragment10.Bold = true;
            fragment10.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment10.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment10.HasContextFields = true;
            // The third label reads "Kapitel" without chapterized numbering and "Side" with it. It
            // pairs with the third value line in Cell6.
            fragment10.Text = !pdfDocument.parser.ChapterizedPageNumbering ? "Kapitel : " : "Side : ";
            FragmentParagraph5.Fragments.Add(fragment10);

            LineBreakFragment lineBreak8 = new LineBreakFragment();
            FragmentParagraph5.Fragments.Add(lineBreak8);

            // The extra "Side" label exists only without chapterized numbering and pairs with
            // fragment14 in Cell6.
            if (!pdfDocument.parser.ChapterizedPageNumbering)
            {
                Fragment fragment7 = new Fragment();
                fragment7.Bold = true;
                fragment7.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
                fragment7.Font = pdfDocument.layout.Document.DefaultBoldFont;
                fragment7.HasContextFields = true;
                fragment7.Text = "Side\t: ";
                FragmentParagraph5.Fragments.Add(fragment7);
            }

            LineBreakFragment lineBreak9 = new LineBreakFragment();
            FragmentParagraph5.Fragments.Add(lineBreak9);

            Cell5.Paragraphs.Add(FragmentParagraph5);
            Row3.Cells.Add(Cell5);

            // ------
            TallComponents.PDF.Layout.Paragraphs.Cell Cell6 = new TallComponents.PDF.Layout.Paragraphs.Cell();
            Cell6.PreferredWidth = 0.15625 * h.Width;
            Cell6.Fixed = true;
            Cell6.ColSpan = 1;

            TextParagraph FragmentParagraph6 = new TextParagraph();
            FragmentParagraph6.HorizontalAlignment = HorizontalAlignment.Right;
            LineBreakFragment lineBreak10 = new LineBreakFragment();
            FragmentParagraph6.Fragments.Add(lineBreak10);

            Fragment fragment11 = new Fragment();
            fragment11.Bold = true;
            fragment11.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment11.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment11.HasContextFields = true;
            // Cell6 holds the values for Cell5's labels, matched line by line through the same
            // sequence of line breaks: date, revision, chapter or page, then page range.
            fragment11.Text = pdfDocument.parser.stamdata.Brugerstamdata.Udgivelsesdato;
            FragmentParagraph6.Fragments.Add(fragment11);

            LineBreakFragment lineBreak11 = new LineBreakFragment();
            FragmentParagraph6.Fragments.Add(lineBreak11);

            Fragment fragment12 = new Fragment();
            fragment12.Bold = true;
            fragment12.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment12.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment12.PreserveWhiteSpace = true;
            // Revision id and revision date are joined by one space; PreserveWhiteSpace keeps the
            // spacing as written.
            fragment12.Text = pdfDocument.parser.stamdata.Brugerstamdata.Revisionsid + " " + pdfDocument.parser.stamdata.Brugerstamdata.Revisionsdato;
            FragmentParagraph6.Fragments.Add(fragment12);

            LineBreakFragment lineBreak12 = new LineBreakFragment();
            FragmentParagraph6.Fragments.Add(lineBreak12);

            Fragment fragment13 = new Fragment();
            fragment13.Bold = true;
            fragment13.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
            fragment13.Font = pdfDocument.layout.Document.DefaultBoldFont;
            fragment13.HasContextFields = true;

            // With chapterized numbering this line is "#p". Otherwise the section named
            // Indholdsfortegnelse gets a literal "0", and all other sections get "#0".
            if (pdfDocument.parser.ChapterizedPageNumbering)
                fragment13.Text = "#p";
            else
            {
                if (Name == "Indholdsfortegnelse")
                    fragment13.Text = "0";
                else
                    fragment13.Text = "#0";
            }
            FragmentParagraph6.Fragments.Add(fragment13);

            LineBreakFragment lineBreak13 = new LineBreakFragment();
            FragmentParagraph6.Fragments.Add(lineBreak13);

            // The page-range value is added only when the matching "Side" label was added in
            // Cell5.
            if ( ! pdfDocument.parser.ChapterizedPageNumbering)
            {
                Fragment fragment14 = new Fragment();
                fragment14.Bold = true;
                fragment14.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
                fragment14.Font = pdfDocument.layout.Document.DefaultBoldFont;
                fragment14.HasContextFields = true;
                // The same Indholdsfortegnelse test as above picks the literal "0" prefix over
                // "#0".
                if (Name == "Indholdsfortegnelse")
                    fragment14.Text = "0 - #p";
                else
                    fragment14.Text = "#0 - #p";
                FragmentParagraph6.Fragments.Add(fragment14);
            }

            LineBreakFragment lineBreak14 = new LineBreakFragment();
            FragmentParagraph6.Fragments.Add(lineBreak14);

            Cell6.Paragraphs.Add(FragmentParagraph6);
            Row3.Cells.Add(Cell6);

            table.Rows.Add(Row3);

            // ----------------------------------

            TallComponents.PDF.Layout.Paragraphs.Row Row4 = new TallComponents.PDF.Layout.Paragraphs.Row();

            TallComponents.PDF.Layout.Paragraphs.Cell Cell10 = new TallComponents.PDF.Layout.Paragraphs.Cell();
            Cell10.PreferredWidth = h.Width;
            Cell10.Fixed = true;
            Cell10.ColSpan = 4;

            TallComponents.PDF.Layout.Paragraphs.Drawing drawing10 = new TallComponents.PDF.Layout.Paragraphs.Drawing();
            drawing10.Width = h.Width;
            drawing10.Height = pdfDocument.layout.Document.Header.LineWidth;

            TallComponents.PDF.Layout.Shapes.LineShape line10 = new TallComponents.PDF.Layout.Shapes.LineShape(0, 0, h.Width, 0);
            line10.Pen = new TallComponents.PDF.Layout.Pens.Pen(RgbColor.Black, drawing10.Height);
            drawing10.Shapes.Add(line10);
            Cell10.Paragraphs.Add(drawing10);
            Row4.Cells.Add(Cell10);
            
            table.Rows.Add(Row4);

            // The whole header is this one table.
            h.Paragraphs.Add(table);


            // assing for odd pages and even pages
            OddHeader = h;
            // The same Header object serves both odd and even pages.
            EvenHeader = h;

            // -----------------------------------------------------------------
            // define FOOTER for odd pages
            // -----------------------------------------------------------------
            Footer f = new Footer();
            f.Width = PageSize.Width - Margin.Left - Margin.Right;
            // The footer height comes from layout settings and also sets the logo height below.
            f.Height = pdfDocument.layout.Document.Footer.Height_mm;

            if (pdfDocument.layout.Document.Footer.CompanyLogo != null)
            {
                // The logo is resized to the footer height before being added. Without a logo the
                // footer has no content.
                pdfDocument.layout.Document.Footer.CompanyLogo.Height = f.Height;
                f.Paragraphs.Add(pdfDocument.layout.Document.Footer.CompanyLogo);
            }

            // assing for odd pages and even pages
            OddFooter = f;
            // The same Footer object serves both odd and even pages.
            EvenFooter = f;
        }
    }
}
