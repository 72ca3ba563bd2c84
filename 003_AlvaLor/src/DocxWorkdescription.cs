/*
 * Turns the heading nodes of a work description into Word sections, bookmarks and chapter
 * headings. It tracks the chapter name, subchapter name, chapter number and page-number marker
 * returned by the Get… overrides. CreateHeading runs once per heading in document order, and its
 * choices depend on fields kept between calls: mInChp4, mAppendixSection, mNotFirstBuildingPart
 * and the bookmark counters. Level-0 headings, and level-1 headings inside chapter 4 or an
 * appendix, may open a new section that copies page size and margins.
 * DocxWorkdescriptionRestartPageNumbers makes those sections, and the document's end, start at
 * page 1.
 */
using System;
using System.Xml;
using Independentsoft.Office.Word;
using Independentsoft.Office.Word.Sections;
using Independentsoft.Office.Word.HeaderFooter;
using Independentsoft.Office.Word.Fields;

namespace AlvaLor
{
    class DocxWorkdescription : DocxDocument
    {
        protected string mCurrentChapterName;
        protected string mCurrentSubChapterName;
        /// <summary>
        /// This holds until a restart-mode section creates a "Chapter" bookmark; from then on it
        /// names one.
        /// </summary>
        protected string mCurrentPageNumberMarker = "TotalNumberOfPages";
        protected int mCurrentChapterNumber;
        /// <summary>
        /// Set just after a level-1 heading inside chapter 4. It lets the next level-1 heading
        /// there open its own section, while the first one after the chapter heading shares the
        /// chapter's section.
        /// </summary>
        private bool mNotFirstBuildingPart = false;

        internal DocxWorkdescription(DocxXMLParser parser, bool useHighLight,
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
                string chapter_number = number.Contains(".") ? number.Substring(0, number.IndexOf(".")) : number; 
				if (firstTime_) {
					s = mRestartPageNumber ?  "0. " + name : name;
                }
                BookmarkStart bookmarkStart = new BookmarkStart();
                bookmarkStart.Name = "TocEntry" + mTocBookmarkCounter;
                bookmarkStart.ID = mTocBookmarkCounter;
                BookmarkEnd bookmarkEnd = new BookmarkEnd();
                bookmarkEnd.ID = mTocBookmarkCounter++;
                string bookmarkid = bookmarkEnd.ID.ToString();

                // The flag carries through deeper headings and is re-decided at each level-0
                // heading. It is true only when the text before the first dot is "4": "4.1"
                // qualifies, but "4" (no dot) and "14.1" do not.
                mInChp4 = (mInChp4 && sectionLevel != 0) ||
                    (sectionLevel == 0 && number.Contains(".") &&
                    number.Substring(0, number.IndexOf(".")).Equals("4"));
                bool append_to_existing_section = false;
                if (sectionLevel == 0 || (sectionLevel == 1 && (mInChp4 || mAppendixSection)))
                {
                    if (firstTime_)
                    {
                        // On the first heading only the name is recorded. A name containing
                        // "Indholdsfortegnelse" is stored without the "0. " prefix added above.
                        mCurrentChapterName = (s.Contains("Indholdsfortegnelse") ? name : s);
                    }
                    else if (sectionLevel == 0 || mNotFirstBuildingPart || (mAppendixSection && sectionLevel == 1))
                    {
                        Section section = CreateSection();
                        section.PageSize = Body.Section.PageSize;
                        section.PageMargins = Body.Section.PageMargins;
                        section.HeaderReference = new HeaderReference(s, HeaderFooterType.First);
                        Paragraph p = new Paragraph();
                        if (mRestartPageNumber)
                        {
                            // The value is -1 when mSectionContainingLandscape is set, else 1, and
                            // the flag is cleared so it affects only this section.
                            section.PageNumberingSettings.FirstPageNumber = mSectionContainingLandscape ? -1 : 1;
                            mSectionContainingLandscape = false;
                            BookmarkStart b = new BookmarkStart();
                            b.Name = "Chapter" + mPageBookmarkCounter;
                            b.ID = mPageBookmarkCounter;
                            BookmarkEnd b2 = new BookmarkEnd();
                            b2.ID = mPageBookmarkCounter++;
                            mCurrentPageNumberMarker = b.Name;
                            p.Add(b);
                            p.Add(b2);
                        }
                        section.Header = mHeaderFactory.GetHeader(HeaderFooterFactory.Orientation.HORIZONTAL, !mAppendixSection);
                        // The header is built per section, but the footer is the same shared
                        // mFooter object in every new section.
                        section.Footer = mFooter;
                        if (mRestartPageNumber)
                        {
                            // This replaces the marker with "Chapter" plus the advanced counter,
                            // which is the name the next chapter bookmark will get.
                            mCurrentPageNumberMarker = "Chapter" + mPageBookmarkCounter;
                        }
                        p.Section = section;
    

                        Body.Add(p);
                    }
                    // The subchapter name changes only at level-1 headings inside chapter 4;
                    // otherwise it keeps its last value, even across chapters.
                    mCurrentSubChapterName = (sectionLevel == 1 && mInChp4 ? name : mCurrentSubChapterName);
                    if (sectionLevel == 0)
                    {
                        // An empty number part keeps the previous chapter number. Parse throws on
                        // non-numeric text before the dot.
                        mCurrentChapterNumber = (chapter_number != "") ? Int32.Parse(chapter_number) : mCurrentChapterNumber;
                        mCurrentChapterName = (s.Contains("Indholdsfortegnelse") ? name : s);
                    }
                    if(sectionLevel == 0 && !mAppendixSection)
                    {
                        // A name like "Bilag A" (length 7, starts with "Bilag") sets the flag, but
                        // exactly "Bilag" (length 5) does not. In this method the flag is only
                        // re-checked while it is false.
                        mAppendixSection = name.Length > 5 && name.Substring(0, 5) == "Bilag" ? true : false;
						mFirstLandscapeInSection = true;
                    }
					// In restart mode, every level-0 heading after the first, outside appendices,
					// gets a UKG paragraph before its heading.
					append_to_existing_section = (append_to_existing_section || mRestartPageNumber == true && !mAppendixSection && sectionLevel == 0 && !firstTime_);
                    // This reads mNotFirstBuildingPart before it is updated below, so it reflects
                    // the previous qualifying heading. Level-1 headings after a chapter-4 level-1
                    // heading, or inside an appendix, also get the UKG paragraph.
                    if (!append_to_existing_section && mRestartPageNumber && (mNotFirstBuildingPart || mAppendixSection) &&
                        sectionLevel == 1)
                    {
                        append_to_existing_section = true;
                    }
                    mNotFirstBuildingPart = mInChp4 && sectionLevel == 1;
                }
                if (append_to_existing_section)
                {
                    // Appendix headings use the RestartPagenumberAppendixSection layout, all
                    // others the Normal layout.
                    Body.Add(UKGParagraph(mUKGLayoutFactory.GetLayout(mAppendixSection ? 
                        UKGLayoutFactory.UKGType.RestartPagenumberAppendixSection :
						UKGLayoutFactory.UKGType.Normal)));
                }
                // Only a level-0 heading whose name is exactly "Indholdsfortegnelse" gets no
                // chapter heading.
                if(name != "Indholdsfortegnelse" || sectionLevel != 0)
                {
                    // The third argument is false only for headings deeper than level 1 inside
                    // chapter 4.
                    Body.Add(ChapterHeading(sa, sectionLevel, !mInChp4 || !(sectionLevel > 1), mInChp4, mAppendixSection));
                }
            }
        }
        
