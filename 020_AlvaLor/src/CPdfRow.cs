/*
 * Adds a preferred width to the layout library's row, stored and returned unchanged.
 */
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    class CPdfRow : Row
    {
        double preferredWidth;

        internal double PreferredWidth
        {
            get { return preferredWidth; }
            set { preferredWidth = value; }
        }

    }
}
