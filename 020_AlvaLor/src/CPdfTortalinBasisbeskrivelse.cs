/*
 * Builds the sections of the Basisbeskrivelse document. Each level-0 node becomes a new section
 * with one fixed-width column, deeper nodes become headings in the current section, and the node's
 * children are then parsed into that section.
 */
using System.Xml;

using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
	internal class CPdfTortalinBasisbeskrivelse : CPdfTortalinDocument
	{
		internal CPdfTortalinBasisbeskrivelse(PdfXmlParser parser) : base(parser)
		{}

		internal override void AddSection(XmlNode genericNode, int level)
		{
			string headline = genericNode.Attributes.GetNamedItem("overskrift").Value;
			if (level == 0)
			{
				this.currentSection = new CPdfTortalinBasisSection(headline, this);
				// Building-part and bilag sections still become current, but they are not added to
				// the document here and their child nodes are not recursed into.
				if (this.currentSection.IsBuildingPart || this.currentSection.IsBilag)
				{	// Don't add section
					return;
				}
				this.Sections.Add(this.currentSection);
				// Set the node's paragraph as standard.
				this.currentSection.GetColumnParagraph(0).Paragraphs = this.currentSection.Paragraphs;

				// Set the column width
				this.currentSection.GetColumnParagraph(0).ColumnWidthCorrection = (double)new Unit(4.0, UnitType.Millimeter);
				// Column 0 ends up 124 mm wide, which is 120 mm of text plus the 4 mm correction.
				// The width is set before CreateHeading, which hyphenates the heading to fit it.
				this.currentSection.GetColumnParagraph(0).ColumnWidth = (double)new Unit(120.0, UnitType.Millimeter) + this.currentSection.GetColumnParagraph(0).ColumnWidthCorrection;

				if (!this.currentSection.FirstSection) // Don't create heading for first section
					this.CreateHeading(0, headline, this.currentSection.IsBilag ? -1 : level, false, false);
			}
			else
			{
				this.currentSection.AddSpacingAfter(); 
				this.CreateHeading(0, headline, level, false, true);
			}

			this.parser.RecurseToChildren(genericNode, this.currentSection, null, null);
		}
	}
}