    /* Override these to get page/chapter names */
    
        public override string GetCurrentChapterName()
        {
            // This is null until the first heading with a non-empty "overskrift" is processed.
            return mCurrentChapterName;
        }

        public override string GetCurrentSubChapterName()
        {
            // This stays null until a level-1 heading inside chapter 4 sets it.
            return mCurrentSubChapterName;
        }

        public override string GetCurrentPageNumberMarker()
        {
            return mCurrentPageNumberMarker;
        }
        
        public override int GetCurrentChapterNumber()
        {
            return mCurrentChapterNumber;
        }
    }
    /// <summary>
    /// A work description whose new sections, and its final part, always start at page 1.
    /// </summary>
    class DocxWorkdescriptionRestartPageNumbers : DocxWorkdescription
    {
        internal DocxWorkdescriptionRestartPageNumbers(DocxXMLParser parser, bool useHighLight,
            bool skipUnnumberedHeadings, bool tortalinParadigm, HeaderFooterFactory factory, UKGLayoutFactory ukgFactory) :
            base(parser, useHighLight, skipUnnumberedHeadings, tortalinParadigm, factory, ukgFactory)
        {                    
        }

        protected override void DocumentFinished()
        {
            CurrentSection.PageNumberingSettings.FirstPageNumber = 1; // So the end of the workdescription does not start on the page numbering of the attachments
            BookmarkStart bs = new BookmarkStart();
            bs.Name = "Chapter" + mPageBookmarkCounter;
            bs.ID = mPageBookmarkCounter;
            BookmarkEnd b2 = new BookmarkEnd();
            // The counter is not advanced here, so this bookmark gets the name the last section
            // stored as the marker after its post-increment. For example, after Chapter2 the
            // marker was Chapter3, and Chapter3 is created here.
            b2.ID = mPageBookmarkCounter;
            mCurrentPageNumberMarker = bs.Name;
            Body.Add(bs);
            Body.Add(b2);
        }

        override protected Section CreateSection() 
        {
            Section s = base.CreateSection();
            // Every section from CreateSection starts at 1. In restart mode, CreateHeading then
            // sets FirstPageNumber again, to -1 after a landscape section.
            s.PageNumberingSettings.FirstPageNumber = 1;
            return s;
        }
    }
}
