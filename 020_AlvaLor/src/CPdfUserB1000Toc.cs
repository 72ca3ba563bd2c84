/*
 * Builds the table of contents for one document layout on top of the CPdfToc base class.
 * renderTocDefinition runs first on a section. It inserts a sign-off table built from the user
 * master data at paragraph index 1, and an empty contents table at index 2 that gets a column
 * header row unless ChapterizedPageNumbering is set. renderTocEntry is then called for each
 * composed cross-reference entry, reads that table back from index 2, and appends one or two rows
 * per accepted heading. Every row splits the table width into fixed fractions that add up to 1.0,
 * so the number, caption, page and revision columns line up across heading levels -1 to 4.
 */
using System;
using System.Linq;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Actions;

namespace AlvaLor
{
    /// <summary>
    /// Entry rows use nine column spans when the revision column is present, as in the header row,
    /// and eight when chaptered page numbering drops it. In both cases the fixed widths of a row
    /// total the full table width.
    /// </summary>
    class CPdfUserB1000Toc : CPdfToc
    {
        /// <summary>
        /// Only hands the document to the base class, which exposes it to the methods below as
        /// pdfDocument.
        /// </summary>
        internal CPdfUserB1000Toc(CPdfDocument pdfDocument)
            : base(pdfDocument)
        {
        }

