/*
 * Sets up the TOC object and default layout for user documents. GenerateTOC then finds or creates
 * the table-of-contents section and attaches the TOC's compose handlers and heading to it.
 */
using System;
using System.Linq;

using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
	internal abstract class CPdfUserDocument : CPdfDocument
	{
		internal CPdfUserDocument(PdfXmlParser parser)
			: base(parser)
		{
			if (this is CPdfUserB1000Doc)
				toc = new CPdfUserB1000Toc(this);
			else
				toc = new CPdfUserB1000ColsToc(this);
			layout = new PdfLayout();
		}
		internal void GenerateTOC()
		{
			CPdfSection oSection = null;
			// Each entry of Sections is cast to CPdfSection here, so any other section type would
			// throw. The first section whose name contains Indholdsfortegnelse is used.
			foreach (CPdfSection section in this.Sections)
			{
				if (section.Name.Contains("Indholdsfortegnelse"))
				{ oSection = section; break; }
			}
			if (oSection == null)
			{
				oSection = new CPdfUserSection("Indholdsfortegnelse", this);
				this.Sections.Insert(0, oSection);
				((CPdfUserSection) oSection).SetSectionLayout();
			}
			oSection.StartOnNewPage = true;
			oSection.ComposeEntry += new ComposeEntryEventHandler(this.toc.renderTocEntry);
			oSection.StartCompose += new ComposeSectionEventHandler(this.toc.renderTocDefinition);

			CPdfHeading paragraph1 = new CPdfHeading();
			paragraph1.Caption = "Indholdsfortegnelse";
			paragraph1.Bookmark = paragraph1.Caption;
			paragraph1.Level = -1;
			paragraph1.RestartNumberingAt = 0;
			if (oSection is CPdfUserB1000Section)
				paragraph1.RevisionText = ((CPdfUserB1000Section)oSection).RevisionDate;
			// Inserted at index 0 so the TOC heading comes before anything already in the section.
			oSection.Paragraphs.Insert(0, paragraph1);
		}
	}
}
