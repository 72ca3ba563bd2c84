using System;
using System.IO;
using System.Xml;
using Independentsoft.Office.Word;
using Independentsoft.Office.Word.Sections;
using Independentsoft.Office.Word.HeaderFooter;
using Independentsoft.Office.Word.Styles;
using Independentsoft.Office.Word.Tables;

namespace AlvaLor
{
    /// <summary>
    /// Builds the Word document for DocxXMLParser: the parser hands on each element, and this writes
    /// paragraphs, runs, lists, tables and images into the body. Subclasses write the headings and
    /// decide where sections start. A section is attached to the paragraph that ends it, so the
    /// section made at a new chapter carries the header of the chapter before; the body's own
    /// section, the last one, gets its header when the document is finished.
    /// </summary>
    internal abstract class DocxDocument
    {
        protected DocxXMLParser mParser;
        protected HeaderFooterFactory mHeaderFactory;
        protected UKGLayoutFactory mUKGLayoutFactory;
        protected Footer mFooter;
        protected bool mUseHighLight;
        protected bool mSkipUnnumberedHeadings;
        protected bool mTortalinParadigm;
        protected bool mRestartPageNumber;
        protected bool mAppendixSection;
        protected bool mInChp4;
        /// <summary>Set when a landscape section has been put in since the last chapter section.</summary>
        protected bool mSectionContainingLandscape;
        /// <summary>True until the chapter's first landscape section; that one keeps the chapter's page restart.</summary>
        protected bool mFirstLandscapeInSection = true;
        /// <summary>
        /// Bookmark IDs: TocEntry counts up from 1 below DocxToc's 101, Chapter from 7000, above the
        /// 1000-6999 header ranges and below the footer's 10000.
        /// </summary>
        protected int mTocBookmarkCounter = 1;
        protected int mPageBookmarkCounter = 7000;

        private WordDocument mDocument;
        private bool mFirstHeading = true;
        private string mListType = "b";
        private int mListItemNumber;

        internal DocxDocument(DocxXMLParser parser, bool useHighLight, bool skipUnnumberedHeadings,
            bool tortalinParadigm, HeaderFooterFactory factory, UKGLayoutFactory ukgFactory)
        {
            mParser = parser;
            mUseHighLight = useHighLight;
            mSkipUnnumberedHeadings = skipUnnumberedHeadings;
            mTortalinParadigm = tortalinParadigm;
            mHeaderFactory = factory;
            mUKGLayoutFactory = ukgFactory;
        }

        #region Override these to get page/chapter names
        protected abstract void DocumentFinished();
        protected abstract void CreateHeading(XmlNode genericNode, bool firstTime_, int sectionLevel);
        public abstract string GetCurrentChapterName();
        public abstract string GetCurrentSubChapterName();
        public abstract string GetCurrentPageNumberMarker();
        public abstract int GetCurrentChapterNumber();
        #endregion

        protected Body Body { get { return mDocument.Body; } }

        /// <summary>The section being written: the body's own section, which ends the document.</summary>
        protected Section CurrentSection { get { return mDocument.Body.Section; } }

        protected virtual Section CreateSection()
        {
            return new Section();
        }

        protected static void OnLog(string message)
        {
            DocxXMLParser.OnLog(message);
        }

        /// <summary>
        /// Every document but a building description opens with the table of contents.
        /// </summary>
        internal void CreateDocument(string docType, bool restartPageNumber)
        {
            mRestartPageNumber = restartPageNumber;
            mDocument = new WordDocument();
            AddStyles();
            Body.Section.PageSize = new PageSize(DocxFormat.A4_WIDTH, DocxFormat.A4_HEIGHT);
            Body.Section.PageMargins = new PageMargins();
            mFooter = mHeaderFactory.GetFooter(HeaderFooterFactory.Orientation.HORIZONTAL);
            if (docType != "BuildingPart")
            {
                new DocxToc(mDocument, restartPageNumber);
            }
        }

