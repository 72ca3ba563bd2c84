using System;
using System.Xml;

using TallComponents.PDF;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using System.Xml.XPath;

namespace AlvaLor
{
    //**********************************************************
    //
    //  CPdfTortalinAnvisning document class
    //
    //**********************************************************
    internal class CPdfTortalinAnvisning : CPdfTortalinDocument
    {
        /// <summary>
        /// Single-row table that holds the first section's columns; its PreferredWidth is set from
        /// the page before any row is added.
        /// </summary>
        internal Table introTable;

        //***************************************************
        //  Constructor for CPdfTortalinAnvisning
        //***************************************************
        internal CPdfTortalinAnvisning(PdfXmlParser parser)
            : base(parser)
        {
            introTable = new Table();
            // Keeps the configured column widths instead of letting the layout shrink or stretch
            // them to content.
            introTable.ForceWidth = true;
        }

        //********************************************************
        //  AddIntroColumnRow
        //********************************************************
        private void AddIntroColumnRow()
        {
            //  Add a new row to the overall table in order to divide the
            //  page into table cells
            Row row = new Row();
            // Each intro node gets a new row, so the table grows by one row per heading in the
            // first section.
            introTable.Rows.Add(row);
            //
            //  The table cell for the left column
            //
            Cell leftCell = new Cell();
            row.Cells.Add(leftCell);

            //  Make table column 1 fixed width column
            leftCell.Fixed          = true;
            leftCell.FitToContent   = false;
            leftCell.ColSpan        = 1;

            //  Set paragraphs instance for column 1 in section instance
            currentSection.ColumnsArray[0].Paragraphs = leftCell.Paragraphs;
            // Column 0 now writes straight into this cell, so later paragraphs for column 0 land
            // in this row.
            currentSection.ColumnsArray[0].ColumnWidth            = (introTable.PreferredWidth) * (120.0/370.0);
            // Fraction of the table width; with a 370 pt wide table column 0 gets 120 pt.
            leftCell.PreferredWidth                               = currentSection.ColumnsArray[0].ColumnWidth;

            //
            //  Skillelement
            //
            Cell skilleCell = new Cell();
            skilleCell.Fixed         = true;
            // Spacer cell between the outer columns; 130/370 of the width, so 120 + 130 + 120 fill
            // the whole table.
            skilleCell.PreferredWidth    = (introTable.PreferredWidth) * (130.0 / 370.0);
            skilleCell.FitToContent      = false;
            skilleCell.ColSpan           = 1;
            row.Cells.Add(skilleCell);

            //  Columns 3 will only be used if it exists in the xml page
            //  Due to an error in Tall convertor developer testing some combinations
            //  of column terminals will generate an overflow exception
            try
            {
                //
                //  The table cell for the right column
                //
                Cell rightCell = new Cell();
                // The right cell is added to the row before the column lookup, so if the lookup
                // throws, the row still holds an empty third cell.
                row.Cells.Add(rightCell);

                //  Make table column 3 fixed width column
                rightCell.Fixed = true;               
                rightCell.FitToContent = false;
                rightCell.ColSpan = 1;

                //  Set paragraphs instance for column 3 in section instance
                currentSection.ColumnsArray[2].Paragraphs = rightCell.Paragraphs;
                // The column is reached through ColumnsArray index 2; when the section has no
                // third column the exception is swallowed and only the right cell's paragraphs and
                // width stay unset.
                currentSection.ColumnsArray[2].ColumnWidth = (introTable.PreferredWidth) * (120.0/370.0);
                rightCell.PreferredWidth = currentSection.ColumnsArray[2].ColumnWidth;
            }
            catch (Exception)
            {}
        }

