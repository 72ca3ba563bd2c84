/*
 * Writes a publication XML node into one shared CPdfUserB1000Section, creating that section on the
 * first call. The first call adds a single-column title row, a spacing line and a heading row with
 * number and caption. Later calls only add spacing and a new heading row. Every call then opens a
 * fresh row and hands the node's children to the parser, so child content fills that row.
 */
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using System.Xml;

namespace AlvaLor
{
    class CPdfUserBuildingpart : CPdfUserDocument
    {
        internal CPdfUserBuildingpart(PdfXmlParser parser) : base(parser) { }


        /// <summary>
        /// Recurses through publication XML. Normally structure is TORTALIN building parts > chapters, but other options may be configured.
        /// </summary>
        internal override void AddSection(XmlNode genericNode, int level)
        {
            // The node must carry an "overskrift" attribute; GetNamedItem returns null when it is
            // missing, and reading Value then throws.
            string headingCaption = genericNode.Attributes.GetNamedItem("overskrift").Value;

            // When no section exists yet, one is created and kept in currentSection for all later
            // calls.
            if (currentSection == null)
            {
                currentSection = new CPdfUserB1000Section(headingCaption,this, level);
                Sections.Add(currentSection);

                ((CPdfUserB1000Section)currentSection).AddSingleColumnRow();

                // Headings are written only into columns that exist in the current row.
                if (currentSection.ColumnExists(0))
                {
                    CreateHeading(0, parser.stamdata.Beskrivelsestitel, level, currentSection.IsBuildingPart && level >1, true, CPdfToc.ExtractSectionNumber(headingCaption), true);
                }


                // A line break followed by 10 units of spacing separates the title from the first
                // heading row.
                TextParagraph spacingParagraph = new TextParagraph();
                spacingParagraph.SpacingAfter = 10;
                spacingParagraph.Fragments.Add(new LineBreakFragment());
                if (currentSection.ColumnExists(0))
                    currentSection.GetColumnParagraph(0).Paragraphs.Add(spacingParagraph);

                ((CPdfUserB1000Section)currentSection).AddRow();

                if (currentSection.ColumnExists(0))
                    CreateHeading(0, CPdfToc.ExtractSectionNumber(headingCaption), level + 1, true, false);

                if (currentSection.ColumnExists(1))
                    CreateHeading(1, CPdfToc.ExtractSectionCaption(headingCaption), level + 1, false, true, CPdfToc.ExtractSectionNumber(headingCaption), currentSection.IsBuildingPart);
                
            }
            else
            {
                // Separates this heading row from the previous node's content.
                currentSection.AddSpacingAfter();

                ((CPdfUserB1000Section)currentSection).AddRow();

                if (currentSection.ColumnExists(0))
                    CreateHeading(0, CPdfToc.ExtractSectionNumber(headingCaption), level + 1, true, true);

                if (currentSection.ColumnExists(1))
                    CreateHeading(1, CPdfToc.ExtractSectionCaption(headingCaption), level + 1, true, true, CPdfToc.ExtractSectionNumber(headingCaption), currentSection.IsBuildingPart);
            }

            ((CPdfUserB1000Section)currentSection).AddRow();

            // Children are rendered into currentSection, inside the row opened just above.
            parser.RecurseToChildren(genericNode, currentSection, null, null);
        }
    }
}