        private void AddStyles()
        {
            StyleDefinitions styles = mDocument.StyleDefinitions;
            styles.Styles.Add(new Style(DocxStyles.NORMAL_STYLE) { FontSize = 10 });
            foreach (string name in new string[] { DocxStyles.TEXT_STYLE, DocxStyles.BULLETS_STYLE, DocxStyles.HEADER_STYLE, DocxStyles.PAGE_NUMBER_STYLE })
            {
                styles.Styles.Add(new Style(name) { BasedOn = DocxStyles.NORMAL_STYLE });
            }
            string[] headings = { DocxStyles.HEADING1_STYLE, DocxStyles.HEADING2_STYLE, DocxStyles.HEADING3_STYLE, DocxStyles.HEADING4_STYLE,
                DocxStyles.HEADING5_STYLE, DocxStyles.HEADING6_STYLE, DocxStyles.HEADING7_STYLE, DocxStyles.HEADING8_STYLE };
            for (int i = 0; i < headings.Length; i++)
            {
                Style s = new Style(headings[i]) { BasedOn = DocxStyles.NORMAL_STYLE, Bold = true, FontSize = i == 0 ? 14 : i == 1 ? 12 : 10 };
                s.ParagraphProperties.OutlineLevel = i;
                styles.Styles.Add(s);
            }
            Style app = new Style(DocxStyles.HEADING_APP_STYLE) { BasedOn = DocxStyles.NORMAL_STYLE, Bold = true, FontSize = 14 };
            app.ParagraphProperties.OutlineLevel = 0;
            styles.Styles.Add(app);
            // A TOC style holds a number tab and the page number tab at the right margin; DocxToc
            // swaps the second for its own when page numbers restart per chapter.
            int right = DocxFormat.A4_WIDTH - 2 * new PageMargins().Left;
            foreach (string name in new string[] { DocxStyles.TOC1_STYLE, DocxStyles.TOC2_STYLE, DocxStyles.TOC3_STYLE, DocxStyles.TOC4_STYLE,
                DocxStyles.TOC5_STYLE, DocxStyles.TOC6_STYLE, DocxStyles.TOC10_STYLE })
            {
                Style s = new Style(name) { BasedOn = DocxStyles.NORMAL_STYLE };
                s.ParagraphProperties.Tabs.Add(new Tab(567, TabType.Left));
                s.ParagraphProperties.Tabs.Add(new Tab(right, TabType.Right, TabLeaderCharacter.Dot));
                styles.Styles.Add(s);
            }
        }

        /// <summary>
        /// "4.2 Murværk" gives { "4.2", "Murværk" } and "4.2" alone { "4.2" }; a heading that does not
        /// start with a number gives { "", heading }.
        /// </summary>
        protected string[] SplitChapterName(string s)
        {
            string[] parts = s.Trim().Split(new char[] { ' ' }, 2);
            string number = parts[0].TrimEnd('.');
            if (number.Length == 0 || !Char.IsDigit(number[0]) || number.Replace(".", "").Trim("0123456789".ToCharArray()).Length > 0)
            {
                return new string[] { "", s.Trim() };
            }
            return parts.Length > 1 ? new string[] { parts[0], parts[1].Trim() } : new string[] { parts[0] };
        }

        /// <summary>
        /// A heading in the style of its level (an appendix chapter in the appendix style). A heading
        /// left out of the table of contents, or an unnumbered one when those are skipped, is written
        /// as bold body text.
        /// </summary>
        protected Paragraph ChapterHeading(string[] sa, int sectionLevel, bool inToc, bool buildingPart, bool appendix)
        {
            string text = sa.Length > 1 ? (sa[0].Length > 0 ? sa[0] + " " + sa[1] : sa[1]) : sa[0];
            Paragraph paragraph = new Paragraph();
            Run run = new Run(text);
            if (inToc && !(mSkipUnnumberedHeadings && sa[0].Length == 0))
            {
                string[] headings = { DocxStyles.HEADING1_STYLE, DocxStyles.HEADING2_STYLE, DocxStyles.HEADING3_STYLE, DocxStyles.HEADING4_STYLE,
                    DocxStyles.HEADING5_STYLE, DocxStyles.HEADING6_STYLE, DocxStyles.HEADING7_STYLE, DocxStyles.HEADING8_STYLE };
                paragraph.StyleName = appendix && sectionLevel == 0 ? DocxStyles.HEADING_APP_STYLE : headings[Math.Min(sectionLevel, headings.Length - 1)];
            }
            else
            {
                paragraph.StyleName = DocxStyles.TEXT_STYLE;
                run.Bold = true;
            }
            paragraph.Add(run);
            return paragraph;
        }

