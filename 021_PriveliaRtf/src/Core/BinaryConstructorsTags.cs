/*
 * Holds the fixed marker strings for page-break and vertical-export tags and helpers to detect and
 * format them. A formatted tag is the tag followed by a fixed explanatory suffix.
 */
namespace Privelia.Rtf.Core
{
    /// <summary>
    /// Defines BinaryConstructors tags and utility methods for adding these tags to a string.
    /// </summary>
    internal static class BinaryConstructorsTags
    {
        public const string DobbeltklikString = "(Dobbeltklik for at fjerne markeringen)";
        public const string TagPrefix = "##";
        public const string TagSuffix = "##";

        public const string VerticalExport = "##vertikaleksport##";
        public const string PageBreak = "##nyside##";

        /// <summary>
        /// Compares tag.Length characters of text starting at index with the whole tag. The
        /// comparison is ordinal, so it is case-sensitive and ignores culture.
        /// </summary>
        public static bool IsTag(string text, int index, string tag)
        {
            return string.CompareOrdinal(text, index, tag, 0, tag.Length) == 0;
        }

        public static int TagLength(string tag)
        {
            return tag.Length;
        }

        public static string FormatTag(string tag)
        {
            return tag + DobbeltklikString;
        }
    }
}
