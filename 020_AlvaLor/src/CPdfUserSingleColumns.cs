/*
 * Turns each level-0 node into a new user section and deeper nodes into headings in the current
 * section. Building-part sections are split at each further level-1 node, and the node's children
 * are then parsed into whichever section is current.
 */
using System.Xml;

using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
	internal class CPdfUserSingleColumns : CPdfUserDocument
	{
		internal CPdfUserSingleColumns(PdfXmlParser parser) : base(parser) { }

		internal override void AddSection(XmlNode genericNode, int level)
		{
			string headline = genericNode.Attributes.GetNamedItem("overskrift").Value;
			if (level == 0)
			{
				this.currentSection = new CPdfUserSection(headline, this);
				this.Sections.Add(this.currentSection);

				// The first section gets a blank line with 10 points of spacing after it instead
				// of a heading.
				if (this.currentSection.FirstSection)
				{ // Don't add heading
					TextParagraph paragraph = new TextParagraph();
					paragraph.SpacingAfter = 10.0;
					paragraph.Fragments.Add(new LineBreakFragment());
					this.currentSection.Paragraphs.Add(paragraph);
				}
				else
					this.CreateHeading(0, headline, level, false, false);
			}
			else
			{
				this.currentSection.AddSpacingAfter();
				if (level == 1 && this.currentSection.IsBuildingPart)
				{   // Opdele i sektioner ved building parts
					this.currentSection.BuildingPartNo++;
					// The first level-1 part stays in the existing section. From the second part
					// on, each part opens a new section that carries the running number, so parts
					// 2 and 3 get sections numbered 2 and 3.
					if (this.currentSection.BuildingPartNo > 1)
					{
						int partno = this.currentSection.BuildingPartNo;
						this.currentSection = new CPdfUserSection(headline, this);
						this.currentSection.IsBuildingPart = true;
						this.currentSection.BuildingPartNo = partno;
						this.Sections.Add(this.currentSection);
					}
				}
				this.CreateHeading(0, headline, level, false, true);
			}

			this.parser.RecurseToChildren(genericNode, this.currentSection, null, null);
		}
	}
}