        /// <summary>
        /// The line naming who prepared, checked and approved the description, set out on the
        /// layout's indent and two tab stops.
        /// </summary>
        protected Paragraph UKGParagraph(UKGLayout layout)
        {
            Brugerstamdata data = mParser.stamdata.Brugerstamdata;
            Paragraph paragraph = new Paragraph();
            paragraph.StyleName = DocxStyles.TEXT_STYLE;
            paragraph.Indentation = new Indentation();
            paragraph.Indentation.Left = layout.Indentation;
            paragraph.Tabs.Add(new Tab(layout.Tab1, layout.Tab1Type));
            paragraph.Tabs.Add(new Tab(layout.Tab2, layout.Tab2Type));
            Run run = new Run("Udarbejdet: " + data.Udarbejdet);
            run.AddTab();
            run.AddText("Kontrol: " + data.Kontrol);
            run.AddTab();
            run.AddText("Godkendt: " + data.Godkendt);
            paragraph.Add(run);
            return paragraph;
        }

        /// <summary>The level is the number of enclosing sections; a top-level section is 0.</summary>
        internal void AddAfsnit(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            int level = 0;
            for (XmlNode node = genericNode.ParentNode; node != null; node = node.ParentNode)
            {
                if (node.Name == "afsnit") level++;
            }
            CreateHeading(genericNode, mFirstHeading, level);
            mFirstHeading = false;
            mParser.RecurseToChildren(genericNode, Body, null, Body);
        }

        internal void AddToColumn(XmlNode genericNode, object current)
        {
            mParser.RecurseToChildren(genericNode, Body, null, Body);
        }

        private static string Attribute(XmlNode node, string name)
        {
            XmlNode attribute = node.Attributes == null ? null : node.Attributes.GetNamedItem(name);
            return attribute == null ? null : attribute.Value;
        }

        /// <summary>Where a block goes: the body or cell being filled, or the one holding the paragraph.</summary>
        private BlockContainer Container(object current, object parent)
        {
            return current as BlockContainer ?? parent as BlockContainer ?? Body;
        }

        /// <summary>
        /// Indents come in points (marginLeft, and textIndent for the first line, negative for a
        /// hanging one); alignment is left, center, right or justify.
        /// </summary>
        private Paragraph NewParagraph(XmlNode genericNode, string styleName)
        {
            Paragraph paragraph = new Paragraph();
            paragraph.StyleName = styleName;
            int marginLeft, textIndent;
            int.TryParse(Attribute(genericNode, "marginLeft"), out marginLeft);
            int.TryParse(Attribute(genericNode, "textIndent"), out textIndent);
            if (marginLeft != 0 || textIndent != 0)
            {
                paragraph.Indentation = new Indentation();
                paragraph.Indentation.Left = marginLeft * 20;
                paragraph.Indentation.FirstLine = Math.Max(textIndent, 0) * 20;
                paragraph.Indentation.Hanging = Math.Max(-textIndent, 0) * 20;
            }
            switch (Attribute(genericNode, "align"))
            {
                case "center": paragraph.HorizontalTextAlignment = HorizontalAlignmentType.Center; break;
                case "right": paragraph.HorizontalTextAlignment = HorizontalAlignmentType.Right; break;
                case "justify": paragraph.HorizontalTextAlignment = HorizontalAlignmentType.Both; break;
            }
            return paragraph;
        }

        internal void AddParagraph(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            BlockContainer container = Container(current, parent);
            Paragraph paragraph = NewParagraph(genericNode, DocxStyles.TEXT_STYLE);
            container.Add(paragraph);
            mParser.RecurseToChildren(genericNode, paragraph, container, parentColumn);
        }

