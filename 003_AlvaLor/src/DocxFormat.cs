/*
 * Holds A4 page width and height as Word page measures.
 */
using Independentsoft.Office.Word;

namespace AlvaLor
{
    internal static class DocxFormat
    {
        public const int A4_WIDTH  = 11907;
        public const int A4_HEIGHT = 16839;
    }
}
