/*
 * Builds page headers and footers through caller-supplied delegates, choosing the header delegate
 * by orientation. A single counter numbers every header created, whatever its orientation, and
 * each number is passed to the chosen delegate.
 */
using System;
using Independentsoft.Office.Word.HeaderFooter;

namespace AlvaLor
{
    public class HeaderFooterFactory
    {
        public enum Orientation
        {
            HORIZONTAL,
            VERTICAL
        }

        public delegate Header CreateHeaderDelegate(bool showPageNumbers, int headerNumber);
        public delegate Footer CreateFooterDelegate();

        CreateHeaderDelegate mHorizontal;
        CreateHeaderDelegate mVertical;
        CreateFooterDelegate mFooter;
        /// <summary>
        /// The counter is post-incremented, so the first header gets 0 and the second gets 1,
        /// counted across both orientations.
        /// </summary>
        int mHeadersCreated;

        public HeaderFooterFactory(CreateHeaderDelegate horizontal,
                                    CreateHeaderDelegate vertical,
                                    CreateFooterDelegate footer)
        {
            mHorizontal = horizontal;
            mVertical   = vertical;
            mFooter     = footer;
        }

        public Header GetHeader(Orientation type, bool showPageNumbers)
        {
            switch (type)
            {
                case Orientation.HORIZONTAL: return mHorizontal(showPageNumbers, mHeadersCreated++);
                case Orientation.VERTICAL:   return mVertical(showPageNumbers, mHeadersCreated++);
                // This case is reached only for values cast outside the two enum members.
                default: throw new Exception("Invalid headertype");
            }
        }

        public Footer GetFooter(Orientation type)
        {
            // The orientation argument is ignored, and every call returns whatever mFooter
            // produces.
            return mFooter();
        }
    }
}
