/*
 * Wraps an indentation and two tab stops read from a positions array, together with the alignment
 * of each tab.
 */
using Independentsoft.Office.Word;

namespace AlvaLor
{
    internal class UKGLayout
    {
        private int[] mPositions;
        private TabType mTab1Type;
        private TabType mTab2Type;

        internal UKGLayout(int[] position, string tab1type, string tab2type)
        {
            // Index 0 is the indentation, 1 is Tab1 and 2 is Tab2. A shorter array makes those
            // getters throw.
            mPositions = position;
            // Only the exact string "left" gives Left; any other value, such as "Left" or null,
            // gives Right.
            mTab1Type = tab1type == "left" ? TabType.Left : TabType.Right;
            mTab2Type = tab2type == "left" ? TabType.Left : TabType.Right;            
        }

        internal int Indentation { get { return mPositions[0]; } }

        internal int Tab1 { get { return mPositions[1]; } }

        internal TabType Tab1Type { get { return mTab1Type; } }

        internal int Tab2 { get { return mPositions[2]; } }

        internal TabType Tab2Type { get { return mTab2Type; } }
    }
}
