/*
 * Builds table-of-contents rows for headings, plus a header table placed above them.
 * renderTocEntry runs once per composed entry. It keeps only headings with a non-empty caption and
 * a level of 1 or lower, then appends rows to the table at index 1 of the cross-reference
 * section's paragraphs. Rows sit on a 20-column grid, each column 5% of the table width, and the
 * parser's ChapterizedPageNumbering flag picks the page-number layout. The inherited kapitel and
 * pageNoAtBottom members carry state from one entry to the next. renderTocDefinition builds the
 * header table and inserts it at index 1 of a section's paragraphs.
 */
using System;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Actions;

namespace AlvaLor
{
    /// <summary>
    /// dynamically add table of contents
    /// </summary>
    class CPdfUserToc : CPdfToc
    {
        /// <summary>
        /// Adds no state of its own; pdfDocument, kapitel and pageNoAtBottom come from the base
        /// class.
        /// </summary>
        internal CPdfUserToc(CPdfDocument pdfDocument) : base(pdfDocument)
        {
        }


        /// <summary>
        /// populate TOC
        /// </summary>
        /// <param name="crossRef"></param>
        /// <param name="args"></param>
        internal override void renderTocEntry(CrossreferenceSection crossRef, ComposeEntryEventArgs args)
        {
            // all non-heading paragraphs are skipped
            if (!(args.CurrentParagraph is Heading))
            {
                return;
            }

            Heading heading = args.CurrentParagraph as Heading;
            // An empty caption stops here before anything is extracted from it, so no row is
            // added.
            if (heading.Caption == "")
            {
                return;
            }

            // only show one level of chapters
            if (heading.Level > 1)
            {
                // Levels -1, 0 and 1 each get their own layout below; any level above 1 stops
                // here.
                return;
            }
            // Entry rows are appended to the second paragraph of the cross-reference section,
            // taken as a Table.
            Table table = crossRef.Paragraphs[1] as Table;
            // The caption is split into a number and a text. The number gets its own cell and sets
            // kapitel.
            string number = ExtractSectionNumber(heading.Caption);
            string cap = ExtractSectionCaption(heading.Caption);
            // With no dot in the number, a level 0 heading takes its whole number as the chapter.
            if (number.Contains("."))
            {
                // Example: number "3.2" gives kapitel "3"; "3.2.1" also gives "3", since only the
                // text before the first dot is kept.
                kapitel = number.Substring(0, number.IndexOf("."));
            }
            else if (heading.Level == 0)
            {
                kapitel = number;
            }

            // A level 1 heading without a dot leaves kapitel as an earlier entry set it. For level
            // 1 this row receives the entry's cells. For levels 0 and -1 it stays empty as a 10
            // point spacer, and a second row is added for the entry.
            Row row = table.Rows.Add();
            if (heading.Level == -1)
            {
                // Level -1 sets kapitel to "0", overriding any value taken from the number. It has
                // no number cell, so the caption cell spans 19 or 14 columns, and with the page
                // cells the row reaches 20.
                kapitel = "0";
                row.MinHeight = 10;
                row = table.Rows.Add();
                Cell c1 = new Cell();
                c1.Fixed = true;
                c1.VerticalAlignment = VerticalAlignment.Top;
                if (pdfDocument.parser.ChapterizedPageNumbering)
                {
                    c1.PreferredWidth = table.PreferredWidth * 0.95;
                    c1.ColSpan = 19;
                }
                else
                {
                    c1.PreferredWidth = table.PreferredWidth * 0.7;
                    c1.ColSpan = 14;
                }
                // CreateTextAndDash receives the caption, the cell width and a font size, and gets
                // pageNoAtBottom by ref. The page cell added after this branch reads that flag for
                // its vertical alignment.
                c1.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, cap, c1.PreferredWidth, pdfDocument.layout.Document.HeadingFontSize_points, true, ref pageNoAtBottom));
                row.Cells.Add(c1);

            }
            else if (heading.Level == 0)
            {
                row.MinHeight = 10;
                row = table.Rows.Add();
                TextParagraph tp = new TextParagraph();

                // The chapter number is bold at the chapter font size. Its GoToAction links the
                // number to the heading.
                Fragment f = new Fragment(number);
                f.FontSize = (double)pdfDocument.layout.Document.Toc.ChapterFontSize_points;
                f.Font = pdfDocument.layout.Document.DefaultBoldFont;
                f.Bold = true;
                f.Actions.Add(new GoToAction(args.CurrentParagraph));
                tp.Fragments.Add(f);
                Cell c0 = row.Cells.Add();
                c0.FitToContent = false;
                c0.PreferredWidth = table.PreferredWidth * 0.05;
                c0.Fixed = true;
                c0.VerticalAlignment = VerticalAlignment.Top;
                c0.ColSpan = 1;
                c0.Paragraphs.Add(tp);

                Cell c1 = new Cell();
                c1.Fixed = true;
                c1.VerticalAlignment = VerticalAlignment.Top;
                // Widths: 0.05 for the number, then 0.9 over 18 columns or 0.65 over 13. With the
                // page cells the row spans 20 columns either way.
                if (pdfDocument.parser.ChapterizedPageNumbering)
                {
                    c1.PreferredWidth = table.PreferredWidth * 0.9;
                    c1.ColSpan = 18;
                }
                else
                {
                    c1.PreferredWidth = table.PreferredWidth * 0.65;
                    c1.ColSpan = 13;
                }
                c1.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, cap, c1.PreferredWidth, pdfDocument.layout.Document.HeadingFontSize_points, true, ref pageNoAtBottom));
                row.Cells.Add(c1);

            }
            else if (heading.Level == 1)
            {
                // Subchapter rows are indented: an empty 5% cell, then the number in a 10% cell
                // spanning 2 columns, in the plain font at the sub-chapter size.
                Cell c0 = row.Cells.Add();
                c0.PreferredWidth = table.PreferredWidth * 0.05;
                c0.Fixed = true;
                c0.ColSpan = 1;
                c0.VerticalAlignment = VerticalAlignment.Top;
                TextParagraph tp = new TextParagraph();
                Fragment f = new Fragment(number);
                f.FontSize = (double)pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                f.Font = pdfDocument.layout.Document.DefaultFont;
                f.Actions.Add(new GoToAction(args.CurrentParagraph));
                tp.Fragments.Add(f);
                Cell c1 = row.Cells.Add();
                c1.FitToContent = false;
                c1.PreferredWidth = table.PreferredWidth * 0.1;
                c1.Fixed = true;
                c1.VerticalAlignment = VerticalAlignment.Top;
                c1.ColSpan = 2;
                c1.Paragraphs.Add(tp);

                Cell c2 = new Cell();
                c2.Fixed = true;
                c2.VerticalAlignment = VerticalAlignment.Top;
                // Caption width is 0.8 over 16 columns, so 1 + 2 + 16 + 1 = 20. Otherwise it is
                // 0.55 over 11, so 1 + 2 + 11 + 1 + 1 + 4 = 20.
                if (pdfDocument.parser.ChapterizedPageNumbering)
                {
                    c2.PreferredWidth = table.PreferredWidth * 0.8;
                    c2.ColSpan = 16;
                }
                else
                {
                    c2.PreferredWidth = table.PreferredWidth * 0.55;
                    c2.ColSpan = 11;
                }
                // Passes the sub-chapter font size and false, whereas level 0 and -1 captions pass
                // the heading font size and true.
                c2.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, cap, c2.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(c2);
            }



            // page link
            if (pdfDocument.parser.ChapterizedPageNumbering)
            {
                // Chapterized numbering uses one right-aligned 5% cell holding "#p", linked to the
                // heading. The cell is bottom-aligned when pageNoAtBottom is true.
                Cell c = row.Cells.Add();
                c.FitToContent = false;
                c.PreferredWidth = table.PreferredWidth * 0.05;
                c.Fixed = true;
                c.ColSpan = 1;
                c.VerticalAlignment = (pageNoAtBottom) ? VerticalAlignment.Bottom : VerticalAlignment.Top;
                TextParagraph tp = new TextParagraph();
                tp.LineSpacing = (double)pdfDocument.layout.Document.LineSpacing_points;
                tp.HorizontalAlignment = HorizontalAlignment.Right;
                Fragment f = new Fragment("#p");
                f.FontSize = (double)pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                f.Font = pdfDocument.layout.Document.DefaultFont;
                f.Bold = false;
                f.Actions.Add(new GoToAction(args.CurrentParagraph));
                tp.Fragments.Add(f);
                c.Paragraphs.Add(tp);
            }
            else
            {
                // Otherwise the page column is three cells. First comes the current kapitel value
                // plus a space, right-aligned; then "- #p", left-aligned; then an empty 4-column
                // filler. Their widths are 0.05, 0.05 and 0.2 of the table.
                TextParagraph tp = new TextParagraph();
                tp.LineSpacing = (double)pdfDocument.layout.Document.LineSpacing_points;
                tp.HorizontalAlignment = HorizontalAlignment.Right;
                Fragment f = new Fragment(kapitel + " ");
                // Keeps the trailing space in the chapter fragment.
                f.PreserveWhiteSpace = true;
                f.FontSize = (double)pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                f.Font = pdfDocument.layout.Document.DefaultFont;
                f.Bold = false;
                f.Actions.Add(new GoToAction(args.CurrentParagraph));
                tp.Fragments.Add(f);
                Cell c = row.Cells.Add();
                c.FitToContent = false;
                c.PreferredWidth = table.PreferredWidth * 0.05;
                c.ColSpan = 1;
                c.Fixed = true;
                c.VerticalAlignment = VerticalAlignment.Top;
                c.Paragraphs.Add(tp);

                TextParagraph tp1 = new TextParagraph();
                tp1.LineSpacing = (double)pdfDocument.layout.Document.LineSpacing_points;
                tp1.HorizontalAlignment = HorizontalAlignment.Left;
                Fragment f1 = new Fragment("- #p");
                f1.FontSize = (double)pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                f1.Font = pdfDocument.layout.Document.DefaultFont;
                f1.Bold = false;
                f1.Actions.Add(new GoToAction(args.CurrentParagraph));
                tp1.Fragments.Add(f1);
                Cell c1 = row.Cells.Add();
                c1.FitToContent = false;
                c1.PreferredWidth = table.PreferredWidth * 0.05;
                c1.Fixed = true;
                c1.ColSpan = 1;
                c1.Paragraphs.Add(tp1);
                // Only the "- #p" cell follows pageNoAtBottom; the chapter cell beside it stays
                // top-aligned.
                c1.VerticalAlignment = (pageNoAtBottom) ? VerticalAlignment.Bottom : VerticalAlignment.Top;
                // The empty filler brings the row to 20 columns and sits under the "Version"
                // heading of the definition table.
                Cell c2 = row.Cells.Add();
                c2.PreferredWidth = table.PreferredWidth * 0.2;
                c2.Fixed = true;
                c2.ColSpan = 4;
                c2.FitToContent = false;
                c2.VerticalAlignment = VerticalAlignment.Top;
            }

        }

        /// <summary>
        /// populate the TOC definitions
        /// </summary>
        /// <param name="crossRef"></param>
        internal override void renderTocDefinition(Section crossRef)
        {
            // Header table spanning the section's text width. Row 1 pairs labels with the
            // Udarbejdet, Kontrol and Godkendt values from parser.stamdata.Brugerstamdata, row 2
            // is a blank line, and row 3 holds column headings.
            Table tocDefinition = new Table();
            tocDefinition.ForceWidth = true;
            tocDefinition.SpacingAfter = 10;
            tocDefinition.PreferredWidth = crossRef.PageSize.Width - crossRef.Margin.Left - crossRef.Margin.Right;
            Row row = tocDefinition.Rows.Add();
            Cell c0 = row.Cells.Add();
            // Row 1 widths are 0.15/0.2 for the first two label-value pairs and 0.15/0.15 for the
            // last, 3+4+3+4+3+3 = 20 columns in all.
            c0.PreferredWidth = tocDefinition.PreferredWidth * 0.15;
            c0.Fixed = true;
            c0.ColSpan = 3;
            c0.FitToContent = false;
            TextParagraph tp1 = new TextParagraph();
            c0.Paragraphs.Add(tp1);
            Fragment f0 = new Fragment("Udarbejdet: ");
            // PreserveWhiteSpace keeps the trailing space of the label text.
            f0.PreserveWhiteSpace = true;
            f0.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
            f0.Font = pdfDocument.layout.Document.DefaultFont;
            tp1.Fragments.Add(f0);


            Cell c1 = row.Cells.Add();
            c1.PreferredWidth = tocDefinition.PreferredWidth * 0.2;
            c1.Fixed = true;
            c1.ColSpan = 4;
            c1.FitToContent = false;
            TextParagraph tp2 = new TextParagraph();
            c1.Paragraphs.Add(tp2);
            Fragment f1 = new Fragment(pdfDocument.parser.stamdata.Brugerstamdata.Udarbejdet);
            f1.PreserveWhiteSpace = false;
            f1.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
            f1.Font = pdfDocument.layout.Document.DefaultFont;
            tp2.Fragments.Add(f1);

            Cell c11 = row.Cells.Add();
            c11.PreferredWidth = tocDefinition.PreferredWidth * 0.15;
            c11.Fixed = true;
            c11.ColSpan = 3;
            c11.FitToContent = false;
            TextParagraph tp3 = new TextParagraph();
            c11.Paragraphs.Add(tp3);
            Fragment f3 = new Fragment("Kontrolleret: ");
            f3.PreserveWhiteSpace = true;
            f3.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
            f3.Font = pdfDocument.layout.Document.DefaultFont;
            tp3.Fragments.Add(f3);

            Cell c12 = row.Cells.Add();
            c12.PreferredWidth = tocDefinition.PreferredWidth * 0.2;
            c12.Fixed = true;
            c12.ColSpan = 4;
            c12.FitToContent = false;
            TextParagraph tp4 = new TextParagraph();
            c12.Paragraphs.Add(tp4);
            Fragment f4 = new Fragment(pdfDocument.parser.stamdata.Brugerstamdata.Kontrol);
            f1.PreserveWhiteSpace = false;
            f4.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
            f4.Font = pdfDocument.layout.Document.DefaultFont;
            tp4.Fragments.Add(f4);

            Cell c13 = row.Cells.Add();
            c13.PreferredWidth = tocDefinition.PreferredWidth * 0.15;
            c13.Fixed = true;
            c13.ColSpan = 3;
            c13.FitToContent = false;
            TextParagraph tp5 = new TextParagraph();
            c13.Paragraphs.Add(tp5);
            Fragment f5 = new Fragment("Godkendt: ");
            f5.PreserveWhiteSpace = true;
            f5.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
            f5.Font = pdfDocument.layout.Document.DefaultFont;
            tp5.Fragments.Add(f5);

            Cell c14 = row.Cells.Add();
            c14.PreferredWidth = tocDefinition.PreferredWidth * 0.15;
            c14.Fixed = true;
            c14.ColSpan = 3;
            c14.FitToContent = false;
            TextParagraph tp6 = new TextParagraph();
            c14.Paragraphs.Add(tp6);
            Fragment f6 = new Fragment(pdfDocument.parser.stamdata.Brugerstamdata.Godkendt);
            f6.PreserveWhiteSpace = false;
            f6.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
            f6.Font = pdfDocument.layout.Document.DefaultFont;
            tp6.Fragments.Add(f6);

            row = tocDefinition.Rows.Add();
            Cell c2 = row.Cells.Add();
            // One full-width cell spanning all 20 columns holds only a line break, leaving a blank
            // line between the names and the headings.
            c2.PreferredWidth = tocDefinition.PreferredWidth;
            c2.Fixed = true;
            c2.ColSpan = 20;
            c2.FitToContent = false;
            TextParagraph tp7 = new TextParagraph();
            c2.Paragraphs.Add(tp7);
            LineBreakFragment f7 = new LineBreakFragment();
            tp7.Fragments.Add(f7);

            row = tocDefinition.Rows.Add();
            Cell c3 = row.Cells.Add();
            c3.FitToContent = false;
            // Row 3 starts with an empty 14-column cell over the caption area of the entries.
            c3.PreferredWidth = tocDefinition.PreferredWidth * 0.7;
            c3.Fixed = true;
            c3.ColSpan = 14;
            // "Side" and "Version" are added only when page numbers are not chapterized. They span
            // 2 and 4 columns, over the chapter and "- #p" cells and the filler of the entry rows,
            // so the row totals 14 + 2 + 4 = 20. With chapterized numbering, row 3 has only the
            // 14-column cell.
            if (!pdfDocument.parser.ChapterizedPageNumbering)
            {
                Cell c4 = row.Cells.Add();
                c4.PreferredWidth = tocDefinition.PreferredWidth * 0.1;
                c4.Fixed = true;
                c4.ColSpan = 2;
                c4.FitToContent = false;
                TextParagraph tp8 = new TextParagraph();
                tp8.HorizontalAlignment = HorizontalAlignment.Center;
                c4.Paragraphs.Add(tp8);
                Fragment f8 = new Fragment("Side");
                f8.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
                f8.Font = pdfDocument.layout.Document.DefaultBoldFont;
                f8.Bold = true;
                tp8.Fragments.Add(f8);

                Cell c5 = row.Cells.Add();
                c5.PreferredWidth = tocDefinition.PreferredWidth * 0.2;
                c5.Fixed = true;
                c5.ColSpan = 4;
                c5.FitToContent = false;
                TextParagraph tp9 = new TextParagraph();
                tp9.HorizontalAlignment = HorizontalAlignment.Center;
                c5.Paragraphs.Add(tp9);
                Fragment f9 = new Fragment("Version");
                f9.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
                f9.Font = pdfDocument.layout.Document.DefaultBoldFont;
                f9.Bold = true;
                tp9.Fragments.Add(f9);
            }

            // Inserted at index 1, after the section's first paragraph and ahead of whatever was
            // at index 1 before.
            crossRef.Paragraphs.Insert(1, tocDefinition);
        }
    }
}
