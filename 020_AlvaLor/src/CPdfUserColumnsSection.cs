/*
 * Builds one PDF layout section whose body is a single table. Each row holds either one full-width
 * cell or two text cells with a narrow spacer between them. The per-column paragraph collections
 * made in the constructor are re-pointed at the newest row's cells by AddRow or
 * AddSingleColumnRow. The constructor must finish SetSectionLayout before sizing the table,
 * because the table, header and footer widths all come from the page width minus the left and
 * right margins. Named column lookups go through the parser's column index, with a single-column
 * mapping for IsBilag or IsBuildingPart sections.
 */
using System;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Colors;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Pens;
using TallComponents.PDF.Layout.Shapes;

namespace AlvaLor
{
	class CPdfUserColumnsSection : CPdfSection
	{
		/// <summary>
		/// The section's body table; every row added later is appended here, and its PreferredWidth
		/// is the reference for all cell widths.
		/// </summary>
		private Table columnsTable;

		internal CPdfUserColumnsSection(string name, CPdfDocument pdfDocument)
			: base(name, pdfDocument)
		{
			#region Chapterized (follows the main outline)...

			// A section other than the first starts on a fresh page, and its page numbering
			// restarts at 1 only when ChapterizedPageNumbering is off.
			if (!FirstSection)
			{
				StartOnNewPage = true;
				if (!pdfDocument.parser.ChapterizedPageNumbering)
					RestartPageNumber = 1;
			}

			#endregion

			#region Columns table (one paragraph collection per column)...

			columnsTable = new Table();
			columnsTable.ForceWidth = true;
			Paragraphs.Add(columnsTable);
			CPdfParagraphs paragraphs;
			// Creates one collection per parser column name with no cell behind it yet; they get
			// their Paragraphs target only when a row method binds ColumnsArray entries to cells.
			foreach (string columnName in this.pdfDocument.parser.ColumnNames)
			{
				paragraphs = new CPdfParagraphs(this, columnName, null);
				ColumnsArray.Add(paragraphs);
			}

			#endregion

			// SetSectionLayout sets the section page size and margins, so the table width is taken
			// from them after it.
			SetSectionLayout();
			columnsTable.PreferredWidth = PageSize.Width - Margin.Left - Margin.Right;
		}

		/// <summary>
		/// The single cell spans three table columns, the same as first cell, spacer and second
		/// cell in AddRow, so it takes the full table width. Only column 0 is rebound here; column
		/// 1 is left as it was.
		/// </summary>
		internal void AddSingleColumnRow()
		{
			Row row = new Row();
			columnsTable.Rows.Add(row);

			Cell columnCell = new Cell();
			row.Cells.Add(columnCell);
			columnCell.Fixed = true;
			columnCell.FitToContent = false;
			columnCell.ColSpan = 3;
			ColumnsArray[0].Paragraphs = columnCell.Paragraphs;
			ColumnsArray[0].ColumnWidth = columnsTable.PreferredWidth;
			columnCell.PreferredWidth = ColumnsArray[0].ColumnWidth;
		}

		/// <summary>
		/// Splits the table width as 0.48125 + 0.0375 + 0.48125 = 1.0, so a 500-point table gives
		/// 240.625, 18.75 and 240.625. Both column collections are rebound to this row's first and
		/// third cells.
		/// </summary>
		internal void AddRow()
		{
			Row row = new Row();
			columnsTable.Rows.Add(row);

			Cell columnCell1 = new Cell();
			row.Cells.Add(columnCell1);
			columnCell1.Fixed = true;
			columnCell1.FitToContent = false;
			columnCell1.ColSpan = 1;
			ColumnsArray[0].Paragraphs = columnCell1.Paragraphs;
			ColumnsArray[0].ColumnWidth = columnsTable.PreferredWidth * 0.48125;
			columnCell1.PreferredWidth = ColumnsArray[0].ColumnWidth;

			Cell spacerCell = new Cell();
			spacerCell.Fixed = true;
			spacerCell.PreferredWidth = columnsTable.PreferredWidth * 0.0375;
			spacerCell.FitToContent = false;
			spacerCell.ColSpan = 1;
			row.Cells.Add(spacerCell);

			Cell columnCell2 = new Cell();
			row.Cells.Add(columnCell2);
			columnCell2.Fixed = true;
			columnCell2.FitToContent = false;
			columnCell2.ColSpan = 1;
			ColumnsArray[1].Paragraphs = columnCell2.Paragraphs;
			ColumnsArray[1].ColumnWidth = columnsTable.PreferredWidth * 0.48125; ;
			columnCell2.PreferredWidth = ColumnsArray[1].ColumnWidth;
		}

