/*
 * Writes the headings of a building description. Each heading node's "overskrift" text becomes a
 * chapter heading, and the first heading is preceded by a title paragraph in Heading 1 style. The
 * page and chapter accessors return constants, so headers get the same chapter name, an empty
 * subchapter, the "TotalNumberOfPages" marker and chapter number 0 throughout. DocumentFinished
 * adds nothing.
 */
using System;
using System.Xml;
using Independentsoft.Office.Word;

namespace AlvaLor
{
    class DocxBuildingpart : DocxDocument
    {
        internal DocxBuildingpart(DocxXMLParser parser, bool useHighLight,
            bool skipUnnumberedHeadings, bool tortalinParadigm, HeaderFooterFactory factory, UKGLayoutFactory ukgFactory)
            : base(parser, useHighLight, skipUnnumberedHeadings, tortalinParadigm, factory, ukgFactory)
        {
        }

        protected override void DocumentFinished()
        {
        }

        protected override void CreateHeading(XmlNode genericNode, bool firstTime_, int sectionLevel)
        {
            // GetNamedItem yields null when the attribute is absent, so every heading node must
            // carry "overskrift". An empty value adds no paragraphs at all.
            string s = genericNode.Attributes.GetNamedItem("overskrift").Value;
            if (s.Length > 0)
            {
                string[] sa = SplitChapterName(s);
                string number = sa[0];
                // Like the other writers this leaves the name empty when SplitChapterName
                // returns one element.
                string name = sa.Length > 1 ? sa[1] : "";
                string chapter_number = number.Contains(".") ? number.Substring(0, number.IndexOf(".")) : number;
                // Only the first heading gets the extra paragraph, whose text is the project's
                // description title from the parser's stamdata.
                if (firstTime_)
                {
                    /* For the tablecontents (positioned in the middle of the page */
                    Run tocRun = new Run(mParser.stamdata.Beskrivelsestitel);
                    Paragraph tocParagraph = new Paragraph();
                    tocParagraph.Add(tocRun);
                    tocParagraph.StyleName = DocxStyles.HEADING1_STYLE;
                    Body.Add(tocParagraph);
                }
                // Flags passed to ChapterHeading are fixed here (true, false, false), unlike the
                // work description, which varies them per heading.
                Body.Add(ChapterHeading(sa, sectionLevel, true, false, false));
                Body.Add(new Paragraph()); // Empty heading seems to cause trouble when translating to pdf
            }
        }

        #region Override these to get page/chapter names

        /// <summary>
        /// The chapter name is the fixed text "Bygningsbeskrivelse", whatever heading was last
        /// processed.
        /// </summary>
        public override string GetCurrentChapterName()
        {
            return "Bygningsbeskrivelse";
        }

        public override string GetCurrentSubChapterName()
        {
            return "";
        }

        public override string GetCurrentPageNumberMarker()
        {
            return "TotalNumberOfPages";
        }
        
        public override int GetCurrentChapterNumber()
        {
            return 0;
        }
        #endregion
    }
}
