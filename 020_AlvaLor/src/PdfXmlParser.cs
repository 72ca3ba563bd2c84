/*
 * Builds a PDF layout document from parsed XML by overriding the base parser's callbacks.
 * CreateDocument picks the document type and must run first, because the Add methods and the page
 * handlers read pdfDocument. The Add methods turn afsnit, paragraph, text, list, table, row, cell
 * and image nodes into sections, paragraphs, fragments and tables, and hand current, parent and
 * parentColumn down through RecurseToChildren. PostXmlParse adds covers and a table of contents,
 * hooks sec_QueryPageSettings and sec_StartPage onto each section, writes the PDF to a temporary
 * file and returns it as a stream. During layout the two handlers share static page state:
 * QueryPageSettings sets page size, margins and padding from the parity of the previous page
 * number, and StartPage fills headers and footers and then records that number.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Fonts;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Shapes;
using TallComponents.PDF.Layout.Navigation;
using TallComponents.PDF.Layout.Pens;
using TallComponents.PDF.Layout.Colors;
using TallComponents.PDF.Layout.Brushes;
using TallComponents.PDF.Layout.Actions;

namespace AlvaLor
{
	/// <summary>
	/// Instances hold per-document settings and the document being built, while the static fields
	/// below hold page and table counters that every instance shares, so two documents laid out at
	/// the same time would see each other's state.
	/// </summary>
	public class PdfXmlParser : AlvaLor
	{
        /// <summary>
        /// Paragraph count of the "Introduktion" section right after a padding paragraph was added
        /// to it; zero means no padding is in place. It is reset when a "Forside" section is
        /// queried.
        /// </summary>
        private static int parCount=0;
        /// <summary>
        /// Page number left by the last StartPage event; its parity drives back-page padding,
        /// double-width pages and which side the preface margins shift to.
        /// </summary>
        private static int previousPageNumber=0;
        /// <summary>
        /// Copied from QueryPageSettingsEventArgs.FirstPage, so the StartPage that follows can tell
        /// whether the page opens its section.
        /// </summary>
        private static bool firstPage = false;
        /// <summary>
        /// True while the current page has been widened to two A4 widths; StartPage then adds a
        /// left-half footer and counts the page twice.
        /// </summary>
        private static bool a3Page = false;

       	/// <summary>
       	/// Only when this is true does a fontbackground attribute become a background brush on the
       	/// text.
       	/// </summary>
       	private bool useHighlightComments;

		/// <summary>
		/// Set by CreateDocument; until then StartObject returns null and the Add methods have no
		/// document to write into.
		/// </summary>
		internal CPdfDocument pdfDocument;
		/// <summary>
		/// When false and the document is a CPdfUserB1000Doc, SetHeaderText also writes the
		/// section's revision date into the header.
		/// </summary>
		internal bool ChapterizedPageNumbering;

		/// <summary>
		/// Static, so one subscriber receives the messages of every parser instance.
		/// </summary>
		public static event LogDelegate mLogEvent;

		/// <summary>
		/// Does nothing when no handler is attached, so logging never has to be configured.
		/// </summary>
		public static void OnLog(string message)
		{
			if (mLogEvent != null)
				mLogEvent(message);
		}


		/// <summary>
		/// An empty name leaves the layout the chosen document type starts with; otherwise
		/// CreateDocument imports this file over it.
		/// </summary>
		private string layoutTemplateFileName = "";
		internal bool skipUnNumberedHeadings = true;

       internal string logoPath = "";
        internal string fontPath="";
        internal string frontBackgroundPath = "";

        
		/// <summary>
		/// The two exclude flags go straight to the base class; the rest are kept for the layout
		/// callbacks.
		/// </summary>
		public PdfXmlParser(
			string layoutTemplateFileName, 
			bool chapterizedPageNumbering, 
			bool useHighlightComments, 
			bool skipUnNumberedHeadings, 
			bool excludeEmptySubchapters, 
			bool excludeEmptyBuildingparts) : base(excludeEmptySubchapters, excludeEmptyBuildingparts)
		{
			this.useHighlightComments = useHighlightComments;
			this.ChapterizedPageNumbering = chapterizedPageNumbering;
			this.skipUnNumberedHeadings = skipUnNumberedHeadings;
			this.layoutTemplateFileName = layoutTemplateFileName;



            // The image paths below are built from the folder that holds this assembly, not from
            // the current directory.
            string executingPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
                // The directory of the assembly, with its trailing separator, is the base for the
                // image paths.
                int pos = executingPath.LastIndexOf(Path.DirectorySeparatorChar);
                // For example, a location ending in "\bin\x.dll" becomes the same path ending in
                // "\bin\", so the sub-paths below can be appended directly.
                executingPath = executingPath.Substring(0, pos+1);
                logoPath = executingPath + "images\\TortalinLogo.jpg";
                frontBackgroundPath = executingPath + "images\\Graabund.jpg";
                // Font lookups start from the system folder, independent of the assembly location.
                fontPath = Environment.GetFolderPath(Environment.SpecialFolder.System);

        }

		#region EventHandlers
		//handlers metoder
		
		/// <summary>
		/// Checks a table after it has been added to a section, and splits it into more
		/// if the width is larger that the preferred width.
		/// Ad-hoc method to take exported word(vertical) tables and pull them back into place.
		/// </summary>
		void SplitOverflowingVerticalTable(object table, object parent)
		{
			// The row 0 cell count is used as the column count for every row; after the transpose
			// in OnTableAdded, each row has one cell per original row, so the counts match.
			int end = ((Table)table).Rows[0].Cells.Count;
			int column = -1;
			double width = 0;
			double cellwidth;
			// Adds the widest cell of each column in turn until the running width reaches the
			// table's preferred width. With a limit of 100 and widest cells 30, 40, 50, 20, it
			// stops at column 2 with a width of 120, so the column that crosses the limit moves to
			// the next table.
			while (width<((Table)table).PreferredWidth && column<end-1)
			{
				column++;

				//finds the widest cell
				cellwidth = 0;
				// Each cell's width is counted together with the table's top border width, so the
				// border is included in the measured width.
				foreach (Row ro in ((Table)table).Rows)
					cellwidth = Math.Max(ro.Cells[column].PreferredWidth + ((Table)table).Border.Top.Width, cellwidth);

				width += cellwidth;
			}
		
			// The original always keeps the heading column plus at least one more column.
			column = Math.Max(column, 2);

			// When columns are left over, the table is cloned. The original keeps columns
			// 0..column-1. The clone keeps column 0 plus column onward, so the first column
			// repeats as a row heading. The clone is then split again recursively.
			if (end>column+1)
			{
				// The clone gets its own border copy and a 1-wide black left pen, so the split-off
				// part is drawn with a left edge.
				Table newtable = (Table)((Table)table).Clone();
				newtable.Border = ((Table)table).Border.Clone();
				newtable.Border.Left = new Pen(RgbColor.Black, 1);

				// Removes columns from the end backwards so the indices still to be removed stay
				// valid. In the 30, 40, 50, 20 example, the original keeps columns 0 and 1.
				foreach (Row ro in ((Table)table).Rows)
				{
					for (int i = end-1; i >= column; i--)
						ro.Cells.RemoveAt(i);
				}

				// Removing index 1 column-1 times drops the columns the original kept, except the
				// first. In the example, the clone keeps the widths 30, 50 and 20.
				foreach (Row ro in newtable.Rows)
				{
					for (int i = 0; i < column-1; i++)
						ro.Cells.RemoveAt(1);
				}

				((CPdfParagraphs)parent).Paragraphs.Add(newtable);
				// The clone is measured again; in the example 30+50+20 reaches the limit at its
				// last column, so no further split happens. A table that never reaches the limit
				// is left whole.
				SplitOverflowingVerticalTable(newtable, parent);
			}
		}

		/// <summary>
		/// Vertikaleksport of tables is supported.
		/// </summary>
		void OnTableAdded(object table, object parent)
		{
			// Only vertically exported tables with at least one row are transposed; other tables
			// pass through unchanged.
			if (((CPdfTable)table).VerticalExport && ((Table)table).Rows.Count > 0)
			{
				//flip table
				RowCollection newRows = new RowCollection();

				// Builds one new row per original column, starting from the last column, so a
				// 2-row by 3-column table becomes 3 rows of 2 cells and the former last column
				// becomes the first row.
				for (int j = (((Table)table).Rows[0].Cells.Count-1); j >= 0; j--)
				{
					Row newRow = new Row();
					newRows.Add(newRow);
					foreach (Row ro in ((Table)table).Rows)
					{
						// An empty cell gets width zero so it adds nothing when
						// SplitOverflowingVerticalTable measures the widest cell of its new
						// column.
						if (ro.Cells[j].Paragraphs.Count == 0)
							ro.Cells[j].PreferredWidth = 0;
						newRow.Cells.Add(ro.Cells[j]);
					}
				}
				((Table)table).Rows.Clear();
				((Table)table).Rows.AddRange(newRows);
				((Paragraph)(Table)table).StartOnNewPage = pdfDocument is CPdfTortalinDocument;
				((Table)table).ForceWidth = false;

				//The new ad hoc method to split tables that are to wide
				SplitOverflowingVerticalTable(table, parent);

			}
		}

		/// <summary>
		/// Reads a member named Fragments by reflection, so it works on any paragraph or shape that
		/// has one; objects without it return true.
		/// </summary>
		bool ResetOffset(object obj)
		{
			//This method resets the offset for NoBreakSpace if a line ending has been inserted,
			//or if the current object itself serves just that function.
			bool b = true;
			if (obj.GetType().GetMember("Fragments").Length > 0)
			{
				FragmentCollection f = (FragmentCollection)obj.GetType().InvokeMember(
													"Fragments", 
													System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.FlattenHierarchy | System.Reflection.BindingFlags.GetProperty, 
													null, obj, null);
				int c = f.Count;
				bool endingnew = false;
				if (c>1)
				{
					// Only collections with two or more fragments are checked, so a single
					// fragment, even a line break, gives false.
					if (f[c-1] is LineBreakFragment || f[c-1].Text == "\r" )
						endingnew = true;
				}

				// Examples: zero fragments give true; one fragment gives false; three fragments
				// ending with a LineBreakFragment or a "\r" text give true.
				b = c==0 ? true : endingnew;  // on empty paragraph the NoBreakSpace will still work
			}
			return b;
		}

		/// <summary>
		/// Method to add text to a file.
		/// It hyphenates the text, and does other useful stuff.
		/// </summary>
		void AddTextFragment(XmlNode textNode, XmlNode textLineNode, object current, object parent, object parentColumn)
		{
			// Builds one fragment from the text node's attributes and the hyphenated text of
			// textLineNode, then appends it to current, which must be a TextParagraph or a
			// MultilineTextShape.
			Fragment frag = new Fragment();
			
            frag.HasContextFields = true;
            frag.SuppressSpaceBefore = true;
            frag.PreserveWhiteSpace = true;

			// A ressource attribute turns the fragment into a link by attaching a UriAction with
			// that value.
			if (textNode.Attributes.GetNamedItem("ressource") != null)
			{
                frag.Actions.Add(new UriAction(textNode.Attributes.GetNamedItem("ressource").Value));
            }

			
			// font tilretning
			
			if (parent is TallComponents.PDF.Layout.Paragraphs.Cell)
			{
					// indstil til tabelskrift
				frag.FontSize = pdfDocument.layout.Document.Paragraph.Table.FontSize_points;
			}
			else if (parent is CPdfParagraphs && ((CPdfParagraphs)parent).ParentSection is CPdfTortalinPrefaceSection)
			{
				// Only the preface section named "Kolofon" uses its own font size; other preface
				// sections fall back to the document size.
				if (((CPdfParagraphs)parent).ParentSection.Name == "Kolofon")
				{
						frag.FontSize = (double)((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Kolofon.FontSize_points;
				}
				else
				{
					frag.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
				}
			}
			else
			{
				frag.FontSize = (double)pdfDocument.layout.Document.FontSize_points;
			}
			
			if (textNode.Attributes.GetNamedItem("fontfamily") != null)
			{
				string fontfamily = textNode.Attributes.GetNamedItem("fontfamily").Value;

				
                // Only the family "Symbol" is honoured; any other family falls through to the bold
                // or regular default font, the same as when no family is given.
                if (fontfamily == "Symbol")
					frag.Font = Font.Symbol;
				else
				if (textNode.Attributes.GetNamedItem("bold") != null && Convert.ToBoolean(textNode.Attributes.GetNamedItem("bold").Value))
				{
					frag.Font = pdfDocument.layout.Document.DefaultBoldFont;
				}else
				{
					frag.Font = pdfDocument.layout.Document.DefaultFont;
				}
			}
			else
			{
				if (textNode.Attributes.GetNamedItem("bold") != null && Convert.ToBoolean(textNode.Attributes.GetNamedItem("bold").Value))
				{
					frag.Font = pdfDocument.layout.Document.DefaultBoldFont;
				}else
				{
					frag.Font = pdfDocument.layout.Document.DefaultFont;
				}
			}
			// The attribute holds hex digits without the '#', which is added so
			// ColorTranslator.FromHtml can parse it.
			if (useHighlightComments && textNode.Attributes.GetNamedItem("fontbackground") != null)
			{
				string hex		= "#" + textNode.Attributes.GetNamedItem("fontbackground").Value;
				System.Drawing.Color col		= System.Drawing.ColorTranslator.FromHtml(hex);
				RgbColor tallcol =  new RgbColor(col.B, col.G, col.R);
				frag.Background = new SolidBrush(tallcol);

			}
		    // Text without a fontforeground attribute is black.
		    string strColor = "#000000";
            if (textNode.Attributes.GetNamedItem("fontforeground") != null)
			{
                strColor  = "#" + textNode.Attributes.GetNamedItem("fontforeground").Value;
				
            }
            System.Drawing.Color aktueltFarve	= System.Drawing.ColorTranslator.FromHtml(strColor);

            RgbColor tallcolor = new RgbColor(aktueltFarve.B, aktueltFarve.G, aktueltFarve.R);
            frag.TextColor = tallcolor;
			


			// Each style flag is set only when its attribute is present; Convert.ToBoolean accepts
			// "true" or "false" in any case and throws FormatException on other text.
			if (textNode.Attributes.GetNamedItem("bold") != null)
				frag.Bold			= Convert.ToBoolean(textNode.Attributes.GetNamedItem("bold").Value);
			if (textNode.Attributes.GetNamedItem("italic") != null)
				frag.Italic			= Convert.ToBoolean(textNode.Attributes.GetNamedItem("italic").Value);
			if (textNode.Attributes.GetNamedItem("underline") != null)
				frag.Underline		= Convert.ToBoolean(textNode.Attributes.GetNamedItem("underline").Value);
			if (textNode.Attributes.GetNamedItem("doubleunderline") != null)
				frag.DoubleUnderline= Convert.ToBoolean(textNode.Attributes.GetNamedItem("doubleunderline").Value);
			if (textNode.Attributes.GetNamedItem("subscript") != null)
				frag.Subscript		= Convert.ToBoolean(textNode.Attributes.GetNamedItem("subscript").Value);
			if (textNode.Attributes.GetNamedItem("superscript") != null)
				frag.Superscript	= Convert.ToBoolean(textNode.Attributes.GetNamedItem("superscript").Value);
			if (textNode.Attributes.GetNamedItem("strike") != null)
				frag.StrikeOut		= Convert.ToBoolean(textNode.Attributes.GetNamedItem("strike").Value);			
			
			
			//Hyphening
			double width;
			// In a cell the hyphenation width is the cell width less its left and right padding.
			// Inside a rotated MultilineTextShape the shape width is used instead, because there
			// the line length runs along the cell's height.
			if (parent is Cell)
			{
				width = ((Cell)parent).PreferredWidth - ((Cell)parent).Padding.Left - ((Cell)parent).Padding.Right;
				if (current is MultilineTextShape)	// startede lodret eksport lige før
					width = ((MultilineTextShape)current).Width;
		
				try 
				{
					// With no text line node in a cell, no text is assigned at all.
					if (textLineNode != null)
					frag.Text = CPdfHyphenation.HyphenateText(textLineNode.InnerText, 
						frag.Font, frag.FontSize, frag.Italic, width, ResetOffset(current));
				} catch (HyphenationException)
				{
					// Text that cannot be hyphenated to fit the cell is dropped, and a message box
					// names the current section.
					System.Windows.Forms.MessageBox.Show
						("Teksten '" + textLineNode.InnerText + "' kan ikke deles så den kan stå i dens tabelcelle i afsnit '" + pdfDocument.currentSection.Name 
							+ "'\rTeksten er udeladt! \rRediger tabellen eller den anvendte skabelon");
				}
			}
			else if (parent is NumberedItem)
			{
				frag.Text = CPdfHyphenation.HyphenateText(textLineNode.InnerText, 
					frag.Font, frag.FontSize, frag.Italic, ((CPdfParagraphs)parentColumn).ColumnWidth, ResetOffset(current), 0, ((NumberedItem)parent).LeftIndentation+5);
				// added 5 mm because TallComponents does not add the width of the bullet point to the textwidth
			}
			else if (current is TextParagraph)
			{
				// The static tab size is set before hyphenating so that tabs in the text are
				// measured with the document's tab width.
				CPdfHyphenation.tabSize = pdfDocument.layout.Document.TabSize_mm;
				// Only the first fragment of a paragraph is hyphenated with the first-line
				// indentation; later fragments use 0, with the left indentation in both cases.
				if (((TextParagraph)current).Fragments.Count == 0)
					frag.Text = CPdfHyphenation.HyphenateText(
						textLineNode != null? textLineNode.InnerText : "", 
						frag.Font, frag.FontSize, frag.Italic, ((CPdfParagraphs)parentColumn).ColumnWidth, ResetOffset(current),
						((TextParagraph)current).FirstLineIndentation, ((TextParagraph)current).LeftIndentation);  // indent
				
				else
					frag.Text = CPdfHyphenation.HyphenateText(
						textLineNode != null? textLineNode.InnerText : "", 
					frag.Font, frag.FontSize, frag.Italic, ((CPdfParagraphs)parentColumn).ColumnWidth, ResetOffset(current),
					0, ((TextParagraph)current).LeftIndentation);  // do not indent
			}
			else // ... max 5 - 6 cm bredde (forside)
				frag.Text = CPdfHyphenation.HyphenateText(textLineNode.InnerText, 
					frag.Font, frag.FontSize, frag.Italic, ((CPdfParagraphs)parentColumn).ColumnWidth,ResetOffset(current));

			// an empty numbered item still gets a blank so that it is not ignored
			if (current is NumberedItem && frag.Text == "")
			{
			frag.PreserveWhiteSpace = true;
			frag.Text = " ";
			}



            //Vi skal erstatte escapede tabulatorer med faktiske tabulatorer. 
            frag.Text = frag.Text.Replace(@"\t", "\t");


			//hyphenated element(s)
			if (current is TextParagraph)
			{
                //Tab stops every tab size across the column, to make the pdf appear like the word version
                double tab = (pdfDocument.layout.Document.TabSize_mm); 
                // Places a tab stop at every multiple of the tab size that lies inside the column.
                // With a tab size of 12.5 and a column width of 160, stops go at 12.5, 25 and so
                // on up to 150.
                while (tab < ((CPdfParagraphs)parentColumn).ColumnWidth)
				{
					((TextParagraph)current).TabStops.Add(new TabStop(tab));
					tab += pdfDocument.layout.Document.TabSize_mm;
				}
				((TextParagraph)current).Fragments.Add(frag);
			}
			else if (current is MultilineTextShape)
				((MultilineTextShape)current).Fragments.Add(frag);
			else
				throw new Exception("Object: " + current + " is not a proper paragraph");
		}

		/// <summary>
		/// Raised for each page during layout. Non-Tortalin documents get their header text
		/// refreshed, and Tortalin documents get spread footers and page-number adjustments from
		/// the state sec_QueryPageSettings left for this page.
		/// </summary>
		void sec_StartPage(Section sender, StartPageEventArgs e)
		{
			CPdfSection Section = (CPdfSection) sender;

            if (!(pdfDocument is CPdfTortalinDocument))
            {
                string headerIndholdsfortegnelse = "";
                string headerUnderafsnit = "";
                // The header text depends on the kind of section; it ends up in the header table
                // through SetHeaderText.
                if(Section.PdfDocument is CPdfUserBuildingpart)
                {
                    headerIndholdsfortegnelse = Section.Name;
                }
                else if(Section.IsBuildingPart)
                {
                    if (Section.Name.Contains("Bygningsdelsbeskrivelser"))
                    {
                        // Substring(pos) keeps the space, so "3 Bygningsdelsbeskrivelser" gives "
                        // Bygningsdelsbeskrivelser". A name with no space, or one starting with a
                        // space, is used whole.
                        int pos = Section.Name.IndexOf(" ");
                        if(pos > 0)
                        {
                            headerIndholdsfortegnelse = Section.Name.Substring(pos);
                        }
                        else
                        {
                            headerIndholdsfortegnelse = Section.Name;
                        }

                    }
                    else
                    {
                        // Other building-part sections show a fixed heading with the section name
                        // as subheading.
                        headerUnderafsnit = Section.Name;
                        headerIndholdsfortegnelse = "Bygningsdelsbeskrivelser";
                    }
                    
                }
                else if(Section.IsBilag)
                {
                    headerIndholdsfortegnelse = Section.Name;
                }
                else
                {

                    // The leading token up to the first space is dropped: "2 Orientering" gives "
                    // Orientering".
                    int pos = Section.Name.IndexOf(" ");
                    if (pos > 0)
                    {
                        headerIndholdsfortegnelse = Section.Name.Substring(pos);
                    }
                    else
                    {
                        headerIndholdsfortegnelse = Section.Name;
                    }
                }

                string headerRevisionDate = "";
                // The revision date only comes from CPdfUserB1000Section sections; others pass an
                // empty string.
                if (Section is CPdfUserB1000Section)
                {
                    headerRevisionDate = ((CPdfUserB1000Section)Section).RevisionDate;
                }

                // Odd and even headers are filled independently, and each only if it exists.
                if (sender.OddHeader != null)
                {
                    SetHeaderText(((Area)Section.OddHeader).Paragraphs, headerIndholdsfortegnelse, headerUnderafsnit, headerRevisionDate);
                }
                if (sender.EvenHeader != null)
                {
              SetHeaderText(((Area)Section.EvenHeader).Paragraphs, headerIndholdsfortegnelse, headerUnderafsnit, headerRevisionDate);
                }

            }


            if (pdfDocument is CPdfTortalinDocument)
		    {
                // The three types CPdfTortalinAnvisning, CPdfTortalinArbejde and
                // CPdfTortalinVejlBasis are only handled here in their preface sections; every
                // other Tortalin document is handled in all sections.
                if ((((pdfDocument is CPdfTortalinAnvisning) || (pdfDocument is CPdfTortalinArbejde) || (pdfDocument is CPdfTortalinVejlBasis)) && Section is CPdfTortalinPrefaceSection)
                    || (! (pdfDocument is CPdfTortalinAnvisning) &&  !(pdfDocument is CPdfTortalinArbejde ) &&  ! (pdfDocument is CPdfTortalinVejlBasis) ))
                {
                    // Only a widened page outside the four named front and back sections gets the
                    // spread treatment.
                    if (Section.Name != "Forside" && Section.Name != "Bagside" && Section.Name != "Kolofon" && 
                            Section.Name != "Indholdsfortegnelse" && a3Page)
                    {
                        // A double-width page counts as two pages. An incoming page number of 7
                        // becomes 8, and the left footer below shows 7.
                        e.PageNumber++; 

                        double marginleftpos = Section.Margin.Left;
                        // For the three types, the difference between the preface and document
                        // left margins is subtracted, so the footer starts that far further left.
                        if ((pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis))
                    {
                        marginleftpos = marginleftpos - (((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Left_mm - ((PdfTortalinDocLayout)pdfDocument.layout.Document).Margin.Left_mm);
                    }

                // page number and publication footer on the left page of a spread
                Area leftFooterArea = new Area(marginleftpos,
                         Section.Margin.Bottom,  
                         (Section.PageSize.Width / 2 - Section.Margin.Left),  
                         pdfDocument.layout.Document.Footer.Height_mm + pdfDocument.layout.Document.Footer.SpacingBefore_mm);

                leftFooterArea.Middle = false;
                leftFooterArea.Last = false;
                TextParagraph leftFooterParagraph = new TextParagraph();
                leftFooterParagraph.SpacingBefore = pdfDocument.layout.Document.Footer.SpacingBefore_mm;
                Fragment fragment1 = new Fragment((e.PageNumber-1).ToString().Trim());
                         fragment1.Font = pdfDocument.layout.Document.DefaultFont;
                fragment1.FontSize = (double)pdfDocument.layout.Document.Footer.FontSize_points;
                fragment1.Bold = true;
                leftFooterParagraph.Fragments.Add(fragment1);
 
                // The second fragment adds the publication number and date after two leading
                // spaces, which PreserveWhiteSpace keeps.
                Fragment fragment2 = new Fragment("  tortalin " + stamdata.Bipsstamdata.Publikationsnummer + " / " + stamdata.PublikationsDato);
                            fragment2.PreserveWhiteSpace = true;
                         fragment2.Font = pdfDocument.layout.Document.DefaultFont;
                fragment2.FontSize = (double)pdfDocument.layout.Document.Footer.FontSize_points;
                fragment2.Bold = false;
                            leftFooterParagraph.Fragments.Add(fragment2);
                leftFooterArea.Paragraphs.Add(leftFooterParagraph);

                // The footer is added as a background area of the section rather than as a
                // paragraph.
                Section.BackgroundAreas.Add(leftFooterArea);
                    }
                }

                // For the three types, sections outside the preface are numbered here; preface
                // pages are left to the block above.
                if (pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis)
                {
                    //The TOC section is handled as the last part of the preface

                    if (!(Section is CPdfTortalinPrefaceSection))
                    {
                        // The first page of "Indholdsfortegnelse" keeps its number and every other
                        // page is advanced. Footers then show the advanced number plus one: an
                        // incoming 4 becomes 5 and the footer reads "  6".
                        if (Section.Name != "Indholdsfortegnelse" || !firstPage)
                        {
                            e.PageNumber++;
                        }
                        if (sender.OddFooter != null)
                        {
                            SetFooterText(((Area)Section.OddFooter).Paragraphs, e.PageNumber + 1 );
                        }

                        if (sender.EvenFooter != null)
                        {
                            SetFooterText(((Area)Section.EvenFooter).Paragraphs, e.PageNumber + 1);
                        }
                    }
                }
           
            }

            // QueryPageSettings for the next page reads this value, so it has to hold the number
            // after all the increments above.
            previousPageNumber = e.PageNumber; // denne må stå sidst for at tælle start side korrekt
		}

		/// <summary>
		/// Writes the page number into the second fragment of the first paragraph of cell 2 in row
		/// 0 of the footer's first table. Any missing level leaves the footer unchanged, but a
		/// first paragraph that is not a Table throws InvalidCastException. A page number of 12
		/// becomes "  12".
		/// </summary>
		void SetFooterText(ParagraphCollection footerColl, int pageNumber)
		{
			if (
				footerColl != null &&
				footerColl.Count > 0 &&
				((Table)footerColl[0]).Rows.Count > 0 &&
				((Table)footerColl[0]).Rows[0].Cells.Count > 2 &&
				((Table)footerColl[0]).Rows[0].Cells[2].Paragraphs.Count > 0 &&
				((TextParagraph)((Table)footerColl[0]).Rows[0].Cells[2].Paragraphs[0]).Fragments.Count > 1 
                )
			{
				((TextParagraph)((Table)footerColl[0]).Rows[0].Cells[2].Paragraphs[0]).Fragments[1].Text = "  " + pageNumber;
			}
		}

		/// <summary>
		/// Fills header row 2 of the first table: fragment 4 of cell 0 gets the section heading,
		/// fragment 6 the subsection heading and, for unchapterized B1000 documents, fragment 2 of
		/// cell 3 gets the revision date. Each write happens only when that fragment index exists.
		/// </summary>
		void SetHeaderText(ParagraphCollection headerColl, string sectionHeading, string subSectionHeading, string revisionDate)
		{
			if (
				headerColl != null &&
				pdfDocument is CPdfUserDocument &&
				headerColl.Count > 0 &&
				((Table)headerColl[0]).Rows.Count > 2
				)
			{
				if (((Table)headerColl[0]).Rows[2].Cells.Count > 0 &&
					((Table)headerColl[0]).Rows[2].Cells[0].Paragraphs.Count > 0)
				{
					if (((TextParagraph)((Table)headerColl[0]).Rows[2].Cells[0].Paragraphs[0]).Fragments.Count > 4)
						((TextParagraph)((Table)headerColl[0]).Rows[2].Cells[0].Paragraphs[0]).Fragments[4].Text = sectionHeading;
					if (((TextParagraph)((Table)headerColl[0]).Rows[2].Cells[0].Paragraphs[0]).Fragments.Count > 6)
						((TextParagraph)((Table)headerColl[0]).Rows[2].Cells[0].Paragraphs[0]).Fragments[6].Text = subSectionHeading;
				}
                if (!ChapterizedPageNumbering && pdfDocument is CPdfUserB1000Doc )
                {
                    if (((Table)headerColl[0]).Rows[2].Cells.Count > 3 &&
                    ((Table)headerColl[0]).Rows[2].Cells[3].Paragraphs.Count > 0)
                    {
                        if (((TextParagraph)((Table)headerColl[0]).Rows[2].Cells[3].Paragraphs[0]).Fragments.Count > 2)
                            ((TextParagraph)((Table)headerColl[0]).Rows[2].Cells[3].Paragraphs[0]).Fragments[2].Text = revisionDate;
                    }
                }
			}
		}

		/// <summary>
		/// Raised before each page is laid out. It decides the page's size and margins and can add
		/// or remove padding paragraphs so that sections land on the intended side of a spread.
		/// </summary>
		void sec_QueryPageSettings(Section sender, QueryPageSettingsEventArgs e)
		{
			CPdfSection Section = (CPdfSection) sender;
            // Stored for the StartPage event of the same page.
            firstPage = e.FirstPage;

            if ((pdfDocument is CPdfTortalinDocument))
            {
                // Applies to the back section of Tortalin documents other than the three types; if
                // the previous page number is even, padding is added.
                if (sender is CPdfTortalinBackSection && !(pdfDocument is CPdfTortalinAnvisning) && !(pdfDocument is CPdfTortalinArbejde ) && !(pdfDocument is CPdfTortalinVejlBasis)) // the back section is always even
                    {
                    if (previousPageNumber % 2 == 0)
                    {
                        // A new-page paragraph holding only a line break pushes the back content
                        // onward, and the background areas are switched to show on the last page
                        // instead of the first.
                        TextParagraph paragraph = new TextParagraph();
                        ((Paragraph)paragraph).StartOnNewPage = true;

                        TallComponents.PDF.Layout.Paragraphs.LineBreakFragment linebreak = new TallComponents.PDF.Layout.Paragraphs.LineBreakFragment();
                        paragraph.Fragments.Add(linebreak);
                        sender.Paragraphs.Add(paragraph);
                        sender.Paragraphs.Add(paragraph);
                        foreach (Area area in sender.BackgroundAreas)
                        {
                            area.Last = true;
                            area.First = false;
                        }
                    }
                }

                // Same document and section filter as in sec_StartPage, so both handlers treat the
                // same pages.
                if ((pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis) && (Section is CPdfTortalinPrefaceSection) ||  
                                (! (pdfDocument is CPdfTortalinAnvisning) &&  !(pdfDocument is CPdfTortalinArbejde ) &&  ! (pdfDocument is CPdfTortalinVejlBasis) )
                                ) 
		        {

                //the cover section is always even
                if (Section.Name == "Forside")
                {
                    // Starting at "Forside" clears all static page state, so a new document does
                    // not inherit counters from a previous one.
                    previousPageNumber = 0;
                    parCount = 0;
                    firstPage = false;
                    a3Page = false;
                }

                if (Section.Name != "Forside" && Section.Name != "Bagside" && Section.Name != "Kolofon" && Section.Name != "Indholdsfortegnelse" )
                {
                    // A section's first page that must start a new page after an odd page number
                    // is widened to two A4 widths. The left margin moves by one A4 width so the
                    // content lands on the right half: after page 5, the next section opens on a
                    // double-width page.
                    if (firstPage && previousPageNumber % 2 != 0 && sender.StartOnNewPage)
                    {
                        // double page
                        a3Page = true;
                        e.PageSize.Width = 2 * PageSize.A4.Width;
                        e.Margin.Left = e.Margin.Left + PageSize.A4.Width;
                    }
                    else
                    {
                        a3Page = false;
                       // Every other page outside the four named sections is reset to A4, which
                       // also ends a previous double-width page.
                       e.PageSize = PageSize.A4;
                    }
                }

                // For the three types, "Introduktion" is padded with a new-page paragraph when a
                // later page follows an odd one. parCount records the count after padding, so the
                // paragraph is added only once unless the count falls below the recorded value.
                if ((pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis) && Section.Name == "Introduktion")
                {
                    if (!(e.FirstPage) && previousPageNumber % 2 != 0)
                    {
                        if (parCount == 0 || Section.Paragraphs.Count < parCount)
                        {
                            TextParagraph paragraph = new TextParagraph();
                            ((Paragraph)paragraph).StartOnNewPage = true;
                            Section.Paragraphs.Add(paragraph);
                            parCount = Section.Paragraphs.Count;
                        }
                    }
                    // an introduction on an even number of pages that still ends on an odd page
                    else if (parCount > 0 &&  parCount == Section.Paragraphs.Count)
                    {
                                // The padding added earlier is the last paragraph, so
                                // RemoveAt(parCount - 1) takes out just that one.
                                Section.Paragraphs.RemoveAt(parCount - 1);
                    }
                }

                if ((pdfDocument is CPdfTortalinAnvisning || pdfDocument is CPdfTortalinArbejde || pdfDocument is CPdfTortalinVejlBasis) 
                    && Section is CPdfTortalinPrefaceSection && Section.Name != "Forside" && Section.Name != "Kolofon")
                {
                    // The corrections are the differences between the preface and document
                    // margins. With a preface left margin of 25 and a document left margin of 20,
                    // leftCorrection is 5; after page 4 the left margin grows by 5 and the right
                    // margin changes in the opposite direction.
                    double leftCorrection = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Left_mm - ((PdfTortalinDocLayout)pdfDocument.layout.Document).Margin.Left_mm;
                    double rightCorrection = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Right_mm - ((PdfTortalinDocLayout)pdfDocument.layout.Document).Margin.Right_mm;
                    if (previousPageNumber % 2 == 0 || a3Page)
                    {
                        e.Margin.Left += leftCorrection;
                        e.Margin.Right -= rightCorrection;
                    }
                    else
                    {
                        e.Margin.Left -= leftCorrection;
                        e.Margin.Right += rightCorrection;
                    }
                }
         }
            }
		}
		#endregion

		#region Metoder

		/// <summary>
		/// Returns -1 when the name is not among the column names.
		/// </summary>
		internal int GetColumnIdx(string columnName)
		{
			return ColumnNames.IndexOf(columnName);
		}

		internal List<string> ColumnNames
		{
			get { return base.ColumnNames; }
		}

		/// <summary>
		/// Returns the section collection of the document, if a document has been created.
		/// </summary>
		protected override object StartObject()
		{
			// Creates a "Section Collection"
			SectionCollection sections = null;
			
			// Stays null when CreateDocument has not run yet.
			if(pdfDocument != null)
				sections = pdfDocument.Sections;

			return sections;
		}

		/// <summary>
		/// makes the right sort of document, according to the document type
		/// </summary>
		protected override void CreateDocument(string docType)
		{
			// Exact, case-sensitive matches choose the type. Any other value gives a multi-column
			// document when there is more than one column name, and a CPdfUserB1000Doc otherwise.
			if(docType=="TortalinAnvisning")
				pdfDocument = new CPdfTortalinAnvisning(this);
			else if(docType=="TortalinArbejde")
				pdfDocument = new CPdfTortalinArbejde(this);
			else if(docType=="TortalinVejlBasis")
				pdfDocument = new CPdfTortalinVejlBasis(this);
			else if(docType=="TortalinBasisBeskrivelse")
				pdfDocument = new CPdfTortalinBasisbeskrivelse(this);
			else if(docType=="TortalinVejledning")
				pdfDocument = new CPdfTortalinVejledning(this);
			else if (docType=="BuildingPart")
				pdfDocument = new CPdfUserBuildingpart(this);
			else if(ColumnNames.Count>1)
				pdfDocument = new CPdfUserMultipleColumns(this);
			else
				pdfDocument = new CPdfUserB1000Doc(this);

			// load the template given by the user
			if(layoutTemplateFileName.Length>0)
				using(Stream templateStream=File.OpenRead(layoutTemplateFileName))
					pdfDocument.layout.ImportXml(templateStream);
		}

		
		/// <summary>
		/// Adds a preface section, which is a section that is to have a special layout,
		/// like a cover-page or such.
		/// </summary>
		protected override void AddPrefaceSection(XmlNode genericNode, object current)
		{
			// Preface nodes are ignored by non-Tortalin documents.
			if (pdfDocument is CPdfTortalinDocument)
				((CPdfTortalinDocument)pdfDocument).AddPrefaceSection(genericNode);
		}

		/// <summary>
		/// Adds a section at the nesting level of the node.
		/// </summary>
		protected override void AddAfsnit(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			// The level is the number of afsnit ancestors: an afsnit nested directly in another
			// afsnit gets level 1, and one under a non-afsnit root gets 0.
			int level = 0;
			for (XmlNode parnode = genericNode.ParentNode; parnode != null; parnode = parnode.ParentNode)
			{
				if (parnode.Name == "afsnit") level++;
			}

			pdfDocument.AddSection(genericNode, level);
		}

		/// <summary>
		/// Handling of columns.
		/// If the paragraph-tags are inside of a column-tag, the xmlparse class will ignore them -
		/// so we have to handle the column stuff manually.
		/// </summary>
		protected override void AddToColumn(XmlNode genericNode, object current)
		{
			// Children of a column node whose name does not match a named column in the current
			// section are skipped entirely.
			if (pdfDocument.currentSection.NamedColumnExists(genericNode.LocalName))
			{
				// Loads content from the right database into the column placed on the page.
				this.RecurseToChildren(
					genericNode,
					pdfDocument.currentSection.GetNamedColumnParagraph(genericNode.LocalName),
					null, pdfDocument.currentSection.GetNamedColumnParagraph(genericNode.LocalName));
			}
		}
		
		protected override void AddParagraph(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			// The static first-line indent used by hyphenation is cleared so that each paragraph
			// starts afresh.
			CPdfHyphenation.localFirstLineIndent = 0;
			double ind = 0;
			try
			{
				// textIndent and marginLeft are read as whole millimetres. A missing attribute
				// (NullReferenceException) or non-integer text such as "2.5" (FormatException) is
				// caught and leaves 0.
				ind = new Unit(int.Parse(
					genericNode.Attributes.GetNamedItem("textIndent").Value),
					UnitType.Mm);
			}
			catch (Exception)
			{}

			double leftMargin = 0;
			try
			{
				leftMargin = new Unit(int.Parse(
					genericNode.Attributes.GetNamedItem("marginLeft").Value),
					UnitType.Mm);
			}
			catch (Exception)
			{}

			HorizontalAlignment align = HorizontalAlignment.Left;
			try
			{
				// A missing attribute gives left; "left" and "center" are matched exactly, and
				// every other value, "justify" included, gives right.
				string ali = genericNode.Attributes.GetNamedItem("align").Value;
				if (ali == "left") align = HorizontalAlignment.Left;
				else if (ali == "center") align = HorizontalAlignment.Center;
				else align = HorizontalAlignment.Right;
			}
			catch (Exception) { }

			//tilføj de nødvendige paragraph-elementer
			if (current is CPdfParagraphs)
			{
				// If the previous paragraph in the collection has fragments ending in a soft line
				// break, a hard LineBreakFragment is appended to it before the new paragraph
				// begins.
				if (((CPdfParagraphs)current).Paragraphs.Count > 0 && ((CPdfParagraphs)current).Paragraphs[((CPdfParagraphs)current).Paragraphs.Count - 1].GetType().GetProperty("Fragments")!=null)
				{
					FragmentCollection c = (FragmentCollection)(((CPdfParagraphs)current).Paragraphs[((CPdfParagraphs)current).Paragraphs.Count - 1])
																      .GetType()
																      .GetProperty("Fragments")
																	  .GetValue(((CPdfParagraphs)current).Paragraphs[((CPdfParagraphs)current).Paragraphs.Count - 1], null);
					if (c.Count > 0 && c[c.Count - 1] is CPdfSoftLineBreakFragment)
						c.Add(new LineBreakFragment());
				}
				TextParagraph paragraph = new TextParagraph();
				paragraph.LineSpacing = (double)pdfDocument.layout.Document.LineSpacing_points;
					
				paragraph.LeftIndentation = leftMargin;
				paragraph.FirstLineIndentation = ind;
				paragraph.HorizontalAlignment = align;
				
				((CPdfParagraphs)current).Paragraphs.Add(paragraph);
				// The paragraph is added to its collection before its children are parsed, and it
				// becomes the current object for them.
				this.RecurseToChildren(genericNode, paragraph, current, parentColumn);
				// A paragraph whose children produced no fragments gets a line break, so it is
				// never left empty.
				if (paragraph.Fragments.Count == 0)
					paragraph.Fragments.Add(new LineBreakFragment());

			}
			else if (current is TallComponents.PDF.Layout.Paragraphs.Cell)
			{
				// Counting fragments before parsing lets the check after RecurseToChildren tell
				// whether this paragraph added anything, even when the shape is shared with
				// earlier paragraphs.
				int curCount = 0;		//The place in the cell-paragraph-arraycollection, from where this text-paragraph starts.

				if (((CPdfTable)parent).VerticalExport)
				{
					// A cell that already holds content is assumed to start with a Drawing whose
					// first shape is the rotated text shape, so every paragraph of the cell writes
					// into that one shape.
					if (((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs.Count > 0)
					{
						parent = current;
						current = (MultilineTextShape)((Drawing)((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs[0]).Shapes[0];

					}
					else
					{
						//Flip it
						Drawing dr = new Drawing();
						MultilineTextShape multi = new MultilineTextShape();
						
						multi.LeftMargin = leftMargin;

						multi.FirstLineIndentation = ind;
						multi.HorizontalAlignment = align;

						// The drawing height and the shape width take the cell's preferred width,
						// and the -90 rotation turns the text so that it runs along that length.
						dr.Height = ((TallComponents.PDF.Layout.Paragraphs.Cell)current).PreferredWidth;
						multi.Width = dr.Height;
						multi.X = 0;
						multi.Y = 0;
						multi.Rotation = -90;
						dr.Shapes.Add(multi);
						((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs.Add(dr);

						parent = current;

						current = multi;
					}
				}
				else
				{
					// In a normal table, each paragraph becomes its own TextParagraph in the cell,
					// and parent moves to the cell so text uses the cell-width hyphenation.
					TextParagraph paragraph = new TextParagraph();
					paragraph.LeftIndentation = leftMargin;

					paragraph.FirstLineIndentation = ind;
					paragraph.HorizontalAlignment = align;

					paragraph.LineSpacing = (double)pdfDocument.layout.Document.LineSpacing_points;
					((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs.Add(paragraph);
					parent = current;
					current = paragraph;
				}
				if (current is MultilineTextShape)
				{
					curCount = ((MultilineTextShape)current).Fragments.Count;
				}
				else if (current is TextParagraph)
				{
					curCount = ((TextParagraph)current).Fragments.Count;
				}

				//Fill the paragraph
				this.RecurseToChildren(genericNode, current, parent, parentColumn);

				//Adds a line break if no content has been added to the paragraph
				if (current is MultilineTextShape)
				{
					// Afterwards the shape is sized to its measured text height, which becomes the
					// drawing width. The cell width is set to that height plus the left and right
					// padding taken as millimetres, and SplitOverflowingVerticalTable later
					// measures these widths.
					if (((MultilineTextShape)current).Fragments.Count == curCount)
						((MultilineTextShape)current).Fragments.Add(new LineBreakFragment());

					((MultilineTextShape)current).Height = ((MultilineTextShape)current).MeasuredHeight;

					((Drawing)((TallComponents.PDF.Layout.Paragraphs.Cell)parent).Paragraphs[0]).Width = ((MultilineTextShape)current).Height;
					((TallComponents.PDF.Layout.Paragraphs.Cell)parent).PreferredWidth = ((MultilineTextShape)current).Height
						+ 
						new Unit(((TallComponents.PDF.Layout.Paragraphs.Cell)parent).Padding.Right + ((TallComponents.PDF.Layout.Paragraphs.Cell)parent).Padding.Left, 
						UnitType.Mm);
				}
				else if (current is TextParagraph)
				{
					if (((TextParagraph)current).Fragments.Count == curCount)
						((TextParagraph)current).Fragments.Add(new LineBreakFragment());
				}
			}
		}

		
		/// <summary>
		/// A URI node is parsed like plain text; its ressource attribute becomes a link in
		/// AddTextFragment.
		/// </summary>
		protected override void AddURI(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			AddText(genericNode, current, parent, parentColumn);
		}

		/// <summary>
		/// Main function to parse text.
		/// </summary>
		protected override object AddText(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			// Whitespace nodes are skipped. Every other child is a line break, a non-breaking
			// space or a piece of text, and the formatting attributes come from genericNode while
			// the text comes from the child.
			foreach(XmlNode node in genericNode.ChildNodes)
			{
				if (node.NodeType == XmlNodeType.Whitespace) continue;

				if (node.Name == "nylinje")
				{
                    // A line break is only added to a TextParagraph; inside a shape or list item
                    // it is dropped.
                    if (current is TextParagraph)
                    {
                        ((TextParagraph)current).Fragments.Add(new CPdfSoftLineBreakFragment());
                        CPdfHyphenation.localFirstLineIndent = 0;
                    }
				}
				else if (node.Name == "nobreakspace")
				{
					//Get a reference to the FragmentCollection of this TextParagraph
					if (current.GetType().GetProperty("Fragments") != null)
					{
						TallComponents.PDF.Layout.Paragraphs.FragmentCollection coll = (FragmentCollection)current.GetType().GetProperty("Fragments").GetValue(current, null);
						if (coll.Count > 0)
						{
							// The last word of the last fragment is moved into its own cloned
							// fragment, marked KeepWithNext and given a trailing space, so it
							// stays on the line with the following text. "see page" becomes "see "
							// and "page ".
							if (coll[coll.Count - 1].Text.Contains(" "))
							{
								//Remove the text on the last fragment after last space and put it in a new fragment at the end
								Fragment last = coll[coll.Count - 1].Clone();
								int space = last.Text.LastIndexOf(" ");
								int crpos = last.Text.LastIndexOf("\r");
								// When a "\r" comes after the last space, the split is made there
								// and the "\r" itself is dropped: "a b\rc" becomes "a b" and "c ".
								if (space < crpos)
								{
									coll[coll.Count - 1].Text = last.Text.Substring(0, crpos);
									last.Text = last.Text.Substring(crpos+1);
								}
								else
								{
								coll[coll.Count - 1].Text = last.Text.Substring(0, space+1);
								last.Text = last.Text.Substring(space+1);
								}
								last.Text += " ";
								last.PreserveWhiteSpace = true;
								last.KeepWithNext = true;
								coll.Add(last);
							}
							else
							{
								// With no space to split on, the whole last fragment is kept with
								// the next text and gets a trailing space. An empty collection is
								// left unchanged.
								coll[coll.Count - 1].PreserveWhiteSpace = true;
								coll[coll.Count - 1].KeepWithNext = true;
								coll[coll.Count - 1].Text += " ";	// concat an extra whitespace 
							}
						}
					}					
				}
				else
				{
					//Get access to the text-fragment collection inside the current text-paragraph
					if (current.GetType().GetProperty("Fragments") != null)
					{
						TallComponents.PDF.Layout.Paragraphs.FragmentCollection coll = (FragmentCollection)current.GetType().GetProperty("Fragments").GetValue(current, null);

						//Count length of previous fragment for use in the nobreakspace bookmark
						if (coll.Count > 0)
						{
							// The offset is the summed width of the trailing KeepWithNext
							// fragments, so hyphenation of the new text starts after the words
							// bound to it; when there are none it is 0.
							CPdfHyphenation.NoBreakSpaceOffSet = 0;
							int i = coll.Count - 1;
							while(i >= 0 && coll[i].KeepWithNext)
							{
								CPdfHyphenation.NoBreakSpaceOffSet += CPdfHyphenation.GetWidth(coll[i].Text, coll[i].Font, coll[i].FontSize, coll[i].Italic);
								i--;
							}
						}
						else
							CPdfHyphenation.NoBreakSpaceOffSet = 0;

						//Add text
						this.AddTextFragment(genericNode, node, current, parent, parentColumn);
						
						//Removes and reinserts the text into the text-fragment, so that text can be hyphenated into more fragments
						//that notably reside inside the same text-paragraph
						if (coll.Count > 0)
						{
							//Give all the paragraphs the same attributes as the one last added, besides the text
							Fragment previousFragment = null;
							// The fragment just added is cloned and removed, then added back in
							// pieces split on "\r", so a hyphenated text can span several
							// fragments in the same paragraph.
							if (coll.Count>1) previousFragment = (Fragment)coll[coll.Count-2];
							int oldCount = coll.Count - 1;
							Fragment lastAdded = (Fragment)coll[oldCount].Clone();
							
							//Remove return before piece (if in kolofon with noBreakspace) 
							if (previousFragment!=null && previousFragment.KeepWithNext)
								lastAdded.Text	= lastAdded.Text.TrimStart('\r');
							
							coll.RemoveAt(oldCount);

							//Split text on line-breaks and assign text to fragments
							List<Fragment> frags = new List<Fragment>();
							string[] seps = new string[] { "\r" };
							// Each "\r" becomes a LineBreakFragment and empty pieces add no text:
							// "ab\r\rcd" gives "ab", a line break, a line break, "cd".
							string[] pieces = lastAdded.Text.Split(seps, StringSplitOptions.None);
							bool first = true;
							foreach (string t in pieces)
							{
								if (first) first = false;
								else frags.Add(new LineBreakFragment());

								if (t.Length>0)
								{
									Fragment frag = lastAdded.Clone();
									frag.Text = t;
									frags.Add(frag);
								}
							}
							
							//Merge a line break in between
							if (previousFragment!=null && previousFragment.KeepWithNext && frags.Count > 0 && frags[0].Text.Contains(" "))
							{
								// After a kept fragment, the first piece is split at its first
								// space so only its first word joins the kept group: "word rest"
								// becomes "word " and "rest".
								Fragment fragThe = new Fragment();
								int spacepos = frags[0].Text.IndexOf(" ");
								fragThe = frags[0].Clone();
								fragThe.Text = fragThe.Text.Substring(spacepos+1);
								frags[0].Text = frags[0].Text.Substring(0, spacepos);
								frags[0].Text +=" ";
								frags.Insert(1, fragThe);
							}

							foreach (Fragment fr in frags)
							{
								coll.Add(fr);
							}
						}

					}
				}
			}
			// Text is written into the existing paragraph, so nothing is returned.
			return null;
		}

		/// <summary>
		/// Adds a list to a paragraph.
		/// </summary>
		protected override void AddList(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			// "b" selects a bullet, while "a" and "1" select numbering templates. A missing or
			// other type leaves the previous list's item type in place.
			XmlNode type = genericNode.Attributes.GetNamedItem("type");
			if (type != null)
				switch (type.Value)
				{
					case "b" :	mItemtype = "";
						break;
					case "a" :	mItemtype = "#a0)";
						break;
					case "1" :	mItemtype = "#0.";
						break;
					default :
						break;
				}
			type = genericNode.Attributes.GetNamedItem("start");
			// Numbering starts at 1 unless a non-empty start attribute is given; Convert.ToInt32
			// throws on non-numeric text.
			mItemNewStartAt = 1;
			if (type != null && type.Value != "")
				mItemNewStartAt = Convert.ToInt32(type.Value);
			this.RecurseToChildren(genericNode, current, parent, parentColumn);
		}

		/// <summary>
		/// Adds a list item to a paragraph.
		/// </summary>
		protected override void AddListItem(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			NumberedItem item = new NumberedItem();
			// Only the first item after mItemNewStart was set restarts the numbering, because the
			// flag is cleared below.
			item.RestartNumbering = mItemNewStart;
			if (item.RestartNumbering) item.RestartNumberingAt = mItemNewStartAt;
			Fragment frag;
			
			if (mItemtype == "")
			{
				// A bullet item shows the "·" character in the Symbol font; otherwise the item
				// type string itself is the number fragment, set in the default font.
				frag = new Fragment();
				frag.Font = Font.Symbol;
				frag.Text = "·";
			}
			else
			{
				frag = new Fragment(mItemtype);
			}

			if (mItemtype != "") 
			{
				frag.Font = pdfDocument.layout.Document.DefaultFont;
			}    
			frag.FontSize = (double)pdfDocument.layout.Document.FontSize_points;

			item.NumberFragments.Add(frag);
			
			item.LineSpacing = (double)pdfDocument.layout.Document.LineSpacing_points;
			item.LeftIndentation = pdfDocument.layout.Document.Paragraph.List.ItemizedIndent_mm;

			mItemNewStart = false;

			if (current is CPdfParagraphs)
			{
				((CPdfParagraphs)current).Paragraphs.Add(item);
				// The item is passed as both current and parent, so AddTextFragment takes its
				// NumberedItem branch and indents the text past the number.
				this.RecurseToChildren(genericNode, item, item, parentColumn);
			}
			else if (current is TallComponents.PDF.Layout.Paragraphs.Cell)
			{
				int curCount = 0;		//The place in the cell-paragraph-arraycollection, from where this text-paragraph starts.

				// Vertical export follows the same pattern as AddParagraph; in that case the list
				// item is not added to the cell, only its text goes into the rotated shape.
				if (((CPdfTable)parent).VerticalExport)
				{
					if (((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs.Count > 0)
					{
						parent = current;
						current = (MultilineTextShape)((Drawing)((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs[0]).Shapes[0];
					}
					else
					{
						//Flip it
						Drawing dr = new Drawing();
						MultilineTextShape multi = new MultilineTextShape();

						dr.Height = ((TallComponents.PDF.Layout.Paragraphs.Cell)current).PreferredWidth;
						multi.Width = dr.Height;
						multi.X = 0;
						multi.Y = 0;
						multi.Rotation = -90;
						dr.Shapes.Add(multi);
						((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs.Add(dr);

						parent = current;
						current = multi;
					}
				}
				else
				{
					((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs.Add(item);
					parent = current;
					current = item;
				}
				if (current is MultilineTextShape)
					curCount = ((MultilineTextShape)current).Fragments.Count;
				else if (current is NumberedItem)
					curCount = ((TextParagraph)((NumberedItem)current)).Fragments.Count;

				//Fill the paragraph
				this.RecurseToChildren(genericNode, current, parent, parentColumn);

				//Adds a line break if no content has been added to the paragraph
				if (current is MultilineTextShape)
				{
					// An empty item in a rotated shape gets two line breaks, one more than an
					// empty paragraph.
					if (((MultilineTextShape)current).Fragments.Count == curCount)
					{
						((MultilineTextShape)current).Fragments.Add(new LineBreakFragment());
						((MultilineTextShape)current).Fragments.Add(new LineBreakFragment());
					}

					((MultilineTextShape)current).Height = ((MultilineTextShape)current).MeasuredHeight;

					((Drawing)((TallComponents.PDF.Layout.Paragraphs.Cell)parent).Paragraphs[0]).Width = ((MultilineTextShape)current).Height;
					((TallComponents.PDF.Layout.Paragraphs.Cell)parent).PreferredWidth = ((MultilineTextShape)current).Height
						+
						new Unit(((TallComponents.PDF.Layout.Paragraphs.Cell)parent).Padding.Right + ((TallComponents.PDF.Layout.Paragraphs.Cell)parent).Padding.Left,
						UnitType.Mm);
				}
				else if (current is NumberedItem)
				{
					if (((TextParagraph)((NumberedItem)current)).Fragments.Count == curCount)
						((TextParagraph)((NumberedItem)current)).Fragments.Add(new LineBreakFragment());
				}
			}
		}

		protected override void AddPageBreak(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			// Page breaks outside a paragraph collection, for example inside a table cell, are
			// ignored.
			if(current is CPdfParagraphs)
				((CPdfParagraphs)current).Paragraphs.Add(new CPdfPageBreak());
		}

		/// <summary>
		/// Table counters shared by AddTable, AddRow and AddCell. AddCell compares position against
		/// count to decide which borders a nested table's cells draw.
		/// </summary>
		static int rowCount = 0;
		static int cellCount = 0;
		static int rowNo = 0;
		static int cellNo = 0;

		/// <summary>
		/// Adds a table
		/// </summary>
		protected override void AddTable(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			rowNo = 0;
			rowCount = 0;
			// Counts every child node, whitespace nodes included, as a row.
			foreach(object o in genericNode.ChildNodes)
			{
				XmlNode node = (XmlNode)o;
				rowCount++;
			}

			if (current is CPdfParagraphs)
			{
				CPdfTable tab = new CPdfTable();
				// A missing vertikaleksport attribute throws here, because the Value is read
				// without a check.
				tab.VerticalExport = Boolean.Parse(genericNode.Attributes.GetNamedItem("vertikaleksport").Value);
				tab.ParentParagraphs = (CPdfParagraphs)parentColumn;
		   		tab.DoNotBreak = true;

				// The table takes the column width less its correction, and ForceWidth holds it to
				// that width.
				tab.PreferredWidth = ((CPdfParagraphs)parentColumn).ColumnWidth - ((CPdfParagraphs)parentColumn).ColumnWidthCorrection;
				tab.ForceWidth = true;

				Border border = new Border();
				// The table draws only its left and top edges; the outer-table cells draw their
				// right and bottom edges, which completes the grid.
				border.Left = new Pen(RgbColor.Black, 1);
				border.Bottom = new Pen(RgbColor.Black, 0);
				border.Right = new Pen(RgbColor.Black, 0);
				border.Top = new Pen(RgbColor.Black, 1);
				tab.Border = border;

				// Rows are parsed before the table is added, and OnTableAdded runs after adding so
				// any split-off tables land behind it.
				this.RecurseToChildren(genericNode, tab, current, parentColumn);
				((CPdfParagraphs)current).Paragraphs.Add(tab);
				
				OnTableAdded(tab, current);
			}

			if (current is TallComponents.PDF.Layout.Paragraphs.Cell)
			{
				// A table nested in a cell is never vertically exported. The cell's padding is
				// cleared and its full width is used.
				CPdfTable tab = new CPdfTable();
				tab.VerticalExport = false;
				tab.ParentParagraphs = (CPdfParagraphs)parentColumn;
				tab.ParentCell = (TallComponents.PDF.Layout.Paragraphs.Cell)current;
		   		tab.DoNotBreak = true;

				((TallComponents.PDF.Layout.Paragraphs.Cell)current).Padding.Left = 0;
				((TallComponents.PDF.Layout.Paragraphs.Cell)current).Padding.Bottom = 0;
				((TallComponents.PDF.Layout.Paragraphs.Cell)current).Padding.Top = 0;
				((TallComponents.PDF.Layout.Paragraphs.Cell)current).Padding.Right = 0;

				tab.PreferredWidth = ((TallComponents.PDF.Layout.Paragraphs.Cell)current).PreferredWidth;
				tab.ForceWidth = true;

				
				this.RecurseToChildren(genericNode, tab, current, parentColumn);
				((TallComponents.PDF.Layout.Paragraphs.Cell)current).Paragraphs.Add(tab);

				OnTableAdded(tab, current);
			}
		}

		/// <summary>
		/// Adds rows to a table
		/// </summary>
		protected override void AddRow(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			rowNo++;
			cellNo = 0;
			cellCount = 0;
			double width = 0;
			foreach(XmlNode node in genericNode.ChildNodes)
			{
				if (node.NodeType == XmlNodeType.Whitespace) continue;
				// Sums the width attributes of the non-whitespace cell nodes; this sum is the
				// denominator AddCell divides by. Widths 1, 1 and 2 give 4.
				width += Double.Parse(node.Attributes.GetNamedItem("width").Value);
				cellCount++;
			}
			
			if (current is TallComponents.PDF.Layout.Paragraphs.Table)
			{
				CPdfRow row = new CPdfRow();
				row.PreferredWidth = width;
				((TallComponents.PDF.Layout.Paragraphs.Table)current).Rows.Add(row);
				this.RecurseToChildren(genericNode, row, current, parentColumn);
			}
		}

		/// <summary>
		/// Adds cells to a table
		/// </summary>
		protected override void AddCell(XmlNode genericNode, object current, object parent, object parentColumn)
		{
			// Numbering is 1-based, so cellNo equals cellCount on the last cell of the row.
			cellNo++;
			if (current is TallComponents.PDF.Layout.Paragraphs.Row)
			{
				TallComponents.PDF.Layout.Paragraphs.Cell cell = new TallComponents.PDF.Layout.Paragraphs.Cell();
				Border border = new Border();
				if (((CPdfTable)parent).ParentCell == null)
				{
					border.Left = new Pen(RgbColor.Black, (0));
					border.Right = new Pen(RgbColor.Black, (1));
					border.Top = new Pen(RgbColor.Black, (0));
					border.Bottom = new Pen(RgbColor.Black, (1));
				}
				else
				{
					border.Left = new Pen(RgbColor.Black, 0);
					// Nested-table cells draw a right edge only when they are not the last cell in
					// the row, and a bottom edge only when they are not in the last row, so the
					// enclosing cell's border closes the grid.
					if (cellNo < cellCount)
						border.Right = new Pen(RgbColor.Black, 1);
					else
						border.Right = new Pen(RgbColor.Black, 0);
					border.Top = new Pen(RgbColor.Black, 0);
					if (rowNo < rowCount)
						border.Bottom = new Pen(RgbColor.Black, 1);
					else
						border.Bottom = new Pen(RgbColor.Black, 0);
				}
				cell.Border = border;
				
				if (((CPdfTable)parent).VerticalExport)
				{
					// The padding is rotated a quarter turn to match the -90 rotation of the text
					// shape: left takes the top margin, bottom the left, top the right and right
					// the bottom.
					cell.Padding.Left = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Top_mm;
					cell.Padding.Bottom = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Left_mm;
					cell.Padding.Top = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Right_mm;
					cell.Padding.Right = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Bottom_mm;

				double tableHeading = 0;
				// When the table's collection holds only a heading, that heading's line height
				// plus its spacing is reserved, so the rotated table fits beside it on the page.
				if (((CPdfTable)parent).ParentParagraphs != null
					&& ((CPdfTable)parent).ParentParagraphs.Paragraphs.Count == 1
					&& ((CPdfTable)parent).ParentParagraphs.Paragraphs[0] is CPdfHeading)
				{
					CPdfHeading head = (CPdfHeading)((CPdfTable)parent).ParentParagraphs.Paragraphs[0];
					Fragment f = ((TextParagraph)head).Fragments[0];
						tableHeading = f.Font.Height * f.FontSize + ((Paragraph)head).SpacingAfter + ((Paragraph)head).SpacingBefore;
				}

					// The cell takes its share of the usable page height, because the transposed
					// table runs down the page. A width of 2 in a row totalling 4, with 200
					// available, gives 100, and the top and bottom padding are then subtracted.
					cell.PreferredWidth = double.Parse(genericNode.Attributes.GetNamedItem("width").Value) /
						((CPdfRow)current).PreferredWidth *
						// Højden på PDF*c(pagesize.height - both margins) - headingsize = maxbredde				
						(pdfDocument.currentSection.PageSize.Height - pdfDocument.currentSection.Margin.Top - pdfDocument.currentSection.Margin.Bottom - new Unit(20, UnitType.Point) - tableHeading);
					//*20 point er "sikkerheds-marginen"
					//decrease the cell's width because of the width taken by its vertically-exported border
					double vExpandMinusValue = new Unit(cell.Padding.Top + cell.Padding.Bottom, UnitType.Mm);
					
					// When the padding is not smaller than the cell, a message box names the
					// section and the width is left without the subtraction.
					if (vExpandMinusValue >= cell.PreferredWidth)
					{
						System.Windows.Forms.MessageBox.Show("Margenen i en tabel i afsnittet " + pdfDocument.currentSection.Name + " er bredere end en celle i tabellen. Indstil margen i skabelonen, eller editer tabellen.");
					}
					else
						cell.PreferredWidth -= vExpandMinusValue;
				}
				else
				{
					cell.Padding.Top = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Top_mm;
					cell.Padding.Left = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Left_mm;
					cell.Padding.Right = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Right_mm;
					cell.Padding.Bottom = pdfDocument.layout.Document.Paragraph.Table.CellMargin.Bottom_mm;
					
					// A normal cell takes its share of the table width: 1 of 4 in a 160-wide table
					// gives 40.
					cell.PreferredWidth =	Double.Parse(genericNode.Attributes.GetNamedItem("width").Value) /
						((CPdfRow)current).PreferredWidth *
						((TallComponents.PDF.Layout.Paragraphs.Table)parent).PreferredWidth;
				}

				// Fixed widths keep the computed proportions instead of letting content resize the
				// cells.
				cell.FitToContent = false;
				cell.Fixed = true;
				
				((TallComponents.PDF.Layout.Paragraphs.Row)current).Cells.Add(cell);

				this.RecurseToChildren(genericNode, cell, parent, parentColumn);
			}
		}

		/// <summary>
		/// Adds a picture to a paragraph
		/// </summary>
		protected override object AddImage(XmlNode genericNode, object current, object parent, byte[] bs)
		{
			System.Drawing.Bitmap bmp;
			TallComponents.PDF.Layout.Paragraphs.Image tpara =  null;
			
			// Images outside a paragraph collection are not placed, and null is returned.
			if (current is CPdfParagraphs)
			{
				bmp = new System.Drawing.Bitmap(new System.IO.MemoryStream(bs));
				tpara = new TallComponents.PDF.Layout.Paragraphs.Image(bmp);
				tpara.SpacingAfter = 10;
				tpara.KeepAspectRatio = false;
				
				// The size attributes are divided by 20 before use.
				double width = double.Parse(genericNode.Attributes.GetNamedItem("picwgoal").Value)/20;
				double height = double.Parse(genericNode.Attributes.GetNamedItem("pichgoal").Value)/20;

				double maxpixels = pdfDocument.currentSection.PageSize.Width - pdfDocument.currentSection.Margin.Right - pdfDocument.currentSection.Margin.Left;
				// The image may be at most the column width less its correction.
				maxpixels = ((CPdfParagraphs)current).ColumnWidth - ((CPdfParagraphs)current).ColumnWidthCorrection;
					
				// A wider image is scaled down proportionally, which is why the library's own
				// aspect handling is turned off: 300 by 150 in a 160-wide column becomes 160 by
				// 80.
				if (width > maxpixels)
				{
					tpara.Width = maxpixels;
					tpara.Height = height * maxpixels / width;
				}
				else
				{
					tpara.Width = width;
					tpara.Height = height;
				}
				
				tpara.DoNotBreak = true;
				tpara.FitPolicy = FitPolicy.Shrink;
				((CPdfParagraphs)current).Paragraphs.Add(tpara);
			}
			return tpara;
		}

		/// <summary>
		/// Process before the xml-document has been loaded in sax-fashion
		/// </summary>
		protected override void PreXmlParse()
		{
		}

		/// <summary>
		/// Called after the xml-parsing has been processed
		/// </summary>
		protected override Stream PostXmlParse()
		{
			// Cover sections and the table of contents must exist before the handlers are attached
			// below, so that they are also paginated by them.
			if (pdfDocument is CPdfTortalinDocument)
				((CPdfTortalinDocument)pdfDocument).AddCoverSections();

			//Create indholdsfortegnelsen
			if (pdfDocument is CPdfTortalinDocument)
				((CPdfTortalinDocument)pdfDocument).GenerateTOC();
			else if (pdfDocument is CPdfUserDocument && !(pdfDocument is CPdfUserBuildingpart))
				((CPdfUserDocument)pdfDocument).GenerateTOC();

			//Register all the StartPage events for all pdf-sections generated
			foreach(Section s in pdfDocument.Sections)
			{
				// The handlers are attached only now, after every section exists, so they run
				// during Write and not while the XML is parsed.
				s.StartPage += new StartPageEventHandler(sec_StartPage);
				s.QueryPageSettings += new QueryPageSettingsEventHandler(sec_QueryPageSettings);
             }


			OnLog("PdfXmlParser: xml parsed - ready to generate pdf");

			// The PDF is written to a temp file, split in place for Tortalin documents, and
			// returned as an open stream. The caller owns the stream and the temp file.
			string tempfile = Path.GetTempFileName();
			using(Stream s = new FileStream(tempfile, FileMode.Create))
			{
                    ViewerPreferences viewerPrefs = new ViewerPreferences();
                        // The viewer is told to show pages two at a time starting with a left
                        // page.
                        viewerPrefs.PageLayout = TallComponents.PDF.Layout.Navigation.PageLayout.TwoColumnLeft;
                        pdfDocument.ViewerPreferences = viewerPrefs;
                        pdfDocument.Write(s);
			}

			OnLog("PdfXmlParser: pdf generated");

            if (pdfDocument is CPdfTortalinDocument)
            {
                // Only Tortalin documents go through com.rubypdf.Divide.DividePdf, and its result
                // replaces the temp file's contents.
                byte[] data      = File.ReadAllBytes(tempfile);
                byte[] result    = com.rubypdf.Divide.DividePdf(data);
                File.WriteAllBytes(tempfile, result);               
            }

            // This message is logged for every document type, including those that were not passed
            // through DividePdf.
            OnLog("PdfXmlParser: pdf splitted");

            // The stream is opened on the temp file after every write to it has finished.
            return new FileStream(tempfile, FileMode.Open);          
		}

        #endregion
	}
}