		/// <summary>
		/// Puts the document's section spacing on the last paragraph of one target only. It tries
		/// column 0, then column 1, then the second-to-last table row, where cell 0 is tried before
		/// cell 1 and the early return stops after the first hit.
		/// </summary>
		internal override void AddSpacingAfter()
		{
			if (CanAddSpacingAfter(ColumnsArray[0]))
			{
				ColumnsArray[0].Paragraphs[ColumnsArray[0].Paragraphs.Count - 1].SpacingAfter = pdfDocument.layout.Document.SectionSpacing_points;
			}
			else if (CanAddSpacingAfter(ColumnsArray[1]))
			{
				ColumnsArray[1].Paragraphs[ColumnsArray[1].Paragraphs.Count - 1].SpacingAfter = pdfDocument.layout.Document.SectionSpacing_points;
			}
			else
			{
				// First cell probably does not have any text (image on second column only)
				if (columnsTable.Rows.Count > 1 && columnsTable.Rows[columnsTable.Rows.Count - 2].Cells != null)
				{
					if (columnsTable.Rows[columnsTable.Rows.Count - 2].Cells.Count > 0 && columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[0].Paragraphs != null)
					{
						int cnt = columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[0].Paragraphs.Count;
						if (cnt > 0)
						{
							columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[0].Paragraphs[cnt - 1].SpacingAfter = pdfDocument.layout.Document.SectionSpacing_points;
							return;
						}
					}
					if (columnsTable.Rows[columnsTable.Rows.Count - 2].Cells.Count > 1 && columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[1].Paragraphs != null)
					{
						int cnt = columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[1].Paragraphs.Count;
						if (cnt > 0)
						{
							columnsTable.Rows[columnsTable.Rows.Count - 2].Cells[1].Paragraphs[cnt - 1].SpacingAfter = pdfDocument.layout.Document.SectionSpacing_points;
						}
					}
				}
			}
		}

		/// <summary>
		/// For IsBilag or IsBuildingPart sections only parser column index 1 is served, and it maps
		/// to column 0; any other name yields null. If anything in the lookup throws, the handler
		/// retries with the parser index plus one.
		/// </summary>
		internal override CPdfParagraphs GetNamedColumnParagraph(string columnType)
		{
			try
			{
				if (IsBilag || this.IsBuildingPart)
				{
					if (pdfDocument.parser.GetColumnIdx(columnType) == 1)
						return GetColumnParagraph(0);
					else
						return null;
				}
				return GetColumnParagraph(pdfDocument.parser.GetColumnIdx(columnType));
			}
			catch (Exception ex)
			{
				string message = ex.Message;
				return GetColumnParagraph(pdfDocument.parser.GetColumnIdx(columnType) + 1);
			}
		}

		internal override bool NamedColumnExists(string columnType)
		{
			// Uses the same index mapping as GetNamedColumnParagraph, so a name passes this check
			// exactly when that method would look it up.
			if (IsBilag || IsBuildingPart)
				return pdfDocument.parser.GetColumnIdx(columnType) == 1; // Bilag has only one column
			else
				return ColumnExists(pdfDocument.parser.GetColumnIdx(columnType));
		}

