/*
 * Lays out a document whose top-level XML nodes each become a CPdfTortalinVejlBasisSection, with
 * the headings taken from the "overskrift" attribute. The first section goes into introTable,
 * whose rows split the printable width 12:13:12 between column 0, an empty middle cell and column
 * 1; later sections get their rows from the section's AddRow. For each heading node, the columns
 * are first bound to a new row's cells and the headings are written, then RecurseToChildren lays
 * out the node's content into those cells. Top-level IsBilag sections, and every node once a
 * building part passes its first level-1 heading, return before recursing.
 */
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Actions;
using System.Xml;

namespace AlvaLor
{
    class CPdfTortalinVejlBasis : CPdfTortalinDocument
    {
        /// <summary>
        /// Table for the first section; its width is set from the page only when the first section
        /// is met.
        /// </summary>
        internal Table introTable;

        internal CPdfTortalinVejlBasis(PdfXmlParser parser)
            : base(parser)
        {
                introTable = new Table();
                introTable.ForceWidth = true;
        }

        /// <summary>
        /// Appends a row and points columns 0 and 1 at its first and third cells, so later content
        /// lands there; each cell's width equals its column width, which keeps measured text and
        /// layout in step.
        /// </summary>
        private void AddIntroColumnRow()
        {
            Row row = new Row();
            introTable.Rows.Add(row);

            Cell cell1 = new Cell();
            row.Cells.Add(cell1);
            cell1.Fixed = true;
            cell1.FitToContent = false;
            cell1.ColSpan = 1;
            currentSection.GetColumnParagraph(0).Paragraphs = cell1.Paragraphs;
            // Example: with a preferred width of 370, the three cells get 120, 130 and 120.
            currentSection.GetColumnParagraph(0).ColumnWidth = introTable.PreferredWidth * (12.0 / (12 + 13 + 12)); // 12
            cell1.PreferredWidth = currentSection.GetColumnParagraph(0).ColumnWidth;

            Cell cell0 = new Cell();
            cell0.Fixed = true;
            cell0.PreferredWidth = introTable.PreferredWidth * (13.0 / (12 + 13 + 12)); // 13
            cell0.FitToContent = false;
            cell0.ColSpan = 1;
            row.Cells.Add(cell0);

            Cell cell2 = new Cell();
            row.Cells.Add(cell2);
            cell2.Fixed = true;
            cell2.FitToContent = false;
            cell2.ColSpan = 1;
            currentSection.GetColumnParagraph(1).Paragraphs = cell2.Paragraphs;
            currentSection.GetColumnParagraph(1).ColumnWidth = introTable.PreferredWidth * (12.0 / (12 + 13 + 12)); // 12
            cell2.PreferredWidth = currentSection.GetColumnParagraph(1).ColumnWidth;
        }


        /// <summary>
        /// Tilføjer sektioner til dokumentet
        /// </summary>
        /// <param name="level">Sektionens niveau i XMLen</param>
        /// <param name="name">Sektionens navn</param>
        internal override void AddSection(XmlNode genericNode, int level)
        {
            // GetNamedItem returns null when the attribute is missing, so every section node needs
            // "overskrift".
            string name = genericNode.Attributes.GetNamedItem("overskrift").Value;
            if (level == 0)
            {
                currentSection = new CPdfTortalinVejlBasisSection(name, this);
                if (currentSection.IsBilag)
                {
                    return;
                }
                else
                {
                    if (currentSection.FirstSection)
                    {
                        // The intro table spans the page width inside the left and right margins.
                        introTable.PreferredWidth = currentSection.PageSize.Width - currentSection.Margin.Left - currentSection.Margin.Right;

                        AddIntroColumnRow();

                        if (currentSection.ColumnExists(0))
                        {
                            CreateHeading(0, name, level, true, true);
                        }
                    }
                    else
                    {
                        // Only top-level sections after the first are added to Sections here.
                        Sections.Add(currentSection);

                        ((CPdfTortalinVejlBasisSection)currentSection).AddRow(0);

                        if (currentSection.ColumnExists(0))
                        {
                            CreateHeading(0, name, currentSection.IsBilag ? -1 : level, false, false);
                        }

                        if (currentSection.ColumnExists(1))
                        {
                            CreateHeading(1, name, currentSection.IsBilag ? -1 : level, true, true);
                        }
                    }
                }
            }
            else
            {
                // Deeper headings first add spacing after the preceding content.
                currentSection.AddSpacingAfter();
                if (currentSection.FirstSection)
                {
                    AddIntroColumnRow();
                    if (currentSection.ColumnExists(0))
                    {
                        CreateHeading(0, name, level, true, true);
                    }
                    if (currentSection.ColumnExists(1))
                    {
                        CreateHeading(1, name, level, true, true);
                    }
                }
                else
                {
                    // BuildingPartNo counts level-1 headings in a building part; once it exceeds
                    // 1, this node and every deeper node return before adding rows or recursing.
                    if (currentSection.IsBuildingPart && level == 1)
                    {
                        currentSection.BuildingPartNo++;
                    }

                    if (currentSection.IsBuildingPart && currentSection.BuildingPartNo > 1)
                        return;

                    ((CPdfTortalinVejlBasisSection)currentSection).AddRow(level);

                    if (currentSection.ColumnExists(0))
                    {
                        CreateHeading(0, name, level, currentSection.IsBuildingPart && level > 1, true);
                    }
                    if (currentSection.ColumnExists(1))
                    {
                        CreateHeading(1, name, level, true, true);
                    }
                }
            }


            // Runs after the row and headings exist, so child content fills the cells just bound
            // to the columns.
            parser.RecurseToChildren(genericNode, currentSection, null, null);
        }
    }
}
