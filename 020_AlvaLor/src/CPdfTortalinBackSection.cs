/*
 * Defines a section subtype that adds no behaviour of its own to its base class.
 */
#region Using statements


#endregion

namespace AlvaLor
{
    internal class CPdfTortalinBackSection : CPdfTortalinSection
    {
        /// <summary>
        /// Passes both arguments unchanged to the base constructor, which holds all the state.
        /// </summary>
        internal CPdfTortalinBackSection(string name, CPdfDocument pdfDocument)
            : base(name, pdfDocument)
        {
        }
    }
}
