using System;
using System.Collections.Generic;
using TallComponents.PDF;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    /// <summary>
    /// Base for PDF document sections that hold one CPdfParagraphs entry per column, looked up by
    /// index or by column name through the document's parser.
    /// </summary>
    internal abstract class CPdfSection:CrossreferenceSection
    {
        private String name="";
        /// <summary>
        /// Set in the constructor from the section name but writable later through IsBuildingPart;
        /// bilag below works the same way.
        /// </summary>
        private bool buildingPart;
        private int buildingPartNo;
        private bool bilag;

        protected CPdfDocument pdfDocument;
        /// <summary>
        /// Position in this list is the column number; an entry may exist while its Paragraphs is
        /// null, which ColumnExists treats as absent.
        /// </summary>
        internal List<CPdfParagraphs> ColumnsArray;

        internal CPdfSection(String name, CPdfDocument pdfDocument)
        {
            ColumnsArray = new List<CPdfParagraphs>();
            this.pdfDocument = pdfDocument;
            this.name = name;
            // Case-sensitive substring test, so a name such as "Bilag 3" sets bilag while "bilag
            // 3" does not.
            if (name.Contains("Bygningsdelsbeskrivelser"))
            {
                buildingPart = true;
            }
            if (name.Contains("Bilag"))
            {
                bilag = true;
            }
            // The first section created claims firstSection; CPdfTortalinPrefaceSection is skipped,
            // so a preface never counts as the first section.
            if (pdfDocument.firstSection == null && !(this is CPdfTortalinPrefaceSection))
            {
                pdfDocument.firstSection = this;
            }
        }
        /// <summary>
        /// Guards AddSpacingAfter, which indexes Count - 1 and would fail on a null or empty
        /// paragraph list.
        /// </summary>
        protected bool CanAddSpacingAfter(CPdfParagraphs pars)
        {
            if (pars == null)
                return false;

            if (pars.Paragraphs == null)
                return false;

            if(pars.Paragraphs.Count==0)
                return false;

            return true;
        }


        internal CPdfDocument PdfDocument
        {
            get { return pdfDocument; }
        }

        internal String Name
        {
            get { return name; }
        }

        internal bool IsBuildingPart
        {
            get { return buildingPart; }
            set { buildingPart = value; }
        }

        internal int BuildingPartNo
        {
            get { return buildingPartNo; }
            set { buildingPartNo = value; }
        }

        internal bool IsBilag
        {
            get { return bilag; }
            set { bilag = value; }
        }

        internal bool FirstSection
        {
            // True only for the section the constructor stored in pdfDocument.firstSection.
            get { return Equals(pdfDocument.firstSection); }
        }


        /// <summary>
        /// The column name is mapped to an index by pdfDocument.parser, then resolved through
        /// GetColumnParagraph.
        /// </summary>
        internal virtual CPdfParagraphs GetNamedColumnParagraph(String columnType)
        {
            try
            {
                return GetColumnParagraph(pdfDocument.parser.GetColumnIdx(columnType));
            }
            catch (Exception e)
            {
                e.Message.ToString();
                return GetColumnParagraph(pdfDocument.parser.GetColumnIdx(columnType));
            }
        }

        internal virtual Boolean NamedColumnExists(String columnType)
        {
            return ColumnExists(pdfDocument.parser.GetColumnIdx(columnType));
        }

        /// <summary>
        /// With three columns, indices 0 to 2 return an entry and index 3 throws.
        /// </summary>
        internal virtual CPdfParagraphs GetColumnParagraph(int columnNo)
        {
            if (ColumnsArray.Count <= columnNo)
            {
                throw new Exception("Section doesn't contain column!");
            }
            return ColumnsArray[columnNo];
        }

        /// <summary>
        /// Unlike GetColumnParagraph, an out-of-range index returns false instead of throwing.
        /// </summary>
        internal virtual Boolean ColumnExists(int colNo)
        {
            if (ColumnsArray.Count <= colNo)
            {
                return false;
            }
            return (ColumnsArray[colNo].Paragraphs != null);
        }



        /// <summary>
        /// Only the last paragraph of each non-empty column gets the section spacing, so the gap
        /// falls after the section's content.
        /// </summary>
        internal virtual void AddSpacingAfter()
        {
            foreach (CPdfParagraphs pars in ColumnsArray)
            {
                if (CanAddSpacingAfter(pars))
                    pars.Paragraphs[pars.Paragraphs.Count - 1].SpacingAfter = pdfDocument.layout.Document.SectionSpacing_points;
            }
        }

    }
}
