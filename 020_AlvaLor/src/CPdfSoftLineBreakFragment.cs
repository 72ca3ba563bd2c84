/*
 * Subclasses the layout library's line break fragment and adds nothing beyond an internal
 * constructor.
 */
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    class CPdfSoftLineBreakFragment : LineBreakFragment
    {
        internal CPdfSoftLineBreakFragment()
        {
        }
    }
}
