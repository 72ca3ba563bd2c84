/*
 * Holds one named column of a section: the paragraph collection that content is written into, the
 * owning section, and the width figures used when that column's table cell is sized.
 * CPdfTortalinArbejdeSection creates one per column name. On each AddRow it repoints Paragraphs at
 * the new row's cell and stores the nominal width and its correction, so content added through
 * Paragraphs after that call goes into the new row.
 */
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout;

namespace AlvaLor
{
    class CPdfParagraphs
    {
        CPdfSection parentSection = null;
        string name = "";
        /// <summary>
        /// Nominal column width in points. The cell itself is made wider by ColumnWidthCorrection;
        /// for example, 120 + 4 gives a 124 point cell in CPdfTortalinArbejdeSection.
        /// </summary>
        double columnWidth = 0;
        double columnWidthCorrection = 0;
        /// <summary>
        /// This can be null. CPdfTortalinArbejdeSection creates every column with null and fills it in
        /// AddRow. Callers must check for null before adding content.
        /// </summary>
        ParagraphCollection paragraphs;


        /// <summary>
        /// ctor 
        /// </summary>
        /// <param name="parentSection"></param>
        /// <param name="name"></param>
        /// <param name="paragraphs"></param>
        internal CPdfParagraphs(CPdfSection parentSection, string name, ParagraphCollection paragraphs)
        {
            this.parentSection = parentSection;
            this.name = name;
            this.paragraphs = paragraphs;
        }


        internal double ColumnWidth
        {
            get
            {
                return columnWidth;
            }
            set
            {
                columnWidth = value;
            }
        }

        internal double ColumnWidthCorrection
        {
            get
            {
                return columnWidthCorrection;
            }
            set
            {
                columnWidthCorrection = value;
            }
        }

        internal string Name
        {
            get
            {
                return name;
            }
            set
            {
                name = value;
            }
        }

        /// <summary>
        /// Read-only: the owning section is fixed by the constructor.
        /// </summary>
        internal CPdfSection ParentSection
        {
            get { return parentSection; }
        }

        internal ParagraphCollection Paragraphs
        {
            get
            {
                return paragraphs;
            }
            set
            {
                paragraphs = value;
            }
        }
    }
}