		/// <summary>
		/// Copies page size and margins from the layout document, then builds one header and one
		/// footer that are assigned to both odd and even pages. The header width is the same
		/// page-minus-margins value used for the body table.
		/// </summary>
		internal virtual void SetSectionLayout()
		{
			PageSize = pdfDocument.layout.Document.PageSize;
			Margin.Left = pdfDocument.layout.Document.Margin.Left_mm;
			Margin.Right = pdfDocument.layout.Document.Margin.Right_mm;
			Margin.Top = pdfDocument.layout.Document.Margin.Top_mm;
			Margin.Bottom = pdfDocument.layout.Document.Margin.Bottom_mm;

			#region Header...

			Header oddHeader = new Header();
			oddHeader.Width = PageSize.Width - Margin.Left - Margin.Right;
			oddHeader.Height = pdfDocument.layout.Document.Header.Height;
			oddHeader.TopMargin = pdfDocument.layout.Document.Header.TopMargin;
			Table table;

			table = new Table();
			table.PreferredWidth = oddHeader.Width;
			table.ForceWidth = true;

			#region Row 0 (client and project)...

			// Spans 1 and 4 make five table columns, matching spans 2+1+1+1 in the info row and
			// span 5 in each line row.
			Row titleRow = new Row();

			Cell clientCell = CreateHeaderCell(oddHeader.Width / 2d, 1);
			TextParagraph clientParagraph = new TextParagraph();
			clientParagraph.HorizontalAlignment = HorizontalAlignment.Left;
			clientParagraph.Fragments.Add(CreateHeadingFragment(pdfDocument.parser.stamdata.Brugerstamdata.Bygherre));
			clientCell.Paragraphs.Add(clientParagraph);
			titleRow.Cells.Add(clientCell);

			Cell projectCell = CreateHeaderCell(oddHeader.Width / 2d, 4);
			TextParagraph projectParagraph = new TextParagraph();
			projectParagraph.HorizontalAlignment = HorizontalAlignment.Right;
			projectParagraph.Fragments.Add(CreateHeadingFragment(pdfDocument.parser.stamdata.Brugerstamdata.Byggesag));
			projectCell.Paragraphs.Add(projectParagraph);
			titleRow.Cells.Add(projectCell);

			table.Rows.Add(titleRow);

			#endregion

			#region Row 1 (line)...

			table.Rows.Add(CreateHeaderLineRow(oddHeader.Width));

			#endregion

			#region Row 2 (description, dates and page number)...

			Row infoRow = new Row();

			// Widths 0.6875 + 0.125 + 0.03125 + 0.15625 sum to the full header width. Each
			// AddHeaderText call ends with a line break, so the label, colon and value lines line
			// up row by row.
			Cell descriptionCell = CreateHeaderCell(0.6875 * oddHeader.Width, 2);
			TextParagraph descriptionParagraph = CreateHeaderTextParagraph(HorizontalAlignment.Left);
			AddHeaderText(descriptionParagraph, pdfDocument.parser.stamdata.Brugerstamdata.Entreprise, false, false);
			AddHeaderText(descriptionParagraph, pdfDocument.parser.stamdata.Beskrivelsestitel, false, false);
			AddHeaderText(descriptionParagraph, "Indholdsfortegnelse", false, false);
			AddHeaderText(descriptionParagraph, "", false, true);
			descriptionCell.Paragraphs.Add(descriptionParagraph);
			infoRow.Cells.Add(descriptionCell);

			Cell labelCell = CreateHeaderCell(0.125 * oddHeader.Width, 1);
			TextParagraph labelParagraph = CreateHeaderTextParagraph(HorizontalAlignment.Left);
			AddHeaderText(labelParagraph, "Dato", true, false);
			AddHeaderText(labelParagraph, "Rev.dato", false, true);
			AddHeaderText(labelParagraph, "Side", true, false);
			labelCell.Paragraphs.Add(labelParagraph);
			infoRow.Cells.Add(labelCell);

			Cell colonCell = CreateHeaderCell(0.03125 * oddHeader.Width, 1);
			TextParagraph colonParagraph = CreateHeaderTextParagraph(HorizontalAlignment.Left);
			AddHeaderText(colonParagraph, ":", true, false);
			AddHeaderText(colonParagraph, ":", false, true);
			AddHeaderText(colonParagraph, ":", true, false);
			colonCell.Paragraphs.Add(colonParagraph);
			infoRow.Cells.Add(colonCell);

			Cell valueCell = CreateHeaderCell(0.15625 * oddHeader.Width, 1);
			TextParagraph valueParagraph = CreateHeaderTextParagraph(HorizontalAlignment.Right);
			AddHeaderText(valueParagraph, pdfDocument.parser.stamdata.Brugerstamdata.Udgivelsesdato, true, false);
			AddHeaderText(valueParagraph, pdfDocument.parser.stamdata.Brugerstamdata.Revisionsid + " " + pdfDocument.parser.stamdata.Brugerstamdata.Revisionsdato, false, true);
			// The page field text depends on ChapterizedPageNumbering, the same flag that decides
			// the page-number restart in the constructor.
			AddHeaderText(valueParagraph, pdfDocument.parser.ChapterizedPageNumbering ? "#p/#P" : "#p/#Q", true, false);
			valueCell.Paragraphs.Add(valueParagraph);
			infoRow.Cells.Add(valueCell);

			table.Rows.Add(infoRow);

			#endregion

			#region Row 3 (line)...

			table.Rows.Add(CreateHeaderLineRow(oddHeader.Width));

			#endregion

			oddHeader.Paragraphs.Add(table);

			#endregion

			#region Footer...

			Footer oddFooter = new Footer();
			oddFooter.Width = PageSize.Width - Margin.Left - Margin.Right;
			oddFooter.Height = pdfDocument.layout.Document.Footer.Height_mm;

			#region Image...

			// The logo is shared layout data, and its Height is overwritten with the footer height
			// each time a section runs this method.
			if (pdfDocument.layout.Document.Footer.CompanyLogo != null)
			{
				pdfDocument.layout.Document.Footer.CompanyLogo.Height = oddFooter.Height;
				oddFooter.Paragraphs.Add(pdfDocument.layout.Document.Footer.CompanyLogo);
			}

			#endregion

			#endregion

			OddHeader = oddHeader;
			EvenHeader = oddHeader;
			OddFooter = oddFooter;
			EvenFooter = oddFooter;
		}

