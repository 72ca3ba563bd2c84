using System;
using System.Xml;

using TallComponents.PDF;
using TallComponents.PDF.Layout;

namespace AlvaLor
{
    //**********************************************************
    //
    //  CPdfTortalinVejledning document class
    //
    //**********************************************************
    internal class CPdfTortalinVejledning : CPdfTortalinDocument
    {
        //***************************************************
        //  Constructor for CPdfTortalinVejldning
        //***************************************************
        internal CPdfTortalinVejledning(PdfXmlParser parser)
                : base(parser)
        {
        }

        //*************************************************************
        //  Generate tortalin vejledning section from xml node
        //*************************************************************
        internal override void AddSection(XmlNode genericNode, int level)
        {
            //  Get node attributes
            String sectionName = genericNode.Attributes.GetNamedItem("overskrift").Value;

            
            //  Delegate generation of section
            if (level == 0)
            {
                //  New chapter group
                currentSection = new CPdfTortalinVejledningSection(sectionName, this);

                //  Add section object to document section collection
                Sections.Add(currentSection);

                //  First column content is text
                currentSection.GetColumnParagraph(0).Paragraphs = currentSection.Paragraphs;
                // The 4 mm correction is added to the 120 mm text width, giving a 124 mm column.
                currentSection.GetColumnParagraph(0).ColumnWidthCorrection = (double)new Unit(4, UnitType.Millimeter);
                currentSection.GetColumnParagraph(0).ColumnWidth = (double)new Unit(120, UnitType.Millimeter) + currentSection.GetColumnParagraph(0).ColumnWidthCorrection;

                // The first section gets no chapter heading; its body still follows through the
                // recursion.
                if (!currentSection.FirstSection)
                {
                    //  Generate paragrah as header
                    CreateHeading(0, sectionName, currentSection.IsBilag ? -1 : level, false, false);
                }
            }
            else   //  level > 0
            {
                //  Add spacing (for cell averaging height calculation) to end of column cell
                //  for each column before processing the new node
                currentSection.AddSpacingAfter();

                // The counter rises once per level-1 node in a building part, so the first part
                // has number 1.
                if (currentSection.IsBuildingPart && (level == 1))
                    currentSection.BuildingPartNo++;

                // From the second building part on, column 0 loses its paragraph list and no
                // heading is created for these nodes.
                if (currentSection.IsBuildingPart && currentSection.BuildingPartNo > 1)
                {
                    //  No need to create heading
                    currentSection.GetColumnParagraph(0).Paragraphs = null;
                }
                else
                {
                    //  Generate paragrah as header
                    CreateHeading(0, sectionName, level, currentSection.IsBuildingPart && level > 1, true);
                }
            }

            //  Recurse to child node
            parser.RecurseToChildren(genericNode, currentSection, null, null);
        }
    }
}