        //*************************************************************
        //   Generate tortalin anvisning section from xml node
        //*************************************************************
        internal override void AddSection(XmlNode genericNode, int level)
        {
            //  Get node attributes
            String sectionName = genericNode.Attributes.GetNamedItem("overskrift").Value;

            //  Delegate generation of section
            if (level == 0)
            {
                //
                //  Foer kapitlet
                //
                currentSection = new CPdfTortalinAnvisningSection(sectionName, this);

                // The first section is never added to Sections here; its content goes into
                // introTable instead.
                if (currentSection.FirstSection)
                {
                    //  Collect table cell preferred width
                    introTable.PreferredWidth = currentSection.PageSize.Width -
                                                currentSection.Margin.Left -
                                                currentSection.Margin.Right;

                    //  Add column row for intro table in section
                    AddIntroColumnRow();

                    // Only column 0 gets a heading for the first section's level-0 node; column 2
                    // gets none until level-1 nodes.
                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, sectionName, level, true, true);
                    }
                }
                else
                {
                    //
                    //  Regular chapter group
                    //
                    Sections.Add(currentSection);

                    //  Add row with correct amount of columns to table
                    (currentSection as CPdfTortalinAnvisningSection).AddRow(0);

                    // An appendix chapter passes level -1, which CreateHeading uses in place of
                    // the real level for appendix headings.
                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, sectionName, currentSection.IsBilag ? -1 : level, true, true);
                    }

                    if (currentSection.ColumnExists(1))
                    {
                        //  Create quality assurance column
                        CreateHeading(1, sectionName, currentSection.IsBilag ? -1 : level, true, true);
                    }

                    // The references column header gets false, false where columns 0 and 1 get
                    // true, true.
                    if (currentSection.ColumnExists(2))
                    {
                        //  Create references column
                        CreateHeading(2, sectionName, currentSection.IsBilag ? -1 : level, false, false);
                    }
                }
            }
            else   //  level > 0
            {
                //
                //  Paragraf, afsnit eller element
                //

                //  Add spacing (for cell averaging height calculation) to end of column cell
                //  for each column before processing the new node
                currentSection.AddSpacingAfter();

                // Nodes under the first section keep filling introTable rows rather than section
                // rows.
                if (currentSection.FirstSection)
                {
                    //  Add column row for intro table in section
                    AddIntroColumnRow();

                    //
                    //  Add user action required and column heading to new intro table row
                    //
                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, sectionName, level, true, true);
                    }

                    // Column 1 is skipped in the intro table because its middle cell is the
                    // spacer, which is never bound to a column.
                    if (currentSection.ColumnExists(2))
                    {
                        //  Create references column
                        CreateHeading(2, sectionName, level, true, true);
                    }
                }
                else
                {
                    //  Increment building part if new bygningsdel is detected
                    if (currentSection.IsBuildingPart && (level == 1))
                        currentSection.BuildingPartNo++;

                    // From the second building part on, each level-1 node opens a new section so
                    // each part lays out in its own section.
                    if (currentSection.IsBuildingPart && currentSection.BuildingPartNo > 1)
                    {
                        if (level == 1)
                        {
                            // The counter was already raised above; it is lowered and carried into
                            // the new section so the new one ends at the same number (e.g. 2 stays
                            // 2).
                            currentSection.BuildingPartNo--;
                            int bldgNo = currentSection.BuildingPartNo;
                            currentSection = new CPdfTortalinAnvisningSection(currentSection.Name, this);
                            currentSection.IsBuildingPart = true;
                            currentSection.BuildingPartNo = bldgNo + 1;
                            (currentSection as CPdfTortalinSection).SetSectionLayout();
                            Sections.Add(currentSection);
                        }

                        //  Add row to table in section
                        (currentSection as CPdfTortalinAnvisningSection).AddRow(level);
                    }
                    else
                    {
                        //  Add row to table in section
                        (currentSection as CPdfTortalinAnvisningSection).AddRow(level);
                    }

                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, sectionName, level, true, true);
                    }

                    if (currentSection.ColumnExists(1))
                    {
                        //  Create quality assurance column
                        CreateHeading(1, sectionName, level, true, true);
                    }

                    // In building parts, headings below level 1 pass true for the references
                    // column; everywhere else it is false.
                    if (currentSection.ColumnExists(2))
                    {
                        //  Create references column
                        CreateHeading(2, sectionName, level, currentSection.IsBuildingPart && level > 1, true);
                    }
                }
             }

            //  Recurse to child node
            parser.RecurseToChildren(genericNode, currentSection, null, null);
        }
    }

    //**********************************************************
    //
    //  CPdfPageBreak
    //
    //**********************************************************
    class CPdfPageBreak : TextParagraph
    {
        //******************************************
        //  Class constructor
        //******************************************
        internal CPdfPageBreak()
        {
            //  Start new paragraph on new page
            this.StartOnNewPage = true;
        }
    }

}
