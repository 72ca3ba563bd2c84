/*
 * Builds the table of contents as a table. renderTocDefinition inserts a revision data table at
 * position 1 and an empty full-width table at position 2. renderTocEntry is then called for each
 * composed paragraph and appends rows to the table at index 2, so the definition must run first.
 * Each accepted heading at levels -1 to 4 gives a row spread over seven grid columns: indent and
 * number cells that widen with the level, a caption cell, and a page cell 5% wide. In every level
 * the width fractions sum to the full table width. The page cell holds a "#p" fragment with a
 * GoToAction back to the heading.
 */
using System;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Actions;

namespace AlvaLor
{
    class CPdfUserB1000ColsToc : CPdfToc
    {
        internal CPdfUserB1000ColsToc(CPdfDocument pdfDocument) : base(pdfDocument) { }

        // testindhold i indholdsfortegnelse
        // overskrifterne tilføjes i bygningsdelens og bilagets sektioner - udleder overskriftens niveau
        // samt fra backlinket til dennes side
        // tegner overskrifterne i tabellen
        // tilpasser bredderne på tabellen - afhænger af om der er #p med i strengen (indbefatter afsnit om revision)
        internal override void renderTocEntry(CrossreferenceSection crossRef, ComposeEntryEventArgs args)
        {
            // Only headings produce entries; other paragraphs are ignored.
            if (!(args.CurrentParagraph is Heading))
            {
                return;
            }

            Heading para = args.CurrentParagraph as Heading;

            if(para.Caption == "") // Tortalin va. 3.0 - skabeloner (i hvert fald) indeholder dummy overskrifter i dokumentets begyndelse
                return;

            if (para.Level > 4) // anvendes ikke i biplanvisningen, og der er styr på antallet af niveauer i XMLen, så derfor kunne den her have været udeladt - og dermed give en fejl, hvis indholdet nu blev udvidet (en fejl viser sig jo tidligere, hvis den vises)
            {
                return;
            }

            // The table that renderTocDefinition inserted at index 2; the as-cast gives null if
            // another paragraph sits there.
            Table tocPara = crossRef.Paragraphs[2] as Table;

            string sectionNo = "";
            // A number stored on a CPdfHeading wins; otherwise it is parsed from the caption.
            if (para is CPdfHeading)
                sectionNo = ((CPdfHeading)para).OptionalHeadingNo;
            if (sectionNo.Length == 0)
                 sectionNo = ExtractSectionNumber(para.Caption);

            // With skipUnNumberedHeadings set, unnumbered headings below level 1 are dropped;
            // levels -1, 0 and 1 are always kept.
            if (para.Level > 1 && sectionNo.Length == 0 && pdfDocument.parser.skipUnNumberedHeadings)  // Filtrer usammenhængende niveauer fra - ikke flere niveauer i indholdsfolderen end i B1000!!
                return;

            string sectionCaption = ExtractSectionCaption(para.Caption);

            // kapitel keeps the text before the first dot, e.g. "3" for "3.2.1"; a number without
            // a dot leaves it unchanged.
            if (sectionNo.Contains("."))
            {
                kapitel = sectionNo.Substring(0, sectionNo.IndexOf("."));
            }

            // For levels -1 and 0, and for building-part headings at level 1, this first row only
            // gives vertical space, and a second row holds the entry.
            Row row = tocPara.Rows.Add();

            // Level -1 resets kapitel to "0" and uses one cell spanning six grid columns and 95%
            // of the width. Only non-Bilag captions go through CreateTextAndDash, which receives
            // pageNoAtBottom by ref.
            if (para.Level == -1)
            {
                kapitel = "0";
                // Space before the entry: 30 for a Bilag heading, otherwise 10.
                if (((CPdfHeading)para).Bilag)
                    row.MinHeight = 30;
                else
                    row.MinHeight = 10;

                row = tocPara.Rows.Add();
                Cell dummyCell = new Cell();
                dummyCell.Fixed = true;
                dummyCell.VerticalAlignment = VerticalAlignment.Top;
                dummyCell.ColSpan = 6;
                dummyCell.PreferredWidth = tocPara.PreferredWidth * 0.95;

                if (!((CPdfHeading)para).Bilag)
                    dummyCell.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, dummyCell.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                else
                    dummyCell.Paragraphs.Add(CreateText(args.CurrentParagraph, sectionCaption, dummyCell.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true));

                row.Cells.Add(dummyCell);
            }
            else if (para.Level == 0)
            {
                // Level 0: a number cell of 1/32 of the width and a caption cell of 0.91875, both
                // bottom-aligned. With the 0.05 page cell this fills the width over 1 + 5 + 1 grid
                // columns.
                row.MinHeight = 10;
                row = tocPara.Rows.Add();
                Cell dummyCell = row.Cells.Add();
                dummyCell.FitToContent = false;
                dummyCell.PreferredWidth = tocPara.PreferredWidth * 0.03125;
                dummyCell.Fixed = true;
                dummyCell.VerticalAlignment = VerticalAlignment.Bottom;
                dummyCell.ColSpan = 1;
                dummyCell.Paragraphs.Add(CreateText(args.CurrentParagraph, sectionNo, dummyCell.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true));

                Cell testcell = new Cell();
                testcell.Fixed = true;
                testcell.VerticalAlignment = VerticalAlignment.Bottom;
                testcell.ColSpan = 5;
                testcell.PreferredWidth = tocPara.PreferredWidth * 0.91875;
                testcell.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, testcell.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                row.Cells.Add(testcell);
            }
            else if (para.Level == 1)
            {
                // Building-part headings at level 1 get a spacer row of height 10; other level-1
                // entries follow the previous row directly.
                if (((CPdfHeading)para).BuildingPart)
                {
                    row.MinHeight = 10;
                    row = tocPara.Rows.Add();
                }

                // An empty 1/32 indent cell, then a number cell (1/16) and a caption cell
                // (0.85625); with the page cell they sum to 1.0 over 1 + 1 + 4 + 1 grid columns.
                Cell dummyCell = row.Cells.Add();
                dummyCell.PreferredWidth = tocPara.PreferredWidth * 0.03125;
                dummyCell.Fixed = true;
                dummyCell.ColSpan = 1;
                dummyCell.VerticalAlignment = VerticalAlignment.Top;

                Cell numberCell = row.Cells.Add();
                numberCell.FitToContent = false;
                numberCell.PreferredWidth = tocPara.PreferredWidth * 0.0625;
                numberCell.Fixed = true;
                numberCell.VerticalAlignment = VerticalAlignment.Top;
                numberCell.ColSpan = 1;
                numberCell.Paragraphs.Add(CreateText(args.CurrentParagraph, sectionNo, numberCell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, ((CPdfHeading)para).BuildingPart));

                Cell testcell = new Cell();
                testcell.Fixed = true;
                testcell.VerticalAlignment = VerticalAlignment.Top;
                testcell.ColSpan = 4;
                testcell.PreferredWidth = tocPara.PreferredWidth * 0.85625;
                testcell.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, testcell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, ((CPdfHeading)para).BuildingPart, ref pageNoAtBottom));
                row.Cells.Add(testcell);
            }
            else if (para.Level == 2)
            {
                // Level 2 indents by 0.09375 over two grid columns, followed by a 0.09375 number
                // cell and a 0.7625 caption cell, again totalling 1.0 with the page cell.
                Cell space = row.Cells.Add();
                space.PreferredWidth = tocPara.PreferredWidth * 0.09375;
                space.Fixed = true;
                space.ColSpan = 2;
                space.VerticalAlignment = VerticalAlignment.Top;

                Cell numberCell = row.Cells.Add();
                numberCell.FitToContent = false;
                numberCell.PreferredWidth = tocPara.PreferredWidth * 0.09375;
                numberCell.Fixed = true;
                numberCell.VerticalAlignment = VerticalAlignment.Top;
                numberCell.ColSpan = 1;
                numberCell.Paragraphs.Add(CreateText(args.CurrentParagraph, sectionNo, numberCell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false));

                Cell testcell = new Cell();
                testcell.Fixed = true;
                testcell.VerticalAlignment = VerticalAlignment.Top;
                testcell.ColSpan = 3;
                testcell.PreferredWidth = tocPara.PreferredWidth * 0.7625;
                testcell.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, testcell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(testcell);
            }
            else if (para.Level == 3)
            {
                // Level 3 indents by 3/16 over three grid columns, with a 1/8 number cell and a
                // 0.6375 caption cell.
                Cell space = row.Cells.Add();
                space.PreferredWidth = tocPara.PreferredWidth * 3 / 16;
                space.Fixed = true;
                space.ColSpan = 3;
                space.VerticalAlignment = VerticalAlignment.Top;

                Cell numberCell = row.Cells.Add();
                numberCell.FitToContent = false;
                numberCell.PreferredWidth = tocPara.PreferredWidth / 8;
                numberCell.Fixed = true;
                numberCell.VerticalAlignment = VerticalAlignment.Top;
                numberCell.ColSpan = 1;
                numberCell.Paragraphs.Add(CreateText(args.CurrentParagraph, sectionNo, numberCell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false));

                Cell testcell = new Cell();
                testcell.Fixed = true;
                testcell.VerticalAlignment = VerticalAlignment.Top;
                testcell.ColSpan = 2;
                testcell.PreferredWidth = tocPara.PreferredWidth * 0.6375;
                testcell.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, testcell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(testcell);
            }
            else if (para.Level == 4)
            {
                // Level 4 indents by 5/16 over four grid columns, with a 0.1375 number cell and a
                // 0.5 caption cell; the caption narrows as the indent grows.
                Cell space = row.Cells.Add();
                space.PreferredWidth = tocPara.PreferredWidth * 5 / 16;
                space.Fixed = true;
                space.ColSpan = 4;
                space.VerticalAlignment = VerticalAlignment.Top;

                Cell numberCell = row.Cells.Add();
                numberCell.FitToContent = false;
                numberCell.PreferredWidth = tocPara.PreferredWidth * 0.1375;
                numberCell.Fixed = true;
                numberCell.VerticalAlignment = VerticalAlignment.Top;
                numberCell.ColSpan = 1;
                numberCell.Paragraphs.Add(CreateText(args.CurrentParagraph, sectionNo, numberCell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false));

                Cell testcell = new Cell();
                testcell.Fixed = true;
                testcell.VerticalAlignment = VerticalAlignment.Top;
                testcell.ColSpan = 1;
                testcell.PreferredWidth = tocPara.PreferredWidth * 0.5;
                testcell.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, testcell.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(testcell);
            }

