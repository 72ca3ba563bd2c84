/*
 * Shared setup for the Tortalin documents. The constructor picks the Tortalin TOC and layout, and
 * the other methods add cover, preface and table-of-contents sections around the content sections.
 * GenerateTOC builds a main TOC section whose type matches the concrete document and places it
 * after the section named Introduktion. It then calls GenerateShortTOC, which puts a preface TOC
 * at index 2 of the section list as it stands at that point.
 */
using System.Xml;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
	internal abstract class CPdfTortalinDocument : CPdfDocument
	{
		internal CPdfTortalinDocument(PdfXmlParser parser) : base(parser)
		{
			this.toc = new CPdfTortalinToc(this);
			this.layout = new PdfTortalinLayout();
		}

		private void GenerateShortTOC()
		{
			CPdfTortalinPrefaceSection oSection = new CPdfTortalinPrefaceSection("Indholdsfortegnelse", this);
			oSection.ComposeEntry += new ComposeEntryEventHandler(((CPdfTortalinToc)this.toc).renderPrefaceTocEntry);
			oSection.StartCompose += new ComposeSectionEventHandler(((CPdfTortalinToc)this.toc).renderPrefaceTocDefinition);
			oSection.SetSectionLayout();
			// Index 2 counts the sections already in the list, including the main TOC that
			// GenerateTOC inserted just before.
			this.Sections.Insert(2, oSection);
		}

		internal void AddCoverSections()
		{
			CPdfTortalinPrefaceSection frontCover = new CPdfTortalinPrefaceSection("Forside", this);
			// The front cover goes first and the back cover last, relative to the sections present
			// when this is called.
			this.Sections.Insert(0, frontCover);
			CPdfTortalinBackSection backCover = new CPdfTortalinBackSection("Bagside", this);
			this.Sections.Add(backCover);
		}

		internal void AddPrefaceSection(XmlNode genericNode)
		{
			string headline = genericNode.Attributes.GetNamedItem("overskrift").Value;
			this.currentSection = new CPdfTortalinPrefaceSection(headline, this);
			this.Sections.Add(this.currentSection);
			if (headline != "Kolofon")
			{ // Special case: don't print "Kolofon" heading
				CPdfHeading paragraph1 = new CPdfHeading();
				paragraph1.IgnoreTOC = true;
				paragraph1.IgnorePrefaceTOC = false;
				paragraph1.LineSpacing = layout.Document.LineSpacing_points;
				paragraph1.Caption = headline; paragraph1.Bookmark = headline;
				paragraph1.Level = 0;
				// A 200 mm space before the heading places it far down the page.
				paragraph1.SpacingBefore = (double)new Unit(200.0, UnitType.Millimeter);
				this.currentSection.Paragraphs.Add(paragraph1);
			}
			// Unlike AddSection, children are parsed with column 0 as their container, and the
			// section is passed alongside it.
			this.parser.RecurseToChildren(genericNode, this.currentSection.GetColumnParagraph(0), this.currentSection, this.currentSection.GetColumnParagraph(0));
		}

		internal void GenerateTOC()
		{
			CPdfTortalinSection oSection;
			// The TOC section type follows the concrete document class; any other subclass gets a
			// CPdfTortalinVejledningSection.
			if (this is CPdfTortalinAnvisning)
				oSection = new CPdfTortalinAnvisningSection("Indholdsfortegnelse", this);
			else if (this is CPdfTortalinBasisbeskrivelse)
				oSection = new CPdfTortalinBasisSection("Indholdsfortegnelse", this);
			else if (this is CPdfTortalinVejlBasis)
				oSection = new CPdfTortalinVejlBasisSection("Indholdsfortegnelse", this);
			else if (this is CPdfTortalinArbejde)
				oSection = new CPdfTortalinArbejdeSection("Indholdsfortegnelse", this);
			else
				oSection = new CPdfTortalinVejledningSection("Indholdsfortegnelse", this);
			oSection.StartOnNewPage = true;
			oSection.ComposeEntry += new ComposeEntryEventHandler(this.toc.renderTocEntry);
			oSection.StartCompose += new ComposeSectionEventHandler(this.toc.renderTocDefinition);
			oSection.SetSectionLayout();

			CPdfHeading paragraph1 = new CPdfHeading();
			paragraph1.Caption = "Indholdsfortegnelse";
			paragraph1.Bookmark = paragraph1.Caption;
			paragraph1.Level = -1;
			oSection.Paragraphs.Add(paragraph1);

			int insertAt = 0;
			// The loop has no break, so the TOC follows the last section named Introduktion. If
			// there is no such section, it goes to the front.
			foreach (Section section in this.Sections)
			{ // Place TOC after Introduction
				if (section is CPdfSection && ((CPdfSection)section).Name == "Introduktion")
					insertAt = this.Sections.IndexOf(section) + 1;
			}
			this.Sections.Insert(insertAt, oSection); // Has to be done BEFORE GenerateShortTOC()

			// Short TOC
			this.GenerateShortTOC();
		}
	}
}