        /// <summary>
        /// One run for the text element, with its character attributes; like the PDF writer, the
        /// font and size come from the style, save the Symbol font. The background colour is used
        /// only with highlighted comments.
        /// </summary>
        private Run TextRun(XmlNode genericNode)
        {
            Run run = new Run();
            run.Bold = Attribute(genericNode, "bold") == "true";
            run.Italic = Attribute(genericNode, "italic") == "true";
            run.Strike = Attribute(genericNode, "strike") == "true";
            run.Underline = Attribute(genericNode, "doubleunderline") == "true" ? UnderlineType.Double
                : Attribute(genericNode, "underline") == "true" ? UnderlineType.Single : UnderlineType.None;
            run.VerticalTextAlignment = Attribute(genericNode, "superscript") == "true" ? VerticalTextAlignment.Superscript
                : Attribute(genericNode, "subscript") == "true" ? VerticalTextAlignment.Subscript : VerticalTextAlignment.Baseline;
            if (Attribute(genericNode, "fontfamily") == "Symbol") run.FontName = "Symbol";
            if (!String.IsNullOrEmpty(Attribute(genericNode, "fontforeground"))) run.TextColor = Attribute(genericNode, "fontforeground");
            if (mUseHighLight && !String.IsNullOrEmpty(Attribute(genericNode, "fontbackground"))) run.BackgroundColor = Attribute(genericNode, "fontbackground");
            foreach (XmlNode node in genericNode.ChildNodes)
            {
                if (node.Name == "nylinje") run.AddLineBreak();
                else if (node.Name == "nobreakspace") run.AddText("\u00A0");
                else if (node.NodeType == XmlNodeType.Text || node.NodeType == XmlNodeType.CDATA) run.AddText(node.Value);
            }
            return run;
        }

        /// <summary>Text outside a paragraph has nowhere to go and is left out.</summary>
        internal object AddText(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            Paragraph paragraph = current as Paragraph;
            if (paragraph == null) return null;
            Run run = TextRun(genericNode);
            paragraph.Add(run);
            return run;
        }

        /// <summary>A link to the "ressource" address; without one it is plain text.</summary>
        internal void AddURI(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            string target = Attribute(genericNode, "ressource");
            if (target == null || !(current is Paragraph))
            {
                AddText(genericNode, current, parent, parentColumn);
                return;
            }
            Hyperlink link = new Hyperlink(target);
            link.Add(TextRun(genericNode));
            ((Paragraph)current).Add(link);
        }

        /// <summary>
        /// Type "b" gives bullets, "a" a), b) and "1" 1., 2.; another type keeps the previous
        /// list's. Numbering starts at "start", else at 1.
        /// </summary>
        internal void AddList(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            string type = Attribute(genericNode, "type");
            if (type == "b" || type == "a" || type == "1") mListType = type;
            int start;
            mParser.ItemNewStartAt = int.TryParse(Attribute(genericNode, "start"), out start) ? start : 1;
            mParser.RecurseToChildren(genericNode, current, parent, parentColumn);
        }

        /// <summary>A list item is a paragraph of its own, led by its bullet or number and a tab.</summary>
        internal void AddListItem(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            BlockContainer container = Container(current, parent);
            mListItemNumber = mParser.ItemNewStart ? mParser.ItemNewStartAt : mListItemNumber + 1;
            mParser.ItemNewStart = false;
            Paragraph paragraph = NewParagraph(genericNode, DocxStyles.BULLETS_STYLE);
            if (paragraph.Indentation == null) paragraph.Indentation = new Indentation();
            paragraph.Indentation.Left += 360;
            paragraph.Indentation.Hanging = 360;
            paragraph.Indentation.FirstLine = 0;
            Run label = new Run(mListType == "b" ? "\u2022" : mListType == "a" ? (char)('a' + mListItemNumber - 1) + ")" : mListItemNumber + ".");
            label.AddTab();
            paragraph.Add(label);
            container.Add(paragraph);
            mParser.RecurseToChildren(genericNode, paragraph, container, parentColumn);
        }

        internal void AddPageBreak(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            Paragraph paragraph = new Paragraph();
            Run run = new Run();
            run.AddPageBreak();
            paragraph.Add(run);
            Container(current, parent).Add(paragraph);
        }

        /// <summary>
        /// A table in the text width with single lines. A table for vertical export gets landscape
        /// pages of its own: a section break before it and one after it.
        /// </summary>
        internal void AddTable(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            BlockContainer container = Container(current, parent);
            bool landscape = container == Body && Attribute(genericNode, "vertikaleksport") == "true";
            if (landscape)
            {
                // The first landscape break in a chapter ends the chapter's first section, which
                // keeps the chapter's page restart; later parts continue the numbering.
                EndSection(false, mRestartPageNumber && mFirstLandscapeInSection ? 1 : -1);
                mFirstLandscapeInSection = false;
            }
            Table table = new Table();
            table.BorderStyle = StandardBorderStyle.Single;
            container.Add(table);
            mParser.RecurseToChildren(genericNode, table, container, parentColumn);
            if (landscape)
            {
                EndSection(true, -1);
                mSectionContainingLandscape = true;
            }
        }

