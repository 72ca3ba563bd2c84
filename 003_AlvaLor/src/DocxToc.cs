/*
 * Inserts a table-of-contents block into a WordDocument's body at construction. The block is a TOC
 * complex field (begin, code, separate and end runs in one paragraph) preceded by a bookmarked
 * entry for the contents page itself with its page number. With restartPagenumber, the TOC1–TOC5
 * styles are re-tabbed and everything goes into a two-cell table whose right cell carries a
 * "Revision" caption. Otherwise the entry and field paragraphs are added directly. Nothing sits
 * between separate and end, so the field shows entries only once it is updated.
 */
using Independentsoft.Office.Word;
using Independentsoft.Office.Word.Styles;
using Independentsoft.Office.Word.Tables;
using Independentsoft.Office.Word.HeaderFooter;
using Independentsoft.Office.Word.Fields;

namespace AlvaLor
{
    public class DocxToc
    {

        /// <summary>
        /// Positions are in dxa, since TOC_TAB also sets a cell width in TableWidthUnit.Dxa.
        /// TOC_TAB is the left cell's width, the dot-leader page tabs sit 50 inside it at 6130, and
        /// REV_TAB (7630) is the further right tab.
        /// </summary>
        private const int TOC_TAB = 6180;private const int REV_TAB = 7630;

