using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    /// <summary>
    /// This derives from TextParagraph, not Heading, so CPdfUserToc.renderTocEntry skips it and it
    /// never gets a TOC row.
    /// </summary>
    class CPdfHeadingIgnoreTOC : TextParagraph
    {
        /// <summary>
        /// The constructors do not set this field. It stays 0 unless a caller assigns it.
        /// </summary>
        public int Level;
        bool ignoreTOC = false;
        bool ignorePrefaceTOC = false;

        /// <summary>
        /// create a preview element which doesn't look like a heading but shows up as one in the bookmarks
        /// </summary>
        /// <param name="level"></param>
        public CPdfHeadingIgnoreTOC(int level)
        {
            // The level argument is not stored. Only KeepWithNext is set.
            this.KeepWithNext = true; // keep heading on the same page as the following paragraph
        }

        /// <summary>
        /// create a preview element which doesn't look like a heading but shows up as one in the bookmarks
        /// </summary>
        public CPdfHeadingIgnoreTOC()
        {
            this.KeepWithNext = true; // keep heading on the same page as the following paragraph
        }


        /// <summary>
        /// ignore table of contents
        /// </summary>
        internal bool IgnoreTOC
        {
            get
            {
                return this.ignoreTOC;
            }
            set
            {
                this.ignoreTOC = value;
            }

        }
        /// <summary>
        /// ignore table of contents
        /// </summary>
        internal bool IgnorePrefaceTOC
        {
            get
            {
                return this.ignorePrefaceTOC;
            }
            set
            {
                this.ignorePrefaceTOC = value;
            }

        }
    }
}
