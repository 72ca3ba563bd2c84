/*
 * Extends the layout library's table with three settable values: a vertical-export flag, a parent
 * paragraphs object and the parent cell; this class never reads or checks any of them.
 */
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    class CPdfTable : Table
    {
        bool verticalExport;
        CPdfParagraphs parentParagraphs;
        Cell parentCell;

        internal bool VerticalExport
        {
            get { return verticalExport; }
            set { verticalExport = value; }
        }

        internal CPdfParagraphs ParentParagraphs
        {
            get { return parentParagraphs; }
            set { parentParagraphs = value; }
        }

        internal Cell ParentCell
        {
            get { return parentCell; }
            set { parentCell = value; }
        }

    }
}
