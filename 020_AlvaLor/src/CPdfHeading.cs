using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    /// <summary>
    /// a pdf heading
    /// </summary>
    class CPdfHeading : Heading
    {
        /// <summary>
        /// Defaults leave a heading in both tables of contents, with no optional number, and not
        /// marked as a building part or appendix.
        /// </summary>
        bool ignoreTOC = false;
        bool ignorePrefaceTOC = false;
        string optionalHeadingNo = "";
        bool buildingPart = false;
        bool bilag = false;
        string revisionText = "";

        /// <summary>
        /// create a pdf heading
        /// </summary>
        /// <param name="level"></param>
        public CPdfHeading(int level) : base(level)
        {
            // KeepWithNext stops a heading from being left alone at the bottom of a page, apart
            // from the text that follows it.
            this.KeepWithNext = true; // keep heading on the same page as the following paragraph
        }

        /// <summary>
        /// create a pdf heading
        /// </summary>
        public CPdfHeading()
        {
            // The parameterless constructor leaves the level at the base default but still keeps
            // the heading with the next paragraph.
            this.KeepWithNext = true; // keep heading on the same page as the following paragraph
        }

        /// <summary>
        /// ignore table of contents (use with Divtekst)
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
        /// ignore table of contents (use with Overskrift E)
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

        /// <summary>
        /// optional headings may fail when heading text isn't written correctly
        /// </summary>
        internal string OptionalHeadingNo
        {
            // An empty string means the heading carries no optional number.
            get
            {
                return this.optionalHeadingNo;
            }
            set
            {
                this.optionalHeadingNo = value;
            }
        }

        internal bool BuildingPart
        {
            // Marks a heading that starts a building part. CPdfTortalinArbejdeSection lays out
            // building parts with their own column rules.
            get
            {
                return this.buildingPart;
            }
            set
            {
                this.buildingPart = value;
            }
        }

        internal bool Bilag
        {
            // Marks a heading that belongs to an appendix (bilag).
            get
            {
                return this.bilag;
            }
            set
            {
                this.bilag = value;
            }
        }

        internal string RevisionText
        {
            // Empty by default. Nothing in this class reads it.
            get
            {
                return revisionText;
            }
            set
            {
                revisionText = value;
            }
        }
    }
}