        private void EndSection(bool landscape, int firstPageNumber)
        {
            Section section = new Section();
            section.PageMargins = Body.Section.PageMargins;
            section.PageSize = landscape ? new PageSize(DocxFormat.A4_HEIGHT, DocxFormat.A4_WIDTH) : Body.Section.PageSize;
            if (landscape) section.PageSize.Orientation = PageOrientation.Landscape;
            section.PageNumberingSettings.FirstPageNumber = firstPageNumber;
            section.Header = mHeaderFactory.GetHeader(landscape ? HeaderFooterFactory.Orientation.VERTICAL : HeaderFooterFactory.Orientation.HORIZONTAL, !mAppendixSection);
            section.Footer = mFooter;
            Paragraph paragraph = new Paragraph();
            paragraph.Section = section;
            Body.Add(paragraph);
        }

        internal void AddRow(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            Table table = current as Table;
            if (table == null) return;
            Row row = new Row();
            table.Add(row);
            mParser.RecurseToChildren(genericNode, row, table, parentColumn);
        }

        /// <summary>The cell width comes in points.</summary>
        internal void AddCell(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            Row row = current as Row;
            if (row == null) return;
            Cell cell = new Cell();
            int width;
            if (int.TryParse(Attribute(genericNode, "width"), out width)) cell.Width = new Width(TableWidthUnit.Dxa, width * 20);
            row.Add(cell);
            mParser.RecurseToChildren(genericNode, cell, row, parentColumn);
        }

        /// <summary>
        /// The picture's goal size (twentieths of a point) times its scale in percent, shrunk with
        /// its aspect kept to fit the text width. It goes in the paragraph being written, or in a
        /// paragraph of its own.
        /// </summary>
        internal object AddImage(XmlNode genericNode, object current, object parentObject, byte[] bs)
        {
            double width, height, scaleX, scaleY;
            double.TryParse(Attribute(genericNode, "picwgoal"), out width);
            double.TryParse(Attribute(genericNode, "pichgoal"), out height);
            if (!double.TryParse(Attribute(genericNode, "scalewidth"), out scaleX)) scaleX = 100;
            if (!double.TryParse(Attribute(genericNode, "scaleheight"), out scaleY)) scaleY = 100;
            width = width * scaleX / 100;
            height = height * scaleY / 100;
            double textWidth = Body.Section.PageSize.Width - Body.Section.PageMargins.Left - Body.Section.PageMargins.Right;
            if (width > textWidth)
            {
                height = height * textWidth / width;
                width = textWidth;
            }
            Run run = new Run();
            run.Add(new Picture(bs, (int)width, (int)height));
            Paragraph paragraph = current as Paragraph;
            if (paragraph == null)
            {
                paragraph = new Paragraph();
                Container(current, parentObject).Add(paragraph);
            }
            paragraph.Add(run);
            return run;
        }

        /// <summary>
        /// Ends the document: the subclass's closing part, the "TotalNumberOfPages" bookmark that
        /// page references point at, and the last section's header and footer, made now so they
        /// show the last chapter. Returns the .docx.
        /// </summary>
        internal Stream PostXmlParse()
        {
            DocumentFinished();
            Paragraph last = new Paragraph();
            BookmarkStart bs = new BookmarkStart();
            bs.Name = "TotalNumberOfPages";
            bs.ID = 10001;
            BookmarkEnd be = new BookmarkEnd();
            be.ID = 10001;
            last.Add(bs);
            last.Add(be);
            Body.Add(last);
            CurrentSection.Header = mHeaderFactory.GetHeader(HeaderFooterFactory.Orientation.HORIZONTAL, !mAppendixSection);
            CurrentSection.Footer = mFooter;
            MemoryStream stream = new MemoryStream();
            mDocument.Save(stream);
            stream.Position = 0;
            return stream;
        }
    }
}