        public DocxToc(WordDocument doc, bool restartPagenumber)
        {
            /* Toc anchor */
            BookmarkStart bookmarkStart = new BookmarkStart();
            bookmarkStart.Name = "TocEntryStart";
            // Start and end share ID 101, pairing them into the "TocEntryStart" bookmark around
            // the contents page's own entry run.
            bookmarkStart.ID = 101;
            BookmarkEnd bookmarkEnd = new BookmarkEnd();
            bookmarkEnd.ID = 101;

            /* Fields */
            ComplexField fieldBegin = new ComplexField(ComplexFieldCharacterType.Begin);
            ComplexField fieldEnd = new ComplexField(ComplexFieldCharacterType.End);
            ComplexField fieldSeparate = new ComplexField(ComplexFieldCharacterType.Separate);

            /* Field runs */
            Run fieldBeginRun = new Run();
            fieldBeginRun.Add(fieldBegin);
            Run fieldEndRun = new Run();
            fieldEndRun.Add(fieldEnd);
            Run fieldSeparateRun = new Run();
            fieldSeparateRun.Add(fieldSeparate);

            /* Toc field */
            Independentsoft.Office.Word.Fields.TableOfContents fieldToc = new Independentsoft.Office.Word.Fields.TableOfContents();
            FieldCode fieldCode = new FieldCode(fieldToc);
            // Appends the \n switch with range 6-6 to the generated TOC field code, which in
            // Word's TOC field leaves level-6 entries without page numbers.
            fieldCode.Value += " \\n 6-6";
            Run fieldCodeRun = new Run();
            fieldCodeRun.Add(fieldCode);

            /* Finally our paragraph containing all runs */
            Paragraph praFieldToc = new Paragraph();
            // A complex field needs the order begin, code, separate, end.
            praFieldToc.Add(fieldBeginRun);
            praFieldToc.Add(fieldCodeRun);
            praFieldToc.Add(fieldSeparateRun);
            praFieldToc.Add(fieldEndRun);

            /* The pagenumber */
            Paragraph paraIndholdsfortegnelse = new Paragraph();
            if (restartPagenumber)
            {
                // The style definitions are changed in place, so every paragraph using TOC1–TOC5
                // picks up the new tabs. Other styles are untouched.
                for (int i = 0; i < doc.StyleDefinitions.Styles.Count; ++i)
                {
                    Style s = doc.StyleDefinitions.Styles[i];
                    if (s.Name == DocxStyles.TOC1_STYLE ||
                        s.Name == DocxStyles.TOC2_STYLE ||
                        s.Name == DocxStyles.TOC3_STYLE ||
                        s.Name == DocxStyles.TOC4_STYLE ||
                        s.Name == DocxStyles.TOC5_STYLE)
                    {
                        // RemoveAt(1) needs each of these styles to already hold at least two
                        // tabs. The right tabs added next, dot leader at 6130 and underscore at
                        // 7630, hold the page number and revision columns.
                        s.ParagraphProperties.Tabs.RemoveAt(1); // The remaining always seems to find its way to the end of the page                       
                        s.ParagraphProperties.Tabs.Add(new Tab(TOC_TAB - 50, TabType.Right, TabLeaderCharacter.Dot));
                        s.ParagraphProperties.Tabs.Add(new Tab(REV_TAB, TabType.Right, TabLeaderCharacter.Underscore));
                    }
                }
                // This is the caption row "Kapitel", tab, "Side". The paragraph's right tab at
                // 6130 pushes "Side" over the page-number column.
                Run kapitel = new Run("Kapitel");
                kapitel.AddTab();
                kapitel.AddText("Side");
                Run revi = new Run("Revision");
                Paragraph paraRevisions = new Paragraph();
                paraRevisions.HorizontalTextAlignment = HorizontalAlignmentType.Right;
                paraRevisions.StyleName = "Normal";
                paraRevisions.Add(revi);
                Paragraph paraKapitel = new Paragraph();
                paraKapitel.StyleName = "Normal";
                paraKapitel.Tabs.Add(new Tab(TOC_TAB-50, TabType.Right));
                paraKapitel.Tabs.Add(new Tab(REV_TAB, TabType.Right));
                paraKapitel.Add(kapitel);
                // The contents page lists itself as chapter 0. AddTab(0, Right, Dot) puts a
                // dot-leader right tab before the page number block.
                Run run = new Run("0. Indholdsfortegnelse");
                run.AddTab(0, TabType.Right, TabLeaderCharacter.Dot);
                run.AddPageNumberBlock();
                paraIndholdsfortegnelse.StyleName = DocxStyles.TOC10_STYLE;
                // The paragraph-level tab duplicates the style tab at 6130 so the page number
                // lands at the column edge.
                paraIndholdsfortegnelse.Tabs.Add(new Tab(TOC_TAB-50, TabType.Right, TabLeaderCharacter.Dot)); // Hack to make it stay at the end of the line for a 100% width
                paraIndholdsfortegnelse.Add(bookmarkStart);
                paraIndholdsfortegnelse.Add(run);
                paraIndholdsfortegnelse.Add(bookmarkEnd);
                // One row: the left cell (TOC_TAB wide) holds the captions, the own entry and the
                // TOC field; the right cell holds the right-aligned "Revision" caption.
                Table table = new Table();
                Row row = new Row();
                Cell leftSide = new Cell();
                leftSide.Width = new Width(TableWidthUnit.Dxa, TOC_TAB);
                leftSide.Add(paraKapitel);
                leftSide.Add(paraIndholdsfortegnelse);
                leftSide.Add(praFieldToc);
                row.Add(leftSide);
                Cell revision = new Cell();
                revision.Add(paraRevisions);
                revision.Width = new Width(TableWidthUnit.Dxa, 1450); // 9300-7850
                row.Add(revision);
                table.Add(row);
                doc.Body.Add(table);
            }
            else
            {
                // In the plain layout there is no number prefix, no leader, no table and no style
                // changes. The entry paragraph is added directly before the field paragraph.
                Run run = new Run("Indholdsfortegnelse");
                run.AddTab(0, TabType.Right, TabLeaderCharacter.None);
                run.AddPageNumberBlock();
                paraIndholdsfortegnelse.StyleName = DocxStyles.TOC10_STYLE;
                paraIndholdsfortegnelse.Add(bookmarkStart);
                paraIndholdsfortegnelse.Add(run);
                paraIndholdsfortegnelse.Add(bookmarkEnd);
                doc.Body.Add(paraIndholdsfortegnelse);
                doc.Body.Add(praFieldToc);
            }
        }
    }
}
