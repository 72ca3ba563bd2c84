/*
 * Builds the table-of-contents tables for two listings, a main contents list and a preface list.
 * Each definition method appends a table as the last paragraph of a cross-reference section. Each
 * entry method receives a paragraph through ComposeEntryEventArgs, fetches that last paragraph,
 * and appends a row if the paragraph is a qualifying heading. Rows follow a 120 mm grid: optional
 * indent and number cells, a caption cell built by CreateTextAndDash, and a right-aligned page
 * cell. For CPdfTortalinAnvisning, CPdfTortalinArbejde and CPdfTortalinVejlBasis, the main table
 * is a wide frame around the document's introTable, and entries go into a nested table inside that
 * frame.
 */
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    class CPdfTortalinToc : CPdfToc
    {
        internal CPdfTortalinToc(CPdfDocument pdfDocument)
            : base(pdfDocument)
        {
        }

        /// <summary>
        /// Appends one row to the current contents table for a heading paragraph. Some paragraphs
        /// add nothing: non-headings, headings flagged IgnoreTOC, levels above 4, and unnumbered
        /// headings below level 1 when the parser's skipUnNumberedHeadings is set.
        /// renderTocDefinition must already have run, so that its table is the last paragraph of
        /// crossRef.
        /// </summary>
        internal override void renderTocEntry(CrossreferenceSection crossRef, ComposeEntryEventArgs args)
        {
            if ((args.CurrentParagraph is Heading) == false)
            {
                return;
            }
            Heading heading = (args.CurrentParagraph as Heading);
            // The cast assumes every Heading that reaches this point is a CPdfHeading; any other
            // Heading type would throw InvalidCastException here.
            if (((CPdfHeading)heading).IgnoreTOC == true)
            {
                return;
            }

            // Number and caption are both split out of the single Caption string; an empty number
            // marks the heading as unnumbered for the check below.
            string sectionNumber = CPdfToc.ExtractSectionNumber(heading.Caption);
            string sectionCaption = CPdfToc.ExtractSectionCaption(heading.Caption);
            if (heading.Level > 4)
            {
                return;
            }
            // Fjern unummererede overskrifter
            if (heading.Level>1 && sectionNumber.Length==0 && pdfDocument.parser.skipUnNumberedHeadings)
            {
                // Level 1 headings are kept even when unnumbered, because the check only applies
                // to levels above 1.
                return;
            }
 
            // The definition method appended its table last, so the last paragraph is the target.
            // For the three wide document types this is the outer frame, and the next step
            // descends into the nested table.
            Table table = crossRef.Paragraphs[crossRef.Paragraphs.Count - 1] as Table;
            if (pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis)
            {
                // Rows[0].Cells[2] is the third cell of the frame's top row, and
                // renderTocDefinition put subTable there as its first paragraph. Reordering the
                // cells of that row, or adding a paragraph ahead of subTable, would break this
                // lookup.
                table = (Table)table.Rows[0].Cells[2].Paragraphs[0];
            }
            Row row = new Row();
            // MinHeight is given here as a raw 10.0, not converted through Unit like the widths.
            row.MinHeight = 10.0;

            // Level -1 has no number column: a single caption cell spans all six non-page columns
            // at the full 114 mm.
            if (heading.Level == -1)
            {
                Cell cell1 = new Cell();
                cell1.Fixed = true;
                cell1.VerticalAlignment = VerticalAlignment.Top;
                cell1.PreferredWidth = (double)new Unit(114.0, UnitType.Millimeter);
                cell1.ColSpan = 6;
                cell1.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell1.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                row.Cells.Add(cell1);
                if (table.Rows.Count > 0)
                {
                    // A 5 mm bottom margin on the previous row opens a gap above each entry at
                    // level -1 or 0. The first row of the table has no predecessor, so nothing is
                    // changed for it.
                    table.Rows[table.Rows.Count - 1].Margin.Bottom = (double)new Unit(5.0, UnitType.Millimeter);
                }
            }
            else if (heading.Level == 0)
            {
                // Level 0 puts the number, in bold chapter font, in a 5 mm cell and the caption in
                // 109 mm over five spans, for 5 + 109 = 114 mm over 1 + 5 = 6 spans. Both the
                // fragment and its paragraph carry a GoToAction to the heading.
                TextParagraph tp1 = new TextParagraph();
                Fragment text1 = new Fragment(sectionNumber);
                text1.FontSize = pdfDocument.layout.Document.Toc.ChapterFontSize_points;
                text1.Font = pdfDocument.layout.Document.DefaultBoldFont;
                text1.Bold = true;
                text1.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
                tp1.Fragments.Add(text1);
                tp1.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
                Cell cell1 = new Cell();
                cell1.Fixed = true;
                cell1.VerticalAlignment = VerticalAlignment.Top;
                cell1.PreferredWidth = (double)new Unit(5.0, UnitType.Millimeter);
                cell1.ColSpan = 1;
                cell1.Paragraphs.Add(tp1);
                row.Cells.Add(cell1);

                Cell cell2 = new Cell();
                cell2.Fixed = true;
                cell2.VerticalAlignment = VerticalAlignment.Top;
                cell2.PreferredWidth = (double)new Unit(109.0, UnitType.Millimeter);
                cell2.ColSpan = 5;
                cell2.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell2.PreferredWidth, pdfDocument.layout.Document.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                row.Cells.Add(cell2);

                if (table.Rows.Count > 0)
                {
                    table.Rows[table.Rows.Count - 1].Margin.Bottom = (double)new Unit(5.0, UnitType.Millimeter);
                }
            }
            else if (heading.Level == 1)
            {
                // Levels 1 to 4 share one pattern: an empty indent cell, a number cell and a
                // caption cell, with the indent growing as the level rises. At level 1 the widths
                // are 5 + 10 + 99 = 114 mm over 1 + 1 + 4 = 6 spans.
                Cell cell1 = new Cell();
                cell1.PreferredWidth = (double)new Unit(5.0, UnitType.Millimeter);
                cell1.ColSpan = 1;
                cell1.Fixed = true;
                cell1.VerticalAlignment = VerticalAlignment.Top;
                row.Cells.Add(cell1);

                TextParagraph tp1 = new TextParagraph();
                Fragment text1 = new Fragment(sectionNumber);
                text1.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                text1.Font = pdfDocument.layout.Document.DefaultFont;
                text1.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
                tp1.Fragments.Add(text1);
                Cell cell2 = new Cell();
                cell2.Fixed = true;
                cell2.VerticalAlignment = VerticalAlignment.Top;
                cell2.PreferredWidth = (double)new Unit(10.0, UnitType.Millimeter);
                cell2.ColSpan = 1;
                cell2.Paragraphs.Add(tp1);
                row.Cells.Add(cell2);

                Cell cell3 = new Cell();
                cell3.Fixed = true;
                cell3.VerticalAlignment = VerticalAlignment.Top;
                cell3.PreferredWidth = (double)new Unit(99.0, UnitType.Millimeter);
                cell3.ColSpan = 4;
                // Sublevels pass false where levels -1 and 0 pass true as the fourth
                // CreateTextAndDash argument, and they use the subchapter font size instead of the
                // chapter size.
                cell3.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell3.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(cell3);
            }
            else if (heading.Level == 2)
            {
                // Level 2: 15 + 13 + 86 = 114 mm, spans 2 + 1 + 3 = 6.
                Cell cell1 = new Cell();
                cell1.PreferredWidth = (double)new Unit(15.0, UnitType.Millimeter);
                cell1.ColSpan = 2;
                cell1.Fixed = true;
                cell1.VerticalAlignment = VerticalAlignment.Top;
                row.Cells.Add(cell1);

                TextParagraph tp1 = new TextParagraph();
                Fragment text1 = new Fragment(sectionNumber);
                text1.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                text1.Font = pdfDocument.layout.Document.DefaultFont;
                text1.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
                tp1.Fragments.Add(text1);
                Cell cell2 = new Cell();
                cell2.Fixed = true;
                cell2.VerticalAlignment = VerticalAlignment.Top;
                cell2.PreferredWidth = (double)new Unit(13.0, UnitType.Millimeter);
                cell2.ColSpan = 1;
                cell2.Paragraphs.Add(tp1);
                row.Cells.Add(cell2);

                Cell cell3 = new Cell();
                cell3.Fixed = true;
                cell3.VerticalAlignment = VerticalAlignment.Top;
                cell3.PreferredWidth = (double)new Unit(86.0, UnitType.Millimeter);
                cell3.ColSpan = 3;
                cell3.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell3.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(cell3);
            }
            else if (heading.Level == 3)
            {
                // Level 3: 28 + 16 + 70 = 114 mm, spans 3 + 1 + 2 = 6.
                Cell cell1 = new Cell();
                cell1.PreferredWidth = (double)new Unit(28.0, UnitType.Millimeter);
                cell1.ColSpan = 3;
                cell1.Fixed = true;
                cell1.VerticalAlignment = VerticalAlignment.Top;
                row.Cells.Add(cell1);

                TextParagraph tp1 = new TextParagraph();
                Fragment text1 = new Fragment(sectionNumber);
                text1.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                text1.Font = pdfDocument.layout.Document.DefaultFont;
                text1.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
                tp1.Fragments.Add(text1);
                Cell cell2 = new Cell();
                cell2.Fixed = true;
                cell2.VerticalAlignment = VerticalAlignment.Top;
                cell2.PreferredWidth = (double)new Unit(16.0, UnitType.Millimeter);
                cell2.ColSpan = 1;
                cell2.Paragraphs.Add(tp1);
                row.Cells.Add(cell2);

                Cell cell3 = new Cell();
                cell3.Fixed = true;
                cell3.VerticalAlignment = VerticalAlignment.Top;
                cell3.PreferredWidth = (double)new Unit(70.0, UnitType.Millimeter);
                cell3.ColSpan = 2;
                cell3.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell3.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(cell3);
            }
            else if (heading.Level == 4)
            {
                // Level 4: 44 + 19 + 51 = 114 mm, spans 4 + 1 + 1 = 6, leaving the narrowest
                // caption column of all levels.
                Cell cell1 = new Cell();
                cell1.PreferredWidth = (double)new Unit(44.0, UnitType.Millimeter);
                cell1.ColSpan = 4;
                cell1.Fixed = true;
                cell1.VerticalAlignment = VerticalAlignment.Top;
                row.Cells.Add(cell1);

                TextParagraph tp1 = new TextParagraph();
                Fragment text1 = new Fragment(sectionNumber);
                text1.FontSize = pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
                text1.Font = pdfDocument.layout.Document.DefaultFont;
                text1.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
                tp1.Fragments.Add(text1);
                Cell cell2 = new Cell();
                cell2.Fixed = true;
                cell2.VerticalAlignment = VerticalAlignment.Top;
                cell2.PreferredWidth = (double)new Unit(19.0, UnitType.Millimeter);
                cell2.ColSpan = 1;
                cell2.Paragraphs.Add(tp1);
                row.Cells.Add(cell2);

                Cell cell3 = new Cell();
                cell3.Fixed = true;
                cell3.VerticalAlignment = VerticalAlignment.Top;
                cell3.PreferredWidth = (double)new Unit(51.0, UnitType.Millimeter);
                cell3.ColSpan = 1;
                cell3.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell3.PreferredWidth, pdfDocument.layout.Document.Toc.SubChapterFontSize_points, false, ref pageNoAtBottom));
                row.Cells.Add(cell3);
            }
            // The page cell is built for every level that gets this far. A level below -1 matches
            // none of the branches above, so its row holds only this cell.
            TextParagraph tp = new TextParagraph();
            tp.LineSpacing = pdfDocument.layout.Document.LineSpacing_points;
            tp.HorizontalAlignment = HorizontalAlignment.Right;
            Fragment text4 = new Fragment("#p");
            // Levels -1 and 0 get the chapter size and the bold default font; higher levels get
            // the subchapter size and the regular font, matching the captions built above.
            text4.FontSize = heading.Level <= 0 ? pdfDocument.layout.Document.Toc.ChapterFontSize_points : pdfDocument.layout.Document.Toc.SubChapterFontSize_points;
            text4.Font = heading.Level <= 0 ? pdfDocument.layout.Document.DefaultBoldFont : pdfDocument.layout.Document.DefaultFont;
            text4.Bold = heading.Level <= 0 ? true : false;
            text4.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
            tp.Fragments.Add(text4);

            // The 6 mm page cell brings the row to 114 + 6 = 120 mm over seven spans.
            // row.Cells.Add() creates and appends it in one call, so it lands after the cells
            // added earlier.
            Cell cell4 = row.Cells.Add();
            cell4.Fixed = true;
            cell4.PreferredWidth = (double)new Unit(6.0, UnitType.Millimeter);
            cell4.ColSpan = 1;
            cell4.Paragraphs.Add(tp);
            // pageNoAtBottom was passed by ref to CreateTextAndDash for this row's caption, so the
            // value it holds after that call decides whether the page number aligns to the bottom
            // or the top of the cell.
            cell4.VerticalAlignment = pageNoAtBottom ? TallComponents.PDF.Layout.VerticalAlignment.Bottom : TallComponents.PDF.Layout.VerticalAlignment.Top;

            // The row is attached only after all its cells are built, so the early returns above
            // leave the table unchanged.
            table.Rows.Add(row);
        }
    

    
        /// <summary>
        /// Creates the contents table and appends it to crossRef, where renderTocEntry later finds
        /// it as the last paragraph. The three wide document types get a 370 mm frame (120 + 130 +
        /// 120) whose outer columns hold cells from the document's introTable. Other documents get
        /// an empty 120 mm table.
        /// </summary>
        internal override void renderTocDefinition(Section crossRef)
        {
            Table table = new Table();
            table.ForceWidth = true;
            table.SpacingAfter = 10.0;
            if (pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis)
            {
                table.PreferredWidth = (double)new Unit(370.0, UnitType.Millimeter);
            }
            else
            {
                table.PreferredWidth = (double)new Unit(120.0, UnitType.Millimeter);
            }

            if (pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis)
            {
                Table introTable;
                // The enclosing check guarantees the document is one of these three types, so
                // exactly one branch supplies introTable.
                if (pdfDocument is CPdfTortalinAnvisning)
                {
                    introTable = ((CPdfTortalinAnvisning)pdfDocument).introTable;
                }
                else if (pdfDocument is CPdfTortalinArbejde)
                {
                    introTable = ((CPdfTortalinArbejde)pdfDocument).introTable;
                }
                else
                {
                    introTable = ((CPdfTortalinVejlBasis)pdfDocument).introTable;
                }


                // The top row holds three cells: the first cell of introTable's first row (or a
                // blank 120 mm cell if introTable has no rows), then a blank 130 mm gap, then the
                // 120 mm cell holding the nested table that entries fill.
                Row rowUnder = table.Rows.Add();
                if (introTable.Rows.Count>0)
                {
                    rowUnder.Cells.Add(introTable.Rows[0].Cells[0]);
                }
                else
                {
                    Cell cell1Unl = new Cell();
                    cell1Unl.PreferredWidth = (double)new Unit(120.0, UnitType.Millimeter);
                    cell1Unl.Fixed = true;
                    cell1Unl.VerticalAlignment = TallComponents.PDF.Layout.VerticalAlignment.Top;
                    cell1Unl.FitToContent = false;
                    cell1Unl.ColSpan = 1;
                    rowUnder.Cells.Add(cell1Unl);
                }
                Cell cell2Unl = new Cell();
                cell2Unl.PreferredWidth = (double)new Unit(130.0, UnitType.Millimeter);
                cell2Unl.Fixed = true;
                cell2Unl.VerticalAlignment = TallComponents.PDF.Layout.VerticalAlignment.Top;
                cell2Unl.FitToContent = false;
                cell2Unl.ColSpan = 1;
                rowUnder.Cells.Add(cell2Unl);

                // Øverste række med tabel til højre
                Table subTable = new Table();
                subTable.PreferredWidth = (double)new Unit(120.0, UnitType.Millimeter);

                Cell cell3 = new Cell();
                cell3.PreferredWidth = (double)new Unit(120.0, UnitType.Millimeter);
                cell3.Fixed = true;
                cell3.VerticalAlignment = TallComponents.PDF.Layout.VerticalAlignment.Top;
                cell3.FitToContent = false;
                cell3.ColSpan = 1;
                // subTable becomes the first paragraph of the third cell in the first row, which
                // is exactly where renderTocEntry looks for it.
                cell3.Paragraphs.Add(subTable);
                rowUnder.Cells.Add(cell3);

                Row rowUnderUnder = table.Rows.Add();
                // A 10 mm empty row separates the top row from the row below it.
                rowUnderUnder.MinHeight = (double)new Unit(10.0, UnitType.Millimeter);

                // The third row has blank 120 mm and 130 mm cells, then the third cell of
                // introTable's first row (or a blank), which places that content under the
                // contents list on the right.
                Row rowUnderUnderUnder = table.Rows.Add();
                Cell cell1Unluu = new Cell();
                cell1Unluu.PreferredWidth = (double)new Unit(120.0, UnitType.Millimeter);
                cell1Unluu.Fixed = true;
                cell1Unluu.VerticalAlignment = TallComponents.PDF.Layout.VerticalAlignment.Top;
                cell1Unluu.FitToContent = false;
                cell1Unluu.ColSpan = 1;
                rowUnderUnderUnder.Cells.Add(cell1Unluu);
                Cell cell2Unluu = new Cell();
                cell2Unluu.PreferredWidth = (double)new Unit(130.0, UnitType.Millimeter);
                cell2Unluu.Fixed = true;
                cell2Unluu.VerticalAlignment = TallComponents.PDF.Layout.VerticalAlignment.Top;
                cell2Unluu.FitToContent = false;
                cell2Unluu.ColSpan = 1;
                rowUnderUnderUnder.Cells.Add(cell2Unluu);
                if (introTable.Rows.Count > 0)
                {
                    rowUnderUnderUnder.Cells.Add(introTable.Rows[0].Cells[2]);
                }
                else
                {
                    Cell cell3Unluu = new Cell();
                    cell3Unluu.PreferredWidth = (double)new Unit(120.0, UnitType.Millimeter);
                    cell3Unluu.Fixed = true;
                    cell3Unluu.VerticalAlignment = TallComponents.PDF.Layout.VerticalAlignment.Top;
                    cell3Unluu.FitToContent = false;
                    cell3Unluu.ColSpan = 1;
                    rowUnderUnderUnder.Cells.Add(cell3Unluu);
                }
                // Remarks
                if (introTable.Rows.Count > 1)
                {
                    // Each later intro row becomes one frame row: its first and third cells with a
                    // blank 130 mm cell between them. For example, an introTable with 3 rows adds
                    // 2 such rows after the third row.
                    for (int i = 1; i < introTable.Rows.Count; i++)
                    {
                        Row remarkRow = table.Rows.Add();
                        remarkRow.Cells.Add(introTable.Rows[i].Cells[0]);
                        Cell cell2 = new Cell();
                        cell2.PreferredWidth = (double)new Unit(130.0, UnitType.Millimeter);
                        cell2.Fixed = true;
                        cell2.VerticalAlignment = TallComponents.PDF.Layout.VerticalAlignment.Top;
                        cell2.FitToContent = false;
                        cell2.ColSpan = 1;
                        remarkRow.Cells.Add(cell2);
                        remarkRow.Cells.Add(introTable.Rows[i].Cells[2]);
                    }
               }
            }
            // The table is appended last in both branches, so renderTocEntry's last-paragraph
            // lookup finds it.
            crossRef.Paragraphs.Add(table);
        }

        /// <summary>
        /// Preface variant of the entry method. Only headings at level 0 or below that are not
        /// flagged IgnorePrefaceTOC get a row, followed by a spacer row. Non-heading paragraphs
        /// fail the null check and add nothing. Font sizes come from Preface.Toc, reached by
        /// casting the layout document to PdfTortalinDocLayout.
        /// </summary>
        internal void renderPrefaceTocEntry(CrossreferenceSection crossRef, ComposeEntryEventArgs args)
        {
            if ((args.CurrentParagraph as Heading) != null)
            {
                Heading heading = (args.CurrentParagraph as Heading);
                if (((CPdfHeading)heading).IgnorePrefaceTOC == true)
                {
                    return;
                }

                int level = heading.Level;
                if (level > 0)
                {
                    return;
                }

                string sectionNumber = CPdfToc.ExtractSectionNumber(heading.Caption);
                string sectionCaption = CPdfToc.ExtractSectionCaption(heading.Caption);

                // The table appended by renderPrefaceTocDefinition must still be the last
                // paragraph of crossRef.
                Table table = crossRef.Paragraphs[crossRef.Paragraphs.Count - 1] as Table;

                Row row = new Row();
                // Unlike renderTocEntry, the row is added to the table before its cells are built,
                // so the cells below fill a row that is already in place.
                table.Rows.Add(row);

                // A numbered entry lays out as 5 mm bold number + 105 mm caption + 10 mm page =
                // 120 mm. An unnumbered entry gives the caption 110 mm over two spans instead,
                // keeping the same total width and column count.
                if (sectionNumber != "")
                {
                    Cell cell1 = new Cell();
                    cell1.FitToContent = false;
                    cell1.VerticalAlignment = VerticalAlignment.Top;
                    cell1.PreferredWidth = (double)new Unit(5.0, UnitType.Millimeter);
                    cell1.ColSpan = 1;
                    TextParagraph tp1 = new TextParagraph();
                    Fragment text1 = new Fragment(sectionNumber);
                    text1.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Toc.ChapterFontSize_points;
                    text1.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    text1.Bold = true;
                    text1.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(heading));
                    tp1.Fragments.Add(text1);
                    cell1.Paragraphs.Add(tp1);
                    row.Cells.Add(cell1);
                }
                Cell cell2 = new Cell();
                cell2.VerticalAlignment = VerticalAlignment.Top;
                cell2.FitToContent = false;

                if (sectionNumber != "")
                {
                    cell2.PreferredWidth = (double)new Unit(105.0, UnitType.Millimeter);
                    cell2.ColSpan = 1;
                    cell2.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell2.PreferredWidth, ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                }
                else
                {
                    cell2.PreferredWidth = (double)new Unit(110.0, UnitType.Millimeter);
                    cell2.ColSpan = 2;
                    cell2.Paragraphs.Add(CreateTextAndDash(args.CurrentParagraph, sectionCaption, cell2.PreferredWidth, ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Toc.ChapterFontSize_points, true, ref pageNoAtBottom));
                }    
                row.Cells.Add(cell2);

                TextParagraph tp = new TextParagraph();
                tp.HorizontalAlignment = HorizontalAlignment.Right;
                Fragment text4 = new Fragment("#p");
                text4.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Toc.ChapterFontSize_points;
                // The preface page number uses the regular default font and is not bold, even
                // though the caption above passes true to CreateTextAndDash.
                text4.Font = pdfDocument.layout.Document.DefaultFont;
                text4.Bold = false;
                text4.Actions.Add(new TallComponents.PDF.Layout.Actions.GoToAction(args.CurrentParagraph));
                tp.Fragments.Add(text4);

                Cell cell4 = row.Cells.Add();
                // As in the main list, the value left in pageNoAtBottom by this row's
                // CreateTextAndDash call sets the vertical alignment of the page number.
                cell4.VerticalAlignment = pageNoAtBottom ? TallComponents.PDF.Layout.VerticalAlignment.Bottom : TallComponents.PDF.Layout.VerticalAlignment.Top;
                cell4.FitToContent = false;
                cell4.PreferredWidth = (double)new Unit(10.0, UnitType.Millimeter);
                cell4.ColSpan = 1;
                cell4.Paragraphs.Add(tp);

                // Efter afsluttet indgang, skal der efterfølgende linie introduceres for at skabe luft mellem indgangene
                Row row2 = new Row();
                row2.MinHeight = (double)new Unit(10.0, UnitType.Millimeter);
                table.Rows.Add(row2);
            }
           
        }

        /// <summary>
        /// Appends an empty 120 mm table to crossRef. renderPrefaceTocEntry fills this table, so it
        /// must remain the last paragraph while entries are added.
        /// </summary>
        internal void renderPrefaceTocDefinition(Section crossRef)
        {
            Table table = new Table();
            table.ForceWidth = true;
            table.PreferredWidth = (double)new Unit(120.0, UnitType.Millimeter);
            table.SpacingAfter = 10.0;
            crossRef.Paragraphs.Add(table);
        }
    }
}
