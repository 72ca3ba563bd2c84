/*
 * Base class for PDF documents built from the parsed XML. It holds the parser, the layout
 * settings, the TOC object and the section being filled, and each subclass decides in AddSection
 * how a node becomes sections. CreateHeading turns a headline into a heading paragraph with a
 * hyphenated bold fragment and appends it to a column of currentSection, so a section must be
 * current before any heading is made.
 */
using System;
using System.Xml;

using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;

namespace AlvaLor
{
	internal abstract class CPdfDocument : Document
	{
		internal PdfXmlParser parser;
		public PdfLayout layout;
		/// <summary>
		/// Set by the AddSection implementations, and every CreateHeading call writes into it, so
		/// it must not be null when headings are made.
		/// </summary>
		internal CPdfSection currentSection;
		internal CPdfSection firstSection;
		internal CPdfToc toc;

		internal abstract void AddSection(XmlNode genericNode, int level);

		internal CPdfDocument(PdfXmlParser parser)
		{
			this.parser = parser;
		}

		private Fragment GetHeadingFragment(string headingText, int level, double columnWidth)
		{
			Fragment fragment = new Fragment();
			// Only level 0 uses the heading font size; deeper levels are bold text at body size.
			fragment.FontSize = level == 0 ? layout.Document.HeadingFontSize_points : layout.Document.FontSize_points;
			fragment.Font = layout.Document.DefaultBoldFont;
			fragment.Bold = true;
			fragment.HasContextFields = false;
			// The text is hyphenated to the column width passed in, so the column paragraph needs
			// its width set before the heading is created.
			fragment.Text = CPdfHyphenation.HyphenateText(headingText, fragment.Font, fragment.FontSize, fragment.Italic, columnWidth, true, 0.0, 0.0);
			return fragment;
		}

		protected void CreateHeading(int columnNo, string headingText, int level, bool ignoreToc, bool ignorePrefaceTOC)
		{
			this.CreateHeading(columnNo, headingText, level, ignoreToc, ignorePrefaceTOC, "", false, false, "");
		}

		protected void CreateHeading(int columnNo, string headingText, int level, bool ignoreToc, bool ignorePrefaceTOC, string headingNo, bool buildingPart, bool bilag = false, string revisionText = "")
		{
			CPdfHeading heading = new CPdfHeading();
			if (headingNo.Length > 0)
				heading.OptionalHeadingNo = headingNo;
			heading.RevisionText = revisionText;
			heading.Bilag = bilag;
			heading.BuildingPart = buildingPart;
			heading.LineSpacing = layout.Document.LineSpacing_points;
			heading.Level = level;
			heading.SpacingBefore = 0.0;
			heading.IgnoreTOC = ignoreToc;
			heading.IgnorePrefaceTOC = ignorePrefaceTOC;
			heading.Padding.Bottom = heading.Padding.Left = heading.Padding.Right = 0.0;
			// Negative top padding pulls the heading upward. Level 0 gets -1.5, and other levels
			// scale with the heading-to-body font ratio: a heading size of 14 and a body size of
			// 10 give -1.5 × 1.5 × 1.4 = -3.15.
			heading.Padding.Top = -1.5 * (level == 0 ? 1.0 : 1.5 * layout.Document.HeadingFontSize_points / layout.Document.FontSize_points);
			heading.Margin.Bottom = heading.Margin.Left = heading.Margin.Right = heading.Margin.Top = 0.0;

			Fragment fragment = this.GetHeadingFragment(headingText, level, this.currentSection.GetColumnParagraph(columnNo).ColumnWidth);
			// Only headings that take part in the TOC get context fields, a caption and a
			// bookmark.
			if (!ignoreToc)
			{
				fragment.HasContextFields = true;
				heading.Caption = headingText;
				heading.Bookmark = headingText;
			}
			heading.Fragments.Add(fragment);

			try
			{
				int count = this.currentSection.GetColumnParagraph(columnNo).Paragraphs.Count;
				if (count > 0)
				{
					Paragraph lastParagraph = this.currentSection.GetColumnParagraph(columnNo).Paragraphs[this.currentSection.GetColumnParagraph(columnNo).Paragraphs.Count - 1];
					// A heading directly before this one stops keeping with the next paragraph, so
					// it is no longer bound to the new heading.
					if (lastParagraph is Heading)
						lastParagraph.KeepWithNext = false;
				}
				this.currentSection.GetColumnParagraph(columnNo).Paragraphs.Add(heading);
			}
			catch (Exception)
			{
			}
		}
	}
}
