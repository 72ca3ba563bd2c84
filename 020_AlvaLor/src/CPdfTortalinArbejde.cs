/*
 * Builds a document from parsed XML sections, laying out the first section as rows of a shared
 * intro table and later sections through their own section objects. AddSection runs once per XML
 * node. At level 0 it opens a new section; at deeper levels it adds a row to the current section.
 * It then creates the headings and hands the node's children to the parser, so their content lands
 * in whichever section is current. AddIntroColumnRow points the current section's first two column
 * paragraph collections at cells of a new intro row, so content written to those columns fills
 * that row.
 */
using System;
using System.Xml;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    class CPdfTortalinArbejde : CPdfTortalinDocument
    {
        /// <summary>
        /// Shared across calls, with each intro row appended to it. Its width is set only when the
        /// first level-0 section is opened.
        /// </summary>
        internal Table introTable = null;

        internal CPdfTortalinArbejde(PdfXmlParser parser)
            : base(parser)
        {
            introTable = new Table();
            introTable.ForceWidth = true;
        }

        private void AddIntroColumnRow()
        {
            Row row = new Row();
            introTable.Rows.Add(row);

            Cell cell1 = new Cell();
            row.Cells.Add(cell1);
            cell1.Fixed = true;
            cell1.FitToContent = false;
            cell1.ColSpan = 1;

            // Redirects column 0 of the current section to this cell, so later content written to
            // that column goes into this row, while earlier rows keep what they already hold.
            currentSection.GetColumnParagraph(0).Paragraphs = cell1.Paragraphs;
            // The three cells split the table width 12:13:12 out of 37. For a 370-point table that
            // gives 120, 130 and 120 points, and the middle cell stays empty.
            currentSection.GetColumnParagraph(0).ColumnWidth = introTable.PreferredWidth * (12.0 / 37);
            cell1.PreferredWidth = currentSection.GetColumnParagraph(0).ColumnWidth;

            Cell cell1b = new Cell();
            cell1b.Fixed = true;
            cell1b.PreferredWidth = introTable.PreferredWidth * (13.0 / 37);
            cell1b.FitToContent = false;
            cell1b.ColSpan = 1;
            row.Cells.Add(cell1b);

            Cell cell2 = new Cell();
            row.Cells.Add(cell2);
            cell2.Fixed = true;
            cell2.FitToContent = false;
            cell2.ColSpan = 1;

            currentSection.GetColumnParagraph(1).Paragraphs = cell2.Paragraphs;
            currentSection.GetColumnParagraph(1).ColumnWidth = introTable.PreferredWidth * (12.0 / 37);
            cell2.PreferredWidth = currentSection.GetColumnParagraph(1).ColumnWidth;
        }

        internal override void AddSection(XmlNode genericNode, int level)
        {
            String heading = genericNode.Attributes.GetNamedItem("overskrift").Value;
            if (level == 0)
            {
                currentSection = new CPdfTortalinArbejdeSection(heading, this);
                if (this.currentSection.FirstSection)
                {
                    // Content width is the page width minus both margins. Intro rows added at
                    // deeper levels reuse this value.
                    introTable.PreferredWidth = this.currentSection.PageSize.Width - currentSection.Margin.Left - currentSection.Margin.Right;
                    AddIntroColumnRow();
                    CreateHeading(0, heading, level, true, true);
                }
                else
                {
                    this.Sections.Add(currentSection);
                    ((CPdfTortalinArbejdeSection)currentSection).AddRow(0);
                    // When IsBilag is set, both headings get level -1 instead of 0.
                    CreateHeading(1, heading, currentSection.IsBilag ? -1 : level, false, false);
                    CreateHeading(0, heading, currentSection.IsBilag ? -1 : level, true, true);
                }
            }
            else
            {
                currentSection.AddSpacingAfter();
                if (this.currentSection.FirstSection)
                {
                    AddIntroColumnRow();
                    CreateHeading(1, heading, level, true, true);
                    CreateHeading(0, heading, level, true, true);
                }
                else
                {
                    if (currentSection.IsBuildingPart && level == 1)
                    {
                        currentSection.BuildingPartNo++;
                    }
                    // A level-1 node in a building part raises the counter. Once it passes 1, the
                    // part moves into a section of its own.
                    if (currentSection.IsBuildingPart && currentSection.BuildingPartNo > 1)
                    {
                        if (level == 1)
                        {
                            // The counter was just raised, so it is lowered back on the old
                            // section and the new section gets the raised value. Example: counter
                            // 1 becomes 2, the old section returns to 1, and the new one starts at
                            // 2.
                            currentSection.BuildingPartNo--;
                            int buildingPartNo = currentSection.BuildingPartNo;
                            currentSection = new CPdfTortalinArbejdeSection(currentSection.Name, this);
                            currentSection.IsBuildingPart = true;
                            currentSection.BuildingPartNo = buildingPartNo + 1;
                            ((CPdfTortalinSection)currentSection).SetSectionLayout();
                            this.Sections.Add(currentSection);
                        }
                        ((CPdfTortalinArbejdeSection)currentSection).AddRow(level);
                    }
                    else
                    {
                        ((CPdfTortalinArbejdeSection)currentSection).AddRow(level);
                    }

                    CreateHeading(0, heading, level, true, true);
                    CreateHeading(1, heading, level, this.currentSection.IsBuildingPart && level > 1, true);
                }
            }

            // Runs after the headings and any section switch, so the children's content goes into
            // the section that is current at this point.
            parser.RecurseToChildren(genericNode, currentSection, null, null);
        }

    }
}
