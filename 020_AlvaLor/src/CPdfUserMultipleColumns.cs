using System;
using System.Xml;

using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    //**********************************************************
    //
    //  CPdfUserMultipleColumns
    //
    //**********************************************************
    class CPdfUserMultipleColumns : CPdfUserDocument
    {
        //*******************************************************************
        //  CPdfUserMultipleColumns class constructor
        //*******************************************************************
        internal CPdfUserMultipleColumns(PdfXmlParser parser )
                : base(parser)
        {
        }

        //*************************************************************
        //   Generate userlanguage section from xml node
        //*************************************************************
        internal override void AddSection(XmlNode genericNode, int level)
        {
            //  Get node attributes
            String sectionName = genericNode.Attributes.GetNamedItem("overskrift").Value;

            //  Delegate generation of section
            if (level == 0)
            {
                //
                //  Foerste element i kapitlet
                //
                currentSection = new CPdfUserColumnsSection(sectionName, this);
                // Unlike the Tortalin Anvisning, every chapter including the first is added to
                // Sections.
                Sections.Add(currentSection);
                // Appendices and building parts use one full-width column; other chapters use the
                // two-column row.
                if (currentSection.IsBilag || currentSection.IsBuildingPart)
                {
                    (currentSection as CPdfUserColumnsSection).AddSingleColumnRow();
                }
                else
                {
                    //  Add table row with two columns to current section
                    (currentSection as CPdfUserColumnsSection).AddRow();
                }

                if (currentSection.FirstSection)
                {
                    //  Add "paragraph space" after title
                    TextParagraph headingFragment = new TextParagraph();
                    headingFragment.SpacingAfter = 10.0;
                    headingFragment.Fragments.Add(new LineBreakFragment());

                    //  Add row with correct amount of columns to table
                    if (currentSection.ColumnExists(0))
                    {
                        // The same TextParagraph instance is added to both columns.
                        currentSection.GetColumnParagraph(0).Paragraphs.Add(headingFragment);
                    }
                    if (currentSection.ColumnExists(1))
                    {
                        currentSection.GetColumnParagraph(1).Paragraphs.Add(headingFragment);
                    }
                }
                else if (currentSection.IsBilag || currentSection.IsBuildingPart)
                {
                    //
                    //  Bygningsdel og bilag saerbehandles
                    //
                    if (currentSection.ColumnExists(0))
                    {
                        // An appendix heading takes level -1, a building part heading level 0.
                        CreateHeading(0, sectionName, currentSection.IsBilag ? -1 : 0, false, true, "", currentSection.IsBuildingPart, currentSection.IsBilag, "");
                    }

                    //  Add "paragraph space" after title
                    TextParagraph headingFragment2 = new TextParagraph();
                    headingFragment2.Fragments.Add(new LineBreakFragment());
                    if (currentSection.ColumnExists(0))
                    {
                        currentSection.GetColumnParagraph(0).Paragraphs.Add(headingFragment2);
                    }
              
                }
                else
                {
                    //
                    //  Regular chapter group
                    //

                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, sectionName, level, false, false);
                    }

                    if (currentSection.ColumnExists(1))
                    {
                        //  Create docuement description column
                        CreateHeading(1, sectionName, level, currentSection.ColumnExists(0), true);
                    }
                }
            }
            else   //  level > 0
            {
                //
                //  Afsnit og Element
                //

                //  Add spacing (for cell averaging height calculation) to end of column cell
                //  for each column before processing the new node
                currentSection.AddSpacingAfter();

                // Each level-1 node in a building part starts its own section and replaces
                // currentSection, so siblings and children go there.
                if (level == 1 && currentSection.IsBuildingPart)
                {
                    currentSection = new CPdfUserColumnsSection(sectionName, this);
                    currentSection.IsBuildingPart = true;
                    Sections.Add(currentSection);
                }

                // This condition sees the replaced section, so a new building part section always
                // takes the single-column path.
                if (currentSection.IsBuildingPart || currentSection.IsBilag)
                {
                    (currentSection as CPdfUserColumnsSection).AddSingleColumnRow();
                    if (currentSection.ColumnExists(0))
                    {
                        CreateHeading(0, sectionName, level, currentSection.IsBuildingPart && level > 1, true, "", currentSection.IsBuildingPart, currentSection.IsBilag, "");
                    }

                    //  Add "paragraph space" after title
                    TextParagraph headingFragment = new TextParagraph();
                    headingFragment.Fragments.Add(new LineBreakFragment());
                    if (currentSection.ColumnExists(0))
                    {
                        currentSection.GetColumnParagraph(0).Paragraphs.Add(headingFragment);
                    }
                }
                else
                {
                    //  Add row to table in section
                    (currentSection as CPdfUserColumnsSection).AddRow();
                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, sectionName, level, currentSection.ColumnExists(1), true);
                    }

                    // The first section passes true for the description column, all others false.
                    if (currentSection.ColumnExists(1))
                    {
                        if (currentSection.FirstSection)
                        {
                            //  Create document description column
                            CreateHeading(1, sectionName, level, true, true);
                        }
                        else
                        {
                            //  Create document description column
                            CreateHeading(1, sectionName, level, false, true);
                        }
                    }
                }
            }
            //  Add row with correct amount of columns to table
            //  (will be added to table followiing row1...)
            if (currentSection.IsBilag || currentSection.IsBuildingPart)
            {
                (currentSection as CPdfUserColumnsSection).AddSingleColumnRow();
            }
            else
            {
                (currentSection as CPdfUserColumnsSection).AddRow();
            }

            //  Recurse to child node
            parser.RecurseToChildren(genericNode, currentSection, null, null);
        }
    }
}