        /// <summary>
        /// Entries whose paragraph is not a Heading add nothing. A heading passes three filters
        /// before any row is added. It then gets cells laid out by heading.Level, followed by a
        /// shared page cell and, without chaptered numbering, a revision cell. pageNoAtBottom is
        /// passed by ref into CreateTextAndDash, and whatever value it holds afterwards sets the
        /// vertical alignment of those two trailing cells.
        /// </summary>
        internal override void renderTocEntry(CrossreferenceSection crossRef, ComposeEntryEventArgs args)
        {
            if (args.CurrentParagraph is Heading)
            {
                Heading heading = args.CurrentParagraph as Heading;
                // A heading with an empty caption returns before tocFormat.Rows.Add, so it leaves
                // neither a row nor a gap in the table.
                if (heading.Caption == "")
                    return;

                // Only levels -1 to 4 have a layout below, so deeper headings are dropped here,
                // before any row exists.
                if (heading.Level > 4)
                    return;

                // Index 2 is where renderTocDefinition inserted the contents table, after the
                // sign-off table at index 1. That method must therefore have run on this section
                // before any entry is rendered.
                Table tocFormat = crossRef.Paragraphs[2] as Table;

                // An explicit OptionalHeadingNo on a CPdfHeading takes precedence, and the number
                // is parsed from the caption only when that is empty.
                string headingNo = "";
                if (heading is CPdfHeading)
                    headingNo = (heading as CPdfHeading).OptionalHeadingNo;
                if (headingNo.Length == 0)
                    headingNo = ExtractSectionNumber(heading.Caption);
                // Headings at levels -1, 0 and 1 are kept even without a number. For example, a
                // level 2 heading whose caption yields no number is skipped when
                // skipUnNumberedHeadings is true and listed otherwise.
                if (heading.Level > 1 && headingNo.Length == 0 && pdfDocument.parser.skipUnNumberedHeadings)
                    return;

                string headingCaption = ExtractSectionCaption(heading.Caption);

                // kapitel receives the text before the first dot, so "4.2.1" gives "4". A number
                // without a dot, such as "4", leaves kapitel as it was.
                if (headingNo.Contains("."))
                    kapitel = headingNo.Substring(0, headingNo.IndexOf("."));

                // For levels -1 and 0, and for level 1 building parts, this first row serves only
                // as vertical spacing and the entry goes into a second row. For the other levels
                // the entry is written straight into this row.
                Row headingRow = tocFormat.Rows.Add();
                Cell c;

                // Overskrift, modul 0
                if (heading.Level == -1)
                {
                    // Level -1 entries set kapitel to "0", overriding any value taken from the
                    // number above.
                    kapitel = "0";

                    // A Bilag heading gets a taller spacer row above it (MinHeight 30 instead of
                    // 10).
                    if ((heading as CPdfHeading).Bilag)
                        headingRow.MinHeight = 30;
                    else
                        headingRow.MinHeight = 10;

                    headingRow = tocFormat.Rows.Add();
                    // Only the caption "Indholdsfortegnelse" without chaptered numbering gets the
                    // numbered layout with a fixed "0." label. Every other level -1 caption gets a
                    // single unnumbered caption cell spanning six columns.
                    if (headingCaption == "Indholdsfortegnelse" && !pdfDocument.parser.ChapterizedPageNumbering)
                    {
                        c = new Cell();
                        c.Fixed = true;
                        // Widths are fractions of the table width. 0.15625 is 5/32, the indent
                        // column every level starts with, so a 480 point table gives 75 points
                        // here.
                        c.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                        c.ColSpan = 1;
                        headingRow.Cells.Add(c);

                        TextParagraph numberValue = new TextParagraph();
                        Fragment number = new Fragment("0.");
                        number.FontSize = pdfDocument.layout.Document.Toc.ChapterFontSize_points;
                        number.Font = pdfDocument.layout.Document.DefaultBoldFont;
                        number.Bold = true;
                        // Each number, caption, page and revision fragment carries a GoToAction to
                        // the heading paragraph, so every part of the entry links to the heading.
                        number.Actions.Add(new GoToAction(args.CurrentParagraph));
                        numberValue.Fragments.Add(number);

                        c = headingRow.Cells.Add();
                        c.FitToContent = false;
                        c.PreferredWidth = tocFormat.PreferredWidth * 0.03125f;
                        c.Fixed = true;
                        c.VerticalAlignment = VerticalAlignment.Top;
                        c.ColSpan = 1;
                        c.Paragraphs.Add(numberValue);

                        Cell cellModul1 = new Cell();
                        cellModul1.Fixed = true;
                        cellModul1.VerticalAlignment = VerticalAlignment.Top;
                        cellModul1.ColSpan = 5;
                        if (pdfDocument.parser.ChapterizedPageNumbering)
                            cellModul1.PreferredWidth = tocFormat.PreferredWidth * 0.7625;
                        else
                            cellModul1.PreferredWidth = tocFormat.PreferredWidth * 0.60625;
                        // Because pageNoAtBottom is passed by ref, this call may change it. The
                        // value it leaves behind is read later, when the page and revision cells
                        // are aligned.
                        cellModul1.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, headingCaption, cellModul1.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                        headingRow.Cells.Add(cellModul1);
                    }
                    else
                    {
                        // With the trailing cells the row totals the full width: 0.15625 + 0.6375
                        // + 0.05 page + 0.15625 revision = 1.0. With chaptered numbering there is
                        // no revision cell, and 0.15625 + 0.79375 + 0.05 = 1.0.
                        Cell cellModul1 = new Cell();
                        cellModul1.Fixed = true;
                        cellModul1.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                        cellModul1.ColSpan = 1;
                        headingRow.Cells.Add(cellModul1);

                        Cell cellHeading = new Cell();
                        cellHeading.Fixed = true;
                        cellHeading.VerticalAlignment = VerticalAlignment.Top;
                        cellHeading.ColSpan = 6;
                        if (pdfDocument.parser.ChapterizedPageNumbering)
                            cellHeading.PreferredWidth = tocFormat.PreferredWidth * 0.79375;
                        else
                            cellHeading.PreferredWidth = tocFormat.PreferredWidth * 0.6375;
                        // Non-Bilag captions go through CreateTextAndDash. Bilag captions become a
                        // plain bold linked fragment, and the page cell below stays empty for
                        // them.
                        if (!((heading as CPdfHeading).Bilag))
                            cellHeading.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, headingCaption, cellHeading.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                        else
                        {
                            TextParagraph headingModule = new TextParagraph();
                            Fragment headingFragment = new Fragment(headingCaption);
                            headingFragment.FontSize = pdfDocument.layout.Document.Toc.ChapterFontSize_points;
                            headingFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
                            headingFragment.Bold = true;
                            headingFragment.Actions.Add(new GoToAction(args.CurrentParagraph));
                            headingModule.Fragments.Add(headingFragment);
                            cellHeading.Paragraphs.Add(headingModule);
                        }
                        headingRow.Cells.Add(cellHeading);
                    }
                }

                // Overskrift, modul 1
                else if (heading.Level == 0)
                {
                    // Level 0 always gets a spacer row with MinHeight 10 before its entry row.
                    headingRow.MinHeight = 10;

                    headingRow = tocFormat.Rows.Add();
                    Cell cellModul1 = new Cell();
                    cellModul1.Fixed = true;
                    cellModul1.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                    cellModul1.ColSpan = 1;
                    headingRow.Cells.Add(cellModul1);

                    // The number is shown exactly as found, in the bold chapter font, inside a
                    // 1/32-width cell placed right after the indent.
                    TextParagraph numberValue = new TextParagraph();
                    Fragment number = new Fragment(headingNo);
                    number.FontSize = pdfDocument.layout.Document.Toc.ChapterFontSize_points;
                    number.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    number.Bold = true;
                    number.Actions.Add(new GoToAction(args.CurrentParagraph));
                    numberValue.Fragments.Add(number);

                    c = headingRow.Cells.Add();
                    c.FitToContent = false;
                    c.PreferredWidth = tocFormat.PreferredWidth * 0.03125f;
                    c.Fixed = true;
                    c.VerticalAlignment = VerticalAlignment.Top;
                    c.ColSpan = 1;
                    c.Paragraphs.Add(numberValue);

                    Cell cellKap = new Cell();
                    cellKap.Fixed = true;
                    cellKap.VerticalAlignment = VerticalAlignment.Top;
                    cellKap.ColSpan = 5;
                    // Across all levels, the caption cell under chaptered numbering is the
                    // non-chaptered width plus 0.15625, which takes over the space of the dropped
                    // revision column. Here that is 0.60625 + 0.15625 = 0.7625.
                    if (pdfDocument.parser.ChapterizedPageNumbering)
                        cellKap.PreferredWidth = tocFormat.PreferredWidth * 0.7625;
                    else
                        cellKap.PreferredWidth = tocFormat.PreferredWidth * 0.60625;
                    // The fifth argument is true for levels -1 and 0, the BuildingPart flag for
                    // level 1, and false for levels 2 to 4.
                    cellKap.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, headingCaption, cellKap.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                    headingRow.Cells.Add(cellKap);
                }
                // Overskrift, modul 2
                else if (heading.Level == 1)
                {
                    // Only level 1 building parts get a spacer row. Other level 1 entries sit
                    // directly under the previous row.
                    if ((heading as CPdfHeading).BuildingPart)
                    {
                        headingRow.MinHeight = 10;
                        headingRow = tocFormat.Rows.Add();
                    }
                    Cell numberCell = new Cell();
                    numberCell.Fixed = true;
                    numberCell.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                    numberCell.ColSpan = 1;
                    headingRow.Cells.Add(numberCell);

                    // This 1/32 cell stays empty, so the level 1 number starts at 0.1875 of the
                    // width, the same point where the level 0 caption starts.
                    Cell emptyCell = headingRow.Cells.Add();
                    emptyCell.PreferredWidth = tocFormat.PreferredWidth * 0.03125f;
                    emptyCell.Fixed = true;
                    emptyCell.ColSpan = 1;
                    emptyCell.VerticalAlignment = VerticalAlignment.Top;

                    TextParagraph numberValue = new TextParagraph();
                    Fragment number = new Fragment(headingNo);
                    // Levels 1 to 4 use the regular font at the subchapter size for numbers and
                    // captions, while levels -1 and 0 use bold at the chapter size.
                    number.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                    number.Font = pdfDocument.layout.Document.DefaultFont;
                    number.Actions.Add(new GoToAction(args.CurrentParagraph));
                    numberValue.Fragments.Add(number);

                    c = headingRow.Cells.Add();
                    c.FitToContent = false;
                    c.PreferredWidth = tocFormat.PreferredWidth * 0.0625f;
                    c.Fixed = true;
                    c.VerticalAlignment = VerticalAlignment.Top;
                    c.ColSpan = 1;
                    c.Paragraphs.Add(numberValue);

                    // Row check for level 1: 0.15625 + 0.03125 + 0.0625 + 0.54375 + 0.05 + 0.15625
                    // = 1.0, over 1 + 1 + 1 + 4 + 1 + 1 = 9 spans.
                    Cell textCell = new Cell();
                    textCell.Fixed = true;
                    textCell.VerticalAlignment = VerticalAlignment.Top;
                    textCell.ColSpan = 4;
                    if (pdfDocument.parser.ChapterizedPageNumbering)
                        textCell.PreferredWidth = tocFormat.PreferredWidth * 0.7;
                    else
                        textCell.PreferredWidth = tocFormat.PreferredWidth * 0.54375;
                    textCell.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, headingCaption, textCell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, (heading as CPdfHeading).BuildingPart, ref pageNoAtBottom));
                    headingRow.Cells.Add(textCell);
                }
                // Overskrift, modul 3
                else if (heading.Level == 2)
                {
                    // Each deeper level widens the empty cell after the indent, so its number
                    // starts where the parent level's caption starts. Level 2 starts at 0.25,
                    // level 3 at 0.34375 and level 4 at 0.46875 of the width.
                    Cell subModule1 = new Cell();
                    subModule1.Fixed = true;
                    subModule1.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                    subModule1.ColSpan = 1;
                    headingRow.Cells.Add(subModule1);

                    // This empty cell spans two columns, and the caption cell spans three.
                    // Together with the indent, number, page and revision cells that makes nine
                    // spans.
                    Cell numberCell = headingRow.Cells.Add();
                    numberCell.PreferredWidth = tocFormat.PreferredWidth * 0.09375f;
                    numberCell.Fixed = true;
                    numberCell.ColSpan = 2;
                    numberCell.VerticalAlignment = VerticalAlignment.Top;

                    TextParagraph numberValue = new TextParagraph();
                    Fragment number = new Fragment(headingNo);
                    number.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                    number.Font = pdfDocument.layout.Document.DefaultFont;
                    number.Actions.Add(new GoToAction(args.CurrentParagraph));
                    numberValue.Fragments.Add(number);

                    c = headingRow.Cells.Add();
                    c.FitToContent = false;
                    c.PreferredWidth = tocFormat.PreferredWidth * 0.09375f;
                    c.Fixed = true;
                    c.VerticalAlignment = VerticalAlignment.Top;
                    c.ColSpan = 1;
                    c.Paragraphs.Add(numberValue);

                    Cell subModule0 = new Cell();
                    subModule0.Fixed = true;
                    subModule0.VerticalAlignment = VerticalAlignment.Top;
                    subModule0.ColSpan = 3;
                    // Row check: 0.15625 + 0.09375 + 0.09375 + 0.45 + 0.05 + 0.15625 = 1.0. Under
                    // chaptered numbering 0.60625 replaces 0.45.
                    if (pdfDocument.parser.ChapterizedPageNumbering)
                        subModule0.PreferredWidth = tocFormat.PreferredWidth * 0.60625;
                    else
                        subModule0.PreferredWidth = tocFormat.PreferredWidth * 0.45;
                    subModule0.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, headingCaption, subModule0.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                    headingRow.Cells.Add(subModule0);
                }
                // Overskrift, modul 4
                else if (heading.Level == 3)
                {
                    Cell subModule2 = new Cell();
                    subModule2.Fixed = true;
                    subModule2.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                    subModule2.ColSpan = 1;
                    headingRow.Cells.Add(subModule2);
                    
                    // The empty cell grows to 0.1875 over three spans, and the number cell to
                    // 0.125. The caption then starts at 0.46875, which is where level 4 numbers
                    // begin.
                    Cell numberCell = headingRow.Cells.Add();
                    numberCell.PreferredWidth = tocFormat.PreferredWidth * 0.1875f;
                    numberCell.Fixed = true;
                    numberCell.ColSpan = 3;
                    numberCell.VerticalAlignment = VerticalAlignment.Top;

                    TextParagraph numberValue = new TextParagraph();
                    Fragment number = new Fragment(headingNo);
                    number.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                    number.Font = pdfDocument.layout.Document.DefaultFont;
                    number.Actions.Add(new GoToAction(args.CurrentParagraph));
                    numberValue.Fragments.Add(number);

                    c = headingRow.Cells.Add();
                    c.FitToContent = false;
                    c.PreferredWidth = tocFormat.PreferredWidth * 0.125f;
                    c.Fixed = true;
                    c.VerticalAlignment = VerticalAlignment.Top;
                    c.ColSpan = 1;
                    c.Paragraphs.Add(numberValue);

                    Cell subModule1 = new Cell();
                    subModule1.Fixed = true;
                    subModule1.VerticalAlignment = VerticalAlignment.Top;
                    subModule1.ColSpan = 2;
                    // Row check: 0.15625 + 0.1875 + 0.125 + 0.325 + 0.05 + 0.15625 = 1.0, or
                    // 0.48125 for the caption when no revision cell follows.
                    if (pdfDocument.parser.ChapterizedPageNumbering)
                        subModule1.PreferredWidth = tocFormat.PreferredWidth * 0.48125;
                    else
                        subModule1.PreferredWidth = tocFormat.PreferredWidth * 0.325;
                    subModule1.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, headingCaption, subModule1.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                    headingRow.Cells.Add(subModule1);
                }
                // Overskrift, modul 5
                else if (heading.Level == 4)
                {
                    Cell subModule3 = new Cell();
                    subModule3.Fixed = true;
                    subModule3.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                    subModule3.ColSpan = 1;
                    headingRow.Cells.Add(subModule3);

                    Cell numberCell = headingRow.Cells.Add();
                    // The empty cell spans four columns and takes 0.3125 of the width. That leaves
                    // the level 4 caption 0.1875, or 0.34375 under chaptered numbering, which is
                    // the narrowest caption of any level.
                    numberCell.PreferredWidth = tocFormat.PreferredWidth * 0.3125f;
                    numberCell.Fixed = true;
                    numberCell.ColSpan = 4;
                    numberCell.VerticalAlignment = VerticalAlignment.Top;

                    TextParagraph numberValue = new TextParagraph();
                    Fragment number = new Fragment(headingNo);
                    number.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                    number.Font = pdfDocument.layout.Document.DefaultFont;
                    number.Actions.Add(new GoToAction(args.CurrentParagraph));
                    numberValue.Fragments.Add(number);

                    c = headingRow.Cells.Add();
                    c.FitToContent = false;
                    c.PreferredWidth = tocFormat.PreferredWidth * 0.1375;
                    c.Fixed = true;
                    c.VerticalAlignment = VerticalAlignment.Top;
                    c.ColSpan = 1;
                    c.Paragraphs.Add(numberValue);

                    Cell subModule2 = new Cell();
                    subModule2.Fixed = true;
                    subModule2.VerticalAlignment = VerticalAlignment.Top;
                    subModule2.ColSpan = 1;
                    if (pdfDocument.parser.ChapterizedPageNumbering)
                        subModule2.PreferredWidth = tocFormat.PreferredWidth * 0.34375f;
                    else
                        subModule2.PreferredWidth = tocFormat.PreferredWidth * 0.1875f;
                    subModule2.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, headingCaption, subModule2.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                    headingRow.Cells.Add(subModule2);
                }

