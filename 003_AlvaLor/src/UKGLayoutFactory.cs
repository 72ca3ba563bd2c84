/*
 * Returns one of two preset layouts, normal or appendix, selected by an enum value.
 */
using System;
using Independentsoft.Office.Word;

namespace AlvaLor
{
    internal class UKGLayoutFactory
    {
        public enum UKGType
        {
            Normal,
            Appendix,
            /// <summary>
            /// This member is an alias with the same value as Appendix, so it gets the appendix
            /// layout.
            /// </summary>
            RestartPagenumberAppendixSection = Appendix
        }
        private UKGLayout mUKGLayout;
        private UKGLayout mUKGAppendixLayout;

        internal UKGLayoutFactory(UKGLayout normal, UKGLayout appendix)
        {
            mUKGLayout = normal;
            mUKGAppendixLayout = appendix;
        }

        internal UKGLayout GetLayout(UKGType type)
        {
            switch (type)
            {
                case UKGType.Normal: return mUKGLayout;
                case UKGType.Appendix: return mUKGAppendixLayout;
                // This case is reached only for integers cast to UKGType that match neither Normal
                // nor Appendix.
                default: throw new Exception("unknown ukglayout");
            }
        }
    }
}
