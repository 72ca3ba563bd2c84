/*
 * Turns each XML section node into a CPdfUserB1000Section and fills its table rows with headings
 * and spacer paragraphs. AddSection works on a shared currentSection: a level-0 node always starts
 * a new section, and a level-1 node does so only when the current section is a building part.
 * Deeper nodes add rows to whatever section is current. Before it recurses into the node's
 * children, AddSection always appends one more row, single-column for bilag sections and built by
 * AddRow otherwise, so child content lands in a row that follows the heading row. AddCoverSections
 * puts a "Forside" section in front of everything already collected.
 */
using System;
using System.Xml;

using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
    //**********************************************************
    //
    //  B1000a - doc
    //
    //**********************************************************
    class CPdfUserB1000Doc : CPdfUserDocument
    {
        //*******************************************************************
        //  CPdfUserB1000Doc class constructor
        //*******************************************************************
        internal CPdfUserB1000Doc(PdfXmlParser parser)
                : base(parser)
        {
        }

        //*************************************************************
        //   Generate userlanguage section from xml node
        //*************************************************************
        internal override void AddSection(XmlNode genericNode, int level)
        {
            //  Get node attributes
            String headingText = genericNode.Attributes.GetNamedItem("overskrift").Value;
            // Revision text is the revisionsid and revisionsdato attribute values joined by one
            // space; a node lacking either attribute, or "overskrift", throws at the .Value
            // access.
            String revText = genericNode.Attributes.GetNamedItem("revisionsid").Value + " " +
                              genericNode.Attributes.GetNamedItem("revisionsdato").Value;

            //  Delegate generation of section
            if (level == 0)
            {
                //
                //  Foerste element i kapitlet
                //
                //  New chapter group
                currentSection = new CPdfUserB1000Section(headingText, this, level);
                (currentSection as CPdfUserB1000Section).RevisionDate = revText;
                // Every level-0 node is added to Sections, the first one included.
                Sections.Add(currentSection);

                // The heading row is created here, before any heading is written, because the
                // branches below add their headings to the columns of this row.
                if (currentSection.IsBilag)
                {
                    (currentSection as CPdfUserB1000Section).AddSingleColumnRow();
                }
                else
                {
                    (currentSection as CPdfUserB1000Section).AddRow();
                }



                // The first section gets no heading of its own, only a spacer line.
                if (currentSection.FirstSection)
                {
                    //  Add "paragraph space" after title
                    TextParagraph headingFragment = new TextParagraph();
                    // This spacer has 10 points of space after it, while the bilag and
                    // building-part spacers below have none.
                    headingFragment.SpacingAfter = 10.0;
                    headingFragment.Fragments.Add(new LineBreakFragment());

                    //  Add row with correct amount of columns to table
                    if (currentSection.ColumnExists(0))
                    {
                        // The same TextParagraph instance is added to column 0 and, below, to
                        // column 1.
                        currentSection.GetColumnParagraph(0).Paragraphs.Add(headingFragment);
                    }
                    if (currentSection.ColumnExists(1))
                    {
                        currentSection.GetColumnParagraph(1).Paragraphs.Add(headingFragment);
                    }
                }
                else if (currentSection.IsBilag)
                {
                    //
                    //  Bilag saerbehandles
                    //
                    if (currentSection.ColumnExists(0))
                    {
                        // Bilag headings pass -1 as their level, and CPdfToc splits the heading
                        // text into caption and number, both passed along with the building-part
                        // and bilag flags and the revision text.
                        CreateHeading(0, CPdfToc.ExtractSectionCaption(headingText), -1, false, true, CPdfToc.ExtractSectionNumber(headingText), currentSection.IsBuildingPart, currentSection.IsBilag, revText);
                    }

                    //  Add "paragraph space" after title
                    TextParagraph headingFragment2 = new TextParagraph();
                    // Adds a blank line below the bilag heading within the single column.
                    headingFragment2.Fragments.Add(new LineBreakFragment());
                    if (currentSection.ColumnExists(0))
                    {
                        currentSection.GetColumnParagraph(0).Paragraphs.Add(headingFragment2);
                    }  
              
                }
                else
                {
                    //
                    //  Introduction or construction part
                    //

                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, CPdfToc.ExtractSectionNumber(headingText), level, true, false);
                    }


                    // IsBilag is false in this branch, so the level argument is always level, here
                    // 0.
                    if (currentSection.ColumnExists(1))
                    {
                        //  Create document description column
                        CreateHeading(1, CPdfToc.ExtractSectionCaption(headingText), currentSection.IsBilag ? -1 : level, false, true, CPdfToc.ExtractSectionNumber(headingText), currentSection.IsBuildingPart, currentSection.IsBilag, revText);
                    }
                }
            }
            else   //  level > 0
            {
                //
                //  Paragraf, afsnit eller element, ...
                //

                //  Add spacing (for cell averaging height calculation) to end of column cell
                //  for each column before processing the new node
                currentSection.AddSpacingAfter();


                // Each level-1 node inside a building part starts its own section, and it
                // continues with a single-column row rather than the two-column row used for
                // ordinary paragraphs.
                if (level == 1 && currentSection.IsBuildingPart)
                {
                    currentSection = new CPdfUserB1000Section(headingText, this, level);
                    (currentSection as CPdfUserB1000Section).RevisionDate = revText;
                    // Sets the flag on the new section so that later level-1 siblings also take
                    // this branch.
                    currentSection.IsBuildingPart = true;
                    Sections.Add(currentSection);

                    (currentSection as CPdfUserB1000Section).AddSingleColumnRow();
                    if (currentSection.ColumnExists(0))
                    {
                        // Because level is 1 here, the expression currentSection.IsBuildingPart &&
                        // level > 1 evaluates to false.
                        CreateHeading(0, CPdfToc.ExtractSectionCaption(headingText), level, currentSection.IsBuildingPart && level > 1, true, CPdfToc.ExtractSectionNumber(headingText), currentSection.IsBuildingPart, currentSection.IsBilag, revText);
                    }

                    //  Add "paragraph space" after title
                    TextParagraph headingFragment = new TextParagraph();
                    // Adds a blank line after the building-part heading, the same as the bilag
                    // case does.
                    headingFragment.Fragments.Add(new LineBreakFragment());
                    if (currentSection.ColumnExists(0))
                    {
                        currentSection.GetColumnParagraph(0).Paragraphs.Add(headingFragment);
                    }

                }
                else
                {
                    //  Add row to table in section
                    (currentSection as CPdfUserB1000Section).AddRow();
                    // Ordinary paragraphs put the section number in column 0 and the caption in
                    // column 1; for example, heading text is split by CPdfToc.ExtractSectionNumber
                    // and ExtractSectionCaption.
                    if (currentSection.ColumnExists(0))
                    {
                        //  Create users action required column
                        CreateHeading(0, CPdfToc.ExtractSectionNumber(headingText), level, true, true);
                    }

                    // The expression IsBuildingPart && level > 1 is passed only to the caption
                    // heading in column 1.
                    if (currentSection.ColumnExists(1))
                    {
                        //  Create document description column
                        CreateHeading(1, CPdfToc.ExtractSectionCaption(headingText), level, currentSection.IsBuildingPart && level > 1, true, CPdfToc.ExtractSectionNumber(headingText), currentSection.IsBuildingPart, currentSection.IsBilag, revText);
                    }
                }
             }

            //  Add row with correct amount of columns to table
            //  (will be added to table followiing row1...)
            if (currentSection.IsBilag)
            {
                (currentSection as CPdfUserB1000Section).AddSingleColumnRow();
            }
            else
            {
                (currentSection as CPdfUserB1000Section).AddRow();
            }


            //  Recurse to child node
            parser.RecurseToChildren(genericNode, currentSection, null, null);
        }

        //*************************************************************
        //  AddCoverSections
        //*************************************************************
        internal void AddCoverSections()
        {
            // The cover section is created with level -1 and gets no rows or headings here.
            CPdfUserB1000Section newSection = new CPdfUserB1000Section("Forside", this, -1);
            // Inserting at index 0 places the cover ahead of every section already in Sections,
            // whenever this is called.
            Sections.Insert(0, newSection);
        }
    }
}