                // The page cell takes 1/20 of the width and is added for every accepted heading,
                // even when it stays empty for Bilag headings. That keeps the revision column in
                // place.
                Cell c2 = headingRow.Cells.Add();
                c2.FitToContent = false;
                c2.PreferredWidth = tocFormat.PreferredWidth * 0.05;
                c2.Fixed = true;
                c2.ColSpan = 1;
                // Bottom alignment follows whatever CreateTextAndDash left in pageNoAtBottom, so
                // the page number can sit on the last line of a wrapped caption.
                if (pageNoAtBottom)
                    c2.VerticalAlignment = VerticalAlignment.Bottom;
                else
                    c2.VerticalAlignment = VerticalAlignment.Top;

                // Bilag headings get no page number, only the empty cell.
                if ((heading as CPdfHeading).Bilag == false)
                {
                    TextParagraph paragraph = new TextParagraph();
                    paragraph.LineSpacing = pdfDocument.layout.Document.LineSpacing_points;
                    paragraph.HorizontalAlignment = HorizontalAlignment.Right;

                    // The "#p" fragment is right-aligned in its cell, so its right edge meets the
                    // right edge of the "Side" header above it.
                    Fragment pageNumber = new Fragment("#p");
                    // Levels 1 to 4 show the page in the regular subchapter font, and levels -1
                    // and 0 in the bold chapter font, matching their captions.
                    if (heading.Level > 0)
                    {
                        pageNumber.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                        pageNumber.Font = pdfDocument.layout.Document.DefaultFont;
                        pageNumber.Bold = false;
                    }
                    else
                    {
                        pageNumber.FontSize = pdfDocument.layout.Document.Toc.ChapterFontSize_points;
                        pageNumber.Font = pdfDocument.layout.Document.DefaultBoldFont;
                        pageNumber.Bold = true;
                   }
                    pageNumber.Actions.Add(new GoToAction(args.CurrentParagraph));
                    paragraph.Fragments.Add(pageNumber);
                    c2.Paragraphs.Add(paragraph);
                }

