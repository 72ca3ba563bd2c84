using System.Collections.Generic;
using Independentsoft.Office.Word;

namespace AlvaLor
{
    /// <summary>
    /// Header layout values with defaults: portrait, left 70, tabs 13, 1 and 16. Units are not
    /// fixed here.
    /// </summary>
    public class HeaderLayout
    {
        Independentsoft.Office.Word.Sections.PageOrientation mOrientation = Independentsoft.Office.Word.Sections.PageOrientation.Portrait;
        int mLeft = 70;
        int mTab1 = 13;
        int mTab2 = 1;
        int mTab3 = 16;

        public Independentsoft.Office.Word.Sections.PageOrientation Orientation {
            get { return mOrientation; } set { mOrientation = value; } }
        public int Left { get { return mLeft; } set { mLeft = value; } }
        public int Tab1 { get { return mTab1; } set { mTab1 = value; } }
        public int Tab2 { get { return mTab2; } set { mTab2 = value; } }
        public int Tab3 { get { return mTab3; } set { mTab3 = value; } }

        public HeaderLayout()
        {
        }
    }

    public abstract class HeaderContentBase
    {
        /// <summary>
        /// The name of the developer.
        /// </summary>
        public abstract ICollection<IParagraphContent> DeveloperName { get; }
        /// <summary>
        /// The name of the building project.
        /// </summary>
        public abstract ICollection<IParagraphContent> BuildingProject { get; }
        /// <summary>
        /// The title of the work description.
        /// </summary>
        public abstract ICollection<IParagraphContent> Title { get; }
        /// <summary>
        /// The name of the enterprise.
        /// </summary>
        public abstract ICollection<IParagraphContent> EnterpriseName { get; }
        /// <summary>
        /// The name of the chapter in the work description.
        /// </summary>
        public abstract ICollection<IParagraphContent> ChapterName { get; }
        /// <summary>
        /// The name of the subchapter in the work description.
        /// </summary>
        public abstract ICollection<IParagraphContent> SubChapterName { get; }
        /// <summary>
        /// The date.
        /// </summary>
        public abstract ICollection<IParagraphContent> Date { get; }
        /// <summary>
        /// The revision date.
        /// </summary>
        public abstract ICollection<IParagraphContent> RevisionDate { get; }
        /// <summary>
        /// The number of the chapter in the work description.
        /// </summary>
        public abstract int ChapterNumber { get; }
        /// <summary>
        /// The number of page in the work description.
        /// </summary>
        public abstract string NumberOfPages { get; }
    }

    /// <summary>
    /// Wraps header content so fields to be filled later sit inside named bookmarks. Chapter and
    /// subchapter names, chapter number and page count are passed through unchanged.
    /// </summary>
    public class TortalinHeaderContent : HeaderContentBase
    {
 
        HeaderContent mHeaderContent;
        int mHeaderNumber;

        internal TortalinHeaderContent(HeaderContent headerContent, int headerNumber)
        {
            mHeaderContent = headerContent;
            mHeaderNumber = headerNumber;
        }

        /// <summary>
        /// Name and ID both get the header number added, e.g. Bygherre with header 2 gives
        /// "Bygherre2" and ID 1002. Base values are 1000 apart, so IDs stay unique only while
        /// header numbers stay under 1000.
        /// </summary>
        private ICollection<IParagraphContent> GenerateBookmark(string name, int id, ICollection<IParagraphContent> innerContent)
        {
            List<IParagraphContent> result = new List<IParagraphContent>();
            BookmarkStart bookmarkStart = new BookmarkStart();
            bookmarkStart.Name = name + mHeaderNumber;
            bookmarkStart.ID = id + mHeaderNumber;
            result.Add(bookmarkStart);
            result.AddRange(innerContent);
            BookmarkEnd bookmarkEnd = new BookmarkEnd();
            bookmarkEnd.ID = id + mHeaderNumber;
            result.Add(bookmarkEnd);

            return result;
        }
        
        /// <summary>
        /// The name of the developer.
        /// </summary>
        public override ICollection<IParagraphContent> DeveloperName
        {
            get { return GenerateBookmark("Bygherre", 1000, mHeaderContent.DeveloperName); }
        }
        /// <summary>
        /// The name of the building project.
        /// </summary>
        public override ICollection<IParagraphContent> BuildingProject
        {
            get { return GenerateBookmark("Byggesag", 2000, mHeaderContent.BuildingProject); }
        }
        /// <summary>
        /// The title of the work description.
        /// </summary>
        public override ICollection<IParagraphContent> Title
        {
            get { return GenerateBookmark("Arbejdsbeskrivelse", 3000, mHeaderContent.Title); }
        }
        /// <summary>
        /// The name of the enterprise.
        /// </summary>
        public override ICollection<IParagraphContent> EnterpriseName
        {
            get { return GenerateBookmark("Entreprise", 4000, mHeaderContent.EnterpriseName); }
        }
        /// <summary>
        /// The name of the chapter in the work description.
        /// </summary>
        public override ICollection<IParagraphContent> ChapterName
        {
            get { return mHeaderContent.ChapterName; }
        }
        /// <summary>
        /// The name of the subchapter in the work description.
        /// </summary>
        public override ICollection<IParagraphContent> SubChapterName
        {
            get { return mHeaderContent.SubChapterName; }
        }
        /// <summary>
        /// The date.
        /// </summary>
        public override ICollection<IParagraphContent> Date
        {
            // Date and revision date get empty bookmarks, so their text comes only from the later
            // fill.
            get { return GenerateBookmark("Dato", 6000, new List<IParagraphContent>()); }
        }
        /// <summary>
        /// The revision date.
        /// </summary>
        public override ICollection<IParagraphContent> RevisionDate
        {
            // Revision date uses base 5000 and date 6000, which is not property order; keep them
            // distinct from the other bases.
            get { return GenerateBookmark("Revdato", 5000, new List<IParagraphContent>()); }
        }
        /// <summary>
        /// The number of the chapter in the work description.
        /// </summary>
        public override int ChapterNumber
        {
            get { return mHeaderContent.ChapterNumber; }
        }
        /// <summary>
        /// The number of page in the work description.
        /// </summary>
        public override string NumberOfPages
        {
            get { return mHeaderContent.NumberOfPages; }
        }
    }

    /// <summary>
    /// The Tortalin header content for the layout with page numbers restarting per chapter: the
    /// same bookmarked fields as TortalinHeaderContent.
    /// </summary>
    public class TortalinLayout1HeaderContent : TortalinHeaderContent
    {
        internal TortalinLayout1HeaderContent(HeaderContent headerContent, int headerNumber)
            : base(headerContent, headerNumber)
        {
        }
    }
}
