/*
 * Writes headings for a document that reuses the work description's state (chapter name and
 * number, page-number marker, bookmark counters) but uses simpler section rules. The first heading
 * only records the chapter name and marker and writes no heading paragraph. Each later level-0
 * heading starts a new section with a first-page header reference. When page numbers restart, that
 * section also gets a "Chapter" bookmark. Every non-empty heading consumes one mTocBookmarkCounter
 * value.
 */
using System;
using System.Xml;
using Independentsoft.Office.Word;
using Independentsoft.Office.Word.Sections;
using Independentsoft.Office.Word.HeaderFooter;

namespace AlvaLor
{
    class DocXVelvotroDocument : DocxWorkdescription
    {
        internal DocXVelvotroDocument(DocxXMLParser parser, bool useHighLight,
            bool skipUnnumberedHeadings, bool tortalinParadigm, HeaderFooterFactory factory,
            UKGLayoutFactory ukgFactory) : 
            base(parser, useHighLight, skipUnnumberedHeadings, tortalinParadigm, factory, ukgFactory)
        {                    
        }

        protected override void DocumentFinished()
        {
        }

        protected override void CreateHeading(XmlNode genericNode, bool firstTime_, int sectionLevel)
        {
            string s = genericNode.Attributes.GetNamedItem("overskrift").Value;
            OnLog("Call to CreateHeading(" + s + ")");
            if (s.Length > 0)
            {
                string[] sa = SplitChapterName(s);
                string number = sa[0];
                string name = (sa.Length > 1 ? sa[1] : "");
                // For number "3.2", chapter_number is "3". A number without a dot is kept whole.
                string chapter_number = number.Contains(".") ? number.Substring(0, number.IndexOf(".")) : number; 
				if (firstTime_) {
					// For the first heading, s becomes "0. " plus the name when page numbers
					// restart, and just the name otherwise.
					s = mRestartPageNumber ?  "0. " + name : name;
                }
                BookmarkStart bookmarkStart = new BookmarkStart();
                bookmarkStart.Name = "TocEntry" + mTocBookmarkCounter;
                bookmarkStart.ID = mTocBookmarkCounter;
                BookmarkEnd bookmarkEnd = new BookmarkEnd();
                // Post-increment: start and end both get the current value, then the counter
                // advances so the next heading gets a new ID.
                bookmarkEnd.ID = mTocBookmarkCounter++;
                string bookmarkid = bookmarkEnd.ID.ToString();

                // Later level-1 headings pass this test but change nothing here, because only
                // level 0 reaches the section-creating branch.
                if (sectionLevel == 0 || sectionLevel == 1)
                {
                    if (firstTime_)
                    {
                        mCurrentPageNumberMarker = "TotalNumberOfPages";
                        mCurrentChapterName = (mRestartPageNumber ? name : s);
                    }
                    else if(sectionLevel == 0)
                    {
                        Section section = CreateSection();
                        section.PageMargins = Body.Section.PageMargins;
                        // The new section copies only the body's margins, not its page size. The
                        // heading text s is passed as the first-page header reference.
                        section.HeaderReference = new HeaderReference(s, HeaderFooterType.First);
                        Paragraph p = new Paragraph();
                        if (mRestartPageNumber)
                        {
                            // The value is -1 when mSectionContainingLandscape is set, else 1. The
                            // flag is cleared so it affects only this one section.
                            section.PageNumberingSettings.FirstPageNumber = mSectionContainingLandscape ? -1 : 1;
                            mSectionContainingLandscape = false;
                            BookmarkStart b = new BookmarkStart();
                            b.Name = "Chapter" + mPageBookmarkCounter;
                            b.ID = mPageBookmarkCounter;
                            BookmarkEnd b2 = new BookmarkEnd();
                            // The empty "ChapterN" bookmark marks the chapter start, and the
                            // counter advances after both ends get N.
                            b2.ID = mPageBookmarkCounter++;
                            mCurrentPageNumberMarker = b.Name;
                            p.Add(b);
                            p.Add(b2);
                        }
                        section.Header = mHeaderFactory.GetHeader(HeaderFooterFactory.Orientation.HORIZONTAL, !mAppendixSection);
                        if (mRestartPageNumber)
                        {
                            // This replaces the marker just set with "Chapter" plus the
                            // already-advanced counter. For example, after Chapter3 is added the
                            // marker reads Chapter4.
                            mCurrentPageNumberMarker = "Chapter" + mPageBookmarkCounter;
                        }
                        // The section settings ride on this otherwise empty paragraph, which is
                        // added before the heading.
                        p.Section = section;
    

                        Body.Add(p);

                        if (sectionLevel == 0)
                        {
                            if (chapter_number != "")
                            {
                                // Int32.Parse throws if the text before the first dot is not an
                                // integer, e.g. "A.1". An empty number keeps the old chapter
                                // number.
                                mCurrentChapterNumber = Int32.Parse(chapter_number);
                            }
                            mCurrentChapterName = (mRestartPageNumber ? name : s);
                        }
                    }
               }

                if (!firstTime_)
                {
                    // In restart mode, a UKG paragraph (Normal layout) precedes each later level-0
                    // heading.
                    if (mRestartPageNumber && sectionLevel == 0) 
						Body.Add(UKGParagraph(mUKGLayoutFactory.GetLayout(UKGLayoutFactory.UKGType.Normal)));
                    Body.Add(ChapterHeading(sa, sectionLevel, true, false, false));
                }
            }
        }
    }
}