                // The revision cell exists only without chaptered numbering. This matches the
                // header row and the narrower caption widths chosen in that case.
                if (!(pdfDocument.parser.ChapterizedPageNumbering))
                {
                    Cell revisionTextCell = headingRow.Cells.Add();
                    revisionTextCell.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                    revisionTextCell.Fixed = true;
                    revisionTextCell.ColSpan = 1;
                    revisionTextCell.FitToContent = false;
                    // Uses the same vertical alignment as the page cell, so the revision text
                    // stays level with the page number.
                    if (pageNoAtBottom)
                        revisionTextCell.VerticalAlignment = VerticalAlignment.Bottom;
                    else
                        revisionTextCell.VerticalAlignment = VerticalAlignment.Top;

                    // Revision text is filled for levels -1 and 0 when the heading is neither
                    // Bilag nor a building part, and for level 1 building parts. For all other
                    // headings the cell stays empty but still keeps its column.
                    if ((heading.Level < 1 && (heading as CPdfHeading).Bilag == false && (heading as CPdfHeading).BuildingPart == false) ||
                        (heading.Level == 1 && (heading as CPdfHeading).BuildingPart == true))
                    {
                        TextParagraph revisionTextParagraphModule1 = new TextParagraph();
                        revisionTextParagraphModule1.HorizontalAlignment = HorizontalAlignment.Right;

                        // RevisionText is taken from the CPdfHeading as it stands, in the
                        // subchapter font, and also links to the heading.
                        Fragment revisionTextfragmentModule1 = new Fragment((heading as CPdfHeading).RevisionText);
                        revisionTextfragmentModule1.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                        revisionTextfragmentModule1.Font = pdfDocument.layout.Document.DefaultFont;
                        revisionTextfragmentModule1.Actions.Add(new GoToAction(args.CurrentParagraph));
                        revisionTextParagraphModule1.Fragments.Add(revisionTextfragmentModule1);
                        revisionTextCell.Paragraphs.Add(revisionTextParagraphModule1);
                    }
                }
            }
        }

        /// <summary>
        /// Prepares the section before any entry is rendered. It inserts the sign-off table and
        /// then the contents table that renderTocEntry fills.
        /// </summary>
        internal override void renderTocDefinition(Section crossRef)
        {
            // The sign-off table goes in first at index 1, so the contents table can take index 2,
            // the slot renderTocEntry reads.
            crossRef.Paragraphs.Insert(1, CreateRevisionDataTable(crossRef, pdfDocument));

            Table tocFormat = new Table();
            tocFormat.ForceWidth = true;
            tocFormat.SpacingAfter = 10;
            // The table spans the space between the margins. For example, a 595 point page with 50
            // point margins gives 495.
            tocFormat.PreferredWidth = crossRef.PageSize.Width - crossRef.Margin.Left - crossRef.Margin.Right;

            // The header row appears only when entries will carry a revision column. Its widths
            // are 0.15625 + 0.45 + 0.2375 + 0.15625 = 1.0 over 1 + 5 + 2 + 1 = 9 spans, the same
            // total as each entry row.
            if (!(pdfDocument.parser.ChapterizedPageNumbering))
            {
                Row headerRow = tocFormat.Rows.Add();
                Cell c = new Cell();
                c.Fixed = true;
                c.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                c.ColSpan = 1;
                headerRow.Cells.Add(c);

                Cell emnet = headerRow.Cells.Add();
                emnet.PreferredWidth = tocFormat.PreferredWidth * 0.45;
                emnet.Fixed = true;
                emnet.ColSpan = 5;
                emnet.FitToContent = false;

                TextParagraph kap = new TextParagraph();
                kap.HorizontalAlignment = HorizontalAlignment.Left;
                emnet.Paragraphs.Add(kap);
  
                Fragment kapFragment = new Fragment("Kapitel");
                kapFragment.FontSize = pdfDocument.layout.Document.FontSize_points;
                kapFragment.Font = pdfDocument.layout.Document.DefaultFont;
                kap.Fragments.Add(kapFragment);
                
                // This right-aligned cell ends at 0.84375 of the width, exactly where the entry
                // page cells end, so "Side" sits flush over the page numbers.
                Cell side = headerRow.Cells.Add();
                side.PreferredWidth = tocFormat.PreferredWidth * 0.2375;
                side.Fixed = true;
                side.ColSpan = 2;
                side.FitToContent = false;

                TextParagraph sideparagraph = new TextParagraph();
                sideparagraph.HorizontalAlignment = HorizontalAlignment.Right;
                side.Paragraphs.Add(sideparagraph);
                
                Fragment sideFragment = new Fragment("Side");
                sideFragment.FontSize = pdfDocument.layout.Document.FontSize_points;
                sideFragment.Font = pdfDocument.layout.Document.DefaultFont;
                sideparagraph.Fragments.Add(sideFragment);

                // The header cell has the same 0.15625 width as each entry's revision cell, and
                // its text is also right-aligned.
                Cell revision = headerRow.Cells.Add();
                revision.PreferredWidth = tocFormat.PreferredWidth * 0.15625f;
                revision.Fixed = true;
                revision.ColSpan = 1;
                revision.FitToContent = false;

                TextParagraph revisionTextparagraph = new TextParagraph();
                revisionTextparagraph.HorizontalAlignment = HorizontalAlignment.Right;
                revision.Paragraphs.Add(revisionTextparagraph);

                Fragment versionFragment = new Fragment("Revision");
                versionFragment.FontSize = pdfDocument.layout.Document.FontSize_points;
                versionFragment.Font = pdfDocument.layout.Document.DefaultFont;
                revisionTextparagraph.Fragments.Add(versionFragment);
            }
            // The table is inserted even when it has no header row, because renderTocEntry still
            // needs it at index 2.
            crossRef.Paragraphs.Insert(2, tocFormat);
        }
        /// <summary>
        /// Builds a two-row table for the section. The first row alternates three literal labels
        /// with the matching values from stamdata.Brugerstamdata in six cells: 0.15625 + 0.1875 +
        /// 0.1625 + 0.18125 + 0.14375 + 0.16875 = 1.0 of the margin-to-margin width. The second row
        /// is one full-width cell spanning all six columns that holds only a line break.
        /// </summary>
        internal static Table CreateRevisionDataTable(Section crossRef, CPdfDocument pdfDocument)
        {
            Table table = new Table();
            table.ForceWidth = true;
            table.SpacingAfter = 10;
            table.PreferredWidth = crossRef.PageSize.Width - crossRef.Margin.Left - crossRef.Margin.Right;

            Row r = table.Rows.Add();

            Cell c = r.Cells.Add();
            c.PreferredWidth = table.PreferredWidth * 0.15625f;
            c.Fixed = true;
            c.ColSpan = 1;
            c.FitToContent = false;

            TextParagraph par = new TextParagraph();
            c.Paragraphs.Add(par);

            // The labels keep their whitespace, while the value fragments set PreserveWhiteSpace
            // to false.
            Fragment frag = new Fragment("Udarbejdet:");
            frag.PreserveWhiteSpace = true;
            frag.FontSize = pdfDocument.layout.Document.FontSize_points;
            frag.Font = pdfDocument.layout.Document.DefaultFont;
            par.Fragments.Add(frag);

            Cell c2 = r.Cells.Add();
            c2.PreferredWidth = table.PreferredWidth * 0.1875f;
            c2.Fixed = true;
            c2.ColSpan = 1;
            c2.FitToContent = false;

            TextParagraph par2 = new TextParagraph();
            c2.Paragraphs.Add(par2);

            // The value text goes into the fragment as read from the master data, with no
            // formatting applied.
            Fragment frag2 = new Fragment(pdfDocument.parser.stamdata.Brugerstamdata.Udarbejdet);
            frag2.PreserveWhiteSpace = false;
            frag2.FontSize = pdfDocument.layout.Document.FontSize_points;
            frag2.Font = pdfDocument.layout.Document.DefaultFont;
            par2.Fragments.Add(frag2);

            Cell c3 = r.Cells.Add();
            c3.PreferredWidth = table.PreferredWidth * 0.1625;
            c3.Fixed = true;
            c3.ColSpan = 1;
            c3.FitToContent = false;

            TextParagraph par3 = new TextParagraph();
            c3.Paragraphs.Add(par3);

            Fragment frag3 = new Fragment("Kontrolleret:");
            frag3.PreserveWhiteSpace = true;
            frag3.FontSize = pdfDocument.layout.Document.FontSize_points;
            frag3.Font = pdfDocument.layout.Document.DefaultFont;
            par3.Fragments.Add(frag3);

            Cell c4 = r.Cells.Add();
            c4.PreferredWidth = table.PreferredWidth * 0.18125;
            c4.Fixed = true;
            c4.ColSpan = 1;
            c4.FitToContent = false;

            TextParagraph par4 = new TextParagraph();
            c4.Paragraphs.Add(par4);

            Fragment frag4 = new Fragment(pdfDocument.parser.stamdata.Brugerstamdata.Kontrol);
            frag2.PreserveWhiteSpace = false;
            frag4.FontSize = pdfDocument.layout.Document.FontSize_points;
            frag4.Font = pdfDocument.layout.Document.DefaultFont;
            par4.Fragments.Add(frag4);

            Cell c5 = r.Cells.Add();
            c5.PreferredWidth = table.PreferredWidth * 0.14375;
            c5.Fixed = true;
            c5.ColSpan = 1;
            c5.FitToContent = false;

            TextParagraph par5 = new TextParagraph();
            par5.HorizontalAlignment = HorizontalAlignment.Left;
            c5.Paragraphs.Add(par5);

            Fragment frag5 = new Fragment("Godkendt:");
            frag5.PreserveWhiteSpace = true;
            frag5.FontSize = pdfDocument.layout.Document.FontSize_points;
            frag5.Font = pdfDocument.layout.Document.DefaultFont;
            par5.Fragments.Add(frag5);

            Cell c6 = r.Cells.Add();
            c6.PreferredWidth = table.PreferredWidth * 0.16875;
            c6.Fixed = true;
            c6.ColSpan = 1;
            c6.FitToContent = false;

            TextParagraph par6 = new TextParagraph();
            c6.Paragraphs.Add(par6);

            Fragment frag6 = new Fragment(pdfDocument.parser.stamdata.Brugerstamdata.Godkendt);
            frag6.PreserveWhiteSpace = false;
            frag6.FontSize = pdfDocument.layout.Document.FontSize_points;
            frag6.Font = pdfDocument.layout.Document.DefaultFont;
            par6.Fragments.Add(frag6);

            // The second row adds one blank line below the values, on top of SpacingAfter, before
            // the contents table that follows.
            r = table.Rows.Add();

            Cell c7 = r.Cells.Add();
            c7.PreferredWidth = table.PreferredWidth;
            c7.Fixed = true;
            c7.ColSpan = 6;
            c7.FitToContent = false ;

            TextParagraph par7 = new TextParagraph();
            c7.Paragraphs.Add(par7);

            LineBreakFragment lin = new LineBreakFragment();
            par7.Fragments.Add(lin);
            
            return table;
        }
    }
}