		private Cell CreateHeaderCell(double width, int colSpan)
		{
			Cell cell = new Cell();
			cell.PreferredWidth = width;
			cell.Fixed = true;
			cell.ColSpan = colSpan;
			return cell;
		}

		private Fragment CreateHeadingFragment(string text)
		{
			Fragment fragment = new Fragment();
			fragment.Bold = true;
			fragment.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
			fragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
			fragment.Text = text;
			return fragment;
		}

		private TextParagraph CreateHeaderTextParagraph(HorizontalAlignment alignment)
		{
			TextParagraph paragraph = new TextParagraph();
			paragraph.HorizontalAlignment = alignment;
			paragraph.SpacingBefore = 3d;
			paragraph.SpacingAfter = 3d;
			return paragraph;
		}

		/// <summary>
		/// Each call appends one fragment plus a LineBreakFragment, so one call makes one line.
		/// hasContextFields lets the library replace placeholders such as the page fields in that
		/// fragment's text.
		/// </summary>
		private void AddHeaderText(TextParagraph paragraph, string text, bool hasContextFields, bool preserveWhiteSpace)
		{
			Fragment fragment = new Fragment();
			fragment.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
			fragment.Font = pdfDocument.layout.Document.DefaultFont;
			if (hasContextFields)
				fragment.HasContextFields = true;
			if (preserveWhiteSpace)
				fragment.PreserveWhiteSpace = true;
			fragment.Text = text;
			paragraph.Fragments.Add(fragment);
			paragraph.Fragments.Add(new LineBreakFragment());
		}

		/// <summary>
		/// The line spans all five header columns and is drawn at y = 0. Its pen width is capped at
		/// 3, the same as the drawing's height.
		/// </summary>
		private Row CreateHeaderLineRow(double width)
		{
			Row row = new Row();
			Cell cell = CreateHeaderCell(width, 5);
			Drawing drawing = new Drawing();
			drawing.Width = width;
			drawing.Height = 3d;
			LineShape line = new LineShape(0d, 0d, width, 0d);
			line.Pen = new Pen(RgbColor.Black, Math.Min(pdfDocument.layout.Document.Header.LineWidth, 3d));
			drawing.Shapes.Add(line);
			cell.Paragraphs.Add(drawing);
			row.Cells.Add(cell);
			return row;
		}
	}
}