            // Page column, 5% of the width. Its alignment follows pageNoAtBottom as last set by
            // CreateTextAndDash; for Bilag level -1 entries, which call only CreateText, it keeps
            // the value from an earlier entry.
            Cell cellSideNo = row.Cells.Add();
            cellSideNo.FitToContent = false;
            cellSideNo.PreferredWidth = tocPara.PreferredWidth * 0.05;
            cellSideNo.Fixed = true;
            cellSideNo.ColSpan = 1;
            cellSideNo.VerticalAlignment = pageNoAtBottom ? VerticalAlignment.Bottom : VerticalAlignment.Top;

            // The cast assumes that every heading reaching here is a CPdfHeading; a plain Heading
            // throws InvalidCastException.
            if (!((CPdfHeading)para).Bilag )  
            {
                // Udfør ikke ved bilag, da disse beskrives i afsnittet i basis eller i appendiks og her nemlig ikke beskrives højere op
                TextParagraph text = new TextParagraph();
                text.LineSpacing = (double)pdfDocument.layout.Document.LineSpacing_points;
                text.HorizontalAlignment = HorizontalAlignment.Right;

                // The fragment text is "#p"; levels 0 and -1 use the chapter size with the bold
                // font, deeper levels the sub-chapter size with the regular font, and the
                // GoToAction jumps to the heading paragraph.
                Fragment frag = new Fragment("#p");

                // p-symbol og tilhørende sidetal skal være på samme niveau som xml-niveau
                if (para.Level > 0)
                {
                    frag.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                    frag.Font = pdfDocument.layout.Document.DefaultFont;
                    frag.Bold = false;
                }
                else
                {
                    frag.FontSize = pdfDocument.layout.Document.Toc.ChapterFontSize_points;
                    frag.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    frag.Bold = true;
                }

                frag.Actions.Add(new GoToAction(args.CurrentParagraph));
                text.Fragments.Add(frag);
                cellSideNo.Paragraphs.Add(text);
            }
        }

        // Tilføjer sidehoved og overskrift (og tom tabel til indholdstekst) (1. side i indholdsfortegnelsen)
        internal override void renderTocDefinition(Section crossRef)
        {
            // The revision table goes in at index 1 and the contents table at index 2, where
            // renderTocEntry reads it; Insert(1, ...) needs the section to already hold at least
            // one paragraph.
            crossRef.Paragraphs.Insert(1, CPdfUserB1000Toc.CreateRevisionDataTable(crossRef, pdfDocument));

            Table tocTable = new Table();
            tocTable.ForceWidth = true;
            tocTable.SpacingAfter = 10;
            // Width inside the margins; every cell width in renderTocEntry is a fraction of this
            // value.
            tocTable.PreferredWidth = crossRef.PageSize.Width - crossRef.Margin.Left - crossRef.Margin.Right;
            crossRef.Paragraphs.Insert(2, tocTable);
        }
    }
}
