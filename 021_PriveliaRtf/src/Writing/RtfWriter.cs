/*
 * Builds an RTF document from a sequence of Visit, Leave and Add calls. Body content is written at
 * once into an in-memory buffer. Fonts, colors and list styles are turned into ids and indexes
 * through table objects. WriteTo then writes the header and those tables ahead of the buffered
 * body, so it belongs after the last body call. Character formatting is tracked in the current*
 * fields, and a control word is written only when a value changes. Paragraph properties are
 * written when a paragraph gets its first content, and inside table cells the closing \par is held
 * back so a cell's last paragraph ends with \cell instead.
 */
using System;
using System.Collections.Generic;

using Privelia.Rtf.Core;
using Privelia.Rtf.Utils;

using System.IO;

namespace Privelia.Rtf.Writing {

    internal sealed class RtfWriter : IDisposable {

        private const int defaultSuperSubScript = 6;
		/// <summary>
		/// This color string goes to the color table for the \cf written at the start of every
		/// hyperlink result.
		/// </summary>
		private const string defaultURIColor = "FF0000";
		
		private readonly MemoryStream bodyBuffer;
		private readonly RtfWriteStream body;
		private readonly int ansiCodepage;
		private readonly RtfTextEncoder textEncoder;
		
        private readonly FontTable fontTable;
		private readonly ColorTable colorTable;
		private readonly ListStyles listStyles;
		
		private ReadOnlyDictionary<UnderlineType, string> underlineToTag;
		private bool disposed = false;

		// Current text output state.
		private float currentFontSize;
		/// <summary>
		/// These hold the last values written to the body. They start at type defaults, with null
		/// names and colors and false flags, so the first fragment writes its font and any property
		/// that differs from those defaults.
		/// </summary>
		private bool currentBold;
		private bool currentItalic;
		private bool currentStrike;
		private UnderlineType currentUnderline;
        private bool currentSubscript;
		private bool currentSuperscript;
		private string currentFontName;
		private string currentForegroundColor;
		private string currentBackgroundColor;
		
		/// <summary>
		/// The underline map is built on first use and then kept.
		/// </summary>
		private ReadOnlyDictionary<UnderlineType, string> UnderlineToTag {
			get {
				if (underlineToTag == null)
					{
					underlineToTag = CreateUnderlineToTagDictionary();
					}
				return underlineToTag;
				}
			}
			
		public RtfWriter()
		{
			textEncoder = new RtfTextEncoder();
			bodyBuffer = new MemoryStream();
			body = new RtfWriteStream(bodyBuffer, textEncoder);
			// This code page is declared in the header through \ansicpg.
			ansiCodepage = 1252;
			
			fontTable = new FontTable();
			colorTable = new ColorTable();
			// ListStyles gets the same font table instance that WriteTo writes out.
			listStyles = new ListStyles(fontTable);

			prevParagraphParams = new ParagraphParamsInfo();
			paragraphParams = new ParagraphParamsInfo();
			paragraphStarted = false;

			inList = false;
			wasList = false;
			inTable = false;
			cellParPending = false;

			widthOfcells = new List<int>(); 
		}

		public void Dispose()
		{
			// The flag makes repeated Dispose calls harmless; only the body buffer is released.
			if (!disposed)
				{
				disposed = true;
				bodyBuffer.Dispose();
				GC.SuppressFinalize(this);
				}
		}

		/// <summary>
		/// The body was built before this call, so the ids and indexes used in it are already in
		/// the tables written here. The buffered bytes go straight to the underlying stream between
		/// the list styles and the closing group. MemoryStream.WriteTo does not empty the buffer,
		/// so a second call writes the same body again.
		/// </summary>
		public void WriteTo(Stream stream)
		{
			var rtf = new RtfWriteStream(stream, textEncoder);

			rtf.WriteGroupStart();
			WriteRtfHeader(rtf);
			fontTable.WriteTo(rtf);
			colorTable.WriteTo(rtf);
			listStyles.WriteTo(rtf);
			rtf.WriteNewLine();
			bodyBuffer.WriteTo(stream);
			rtf.WriteGroupEnd();
		}
		
		//	---- Public Document Writing Methods ------------

		// Lists	---- Paragraph List Tag Spec Scope ----

		// When entering a list:
		//  - Reuse the previous list style when this list continues the previous one.
		//	- Otherwise get a list style that starts numbering from startNumberingAt.
		//
		// When leaving a list:
		//  - clear ParagraphParam.listIndex.
		public void VisitList(ListType type, int startNumberingAt)
		{
			this.inList = true;

			// A style is reused only right after a list of the same type whose counter ended at
			// startNumberingAt. For example, a list started at 1 with three items leaves
			// listItemCounter at 4, so a following list of that type starting at 4 continues the
			// same style. listType already equals type in that case, so it is not set again.
			if (this.wasList && type == this.prevListType && this.listItemCounter == startNumberingAt)
				{
				paragraphParams.ListStyleIndex = prevListStyleIndex;
				}
			else
				{
				this.listType = type;
				paragraphParams.ListStyleIndex = this.listStyles.GetListStyle(type, startNumberingAt);
				this.listItemCounter = startNumberingAt;
				}
		}

		public void LeaveList()
		{
			this.prevListType = this.listType;
			// .Value throws if ListStyleIndex is null, so this must follow a VisitList. The type
			// and index are kept for the reuse check in the next VisitList.
			this.prevListStyleIndex = paragraphParams.ListStyleIndex.Value;
			this.wasList = true;
			
			// With the index cleared, the next ParagraphStart sees that a list is being left and
			// writes \pard.
			paragraphParams.ListStyleIndex = null;
			this.inList = false;

		}
		
		// When visiting a listitem:
		//	- Write any pending \par for table cells.
		//
		// When leaving a listitem:
		//  - Start the paragraph of this listitem if not yet started.
		//	- Append a \par.
		public void VisitListItem()
		{
			CellParIfPending();
		}

		public void LeaveListItem()
		{
			// An item with no content still gets its paragraph, including its list text, before
			// the paragraph ends.
			AppendingContent();
			ParagraphEnd();
			// The counter feeds both the list text of the next item and the continuation check in
			// VisitList.
			listItemCounter++;
		}
		
		// PageBreak	---- Fields spec Scope ----
		//
		// {\*\txfieldstart\txfieldtype0\txfieldflags2}##nyside##{\*\txfieldend}
		public void AddPageBreak()
		{
			// Writes a field-start group with fixed type and flags, then the formatted tag text,
			// then an empty field-end group.
			body.WriteAsteriskGroupStart("txfieldstart");
			body.WriteControlWord("txfieldtype", 0);
			body.WriteControlWord("txfieldflags", 2);
			body.WriteGroupEnd();
			body.WriteText(BinaryConstructorsTags.FormatTag("##nyside##"));
			body.WriteAsteriskGroupStart("txfieldend");
			body.WriteGroupEnd();
		}

		// Table
		public void VisitTable(bool verticalExport, int rows, int columns)
		{
			// For a vertical export, the same field construct with another tag is written as its
			// own paragraph before the table. AppendingContent first opens that paragraph with the
			// current settings.
			if (verticalExport)
				{
				AppendingContent();
				body.WriteAsteriskGroupStart("txfieldstart");
				body.WriteControlWord("txfieldtype", 0);
				body.WriteControlWord("txfieldflags", 2);
				body.WriteGroupEnd();
				body.WriteText(BinaryConstructorsTags.FormatTag("##vertikaleksport##"));
				body.WriteAsteriskGroupStart("txfieldend");
				body.WriteGroupEnd();
				WritePar();
				}
			this.tableRows = rows;
			this.currentRow = 0;
			this.inTable = true;
			this.inCell = false;
			// Every paragraph started while in the table carries InTable, which ParagraphStart
			// compares against the previous paragraph.
			paragraphParams.InTable = true;
		}
		
		public void LeaveTable()
		{
			this.inTable = false;
			// The next ParagraphStart sees that the previous paragraph was in a table and this one
			// is not, so it writes \pard.
			paragraphParams.InTable = false;
		}
		
		public void VisitRow()
		{
			body.WriteControlWord("intbl");
		}
		
	    public void LeaveRow()
		{
			// The row definition follows the row's cell contents. \lastrow is added when
			// currentRow equals tableRows minus 1, for example row index 2 of a 3-row table.
			body.WriteControlWord("trowd");
			body.WriteControlWord("irow", this.currentRow);
			body.WriteControlWord("irowband", this.currentRow);
			body.WriteControlWord("trgaph", 15);
			if (this.currentRow == this.tableRows - 1)
				{
				body.WriteControlWord("lastrow");
				}
			int accumulatedWidth = 0;
			foreach (int width in this.widthOfcells)
				{
				WriteCellBorder("clbrdrl");
				WriteCellBorder("clbrdrt");
				WriteCellBorder("clbrdrr");
				WriteCellBorder("clbrdrb");
				accumulatedWidth += width;
				// \cellx takes running totals of the collected widths, so widths 1000 and 2000
				// give \cellx1000 and then \cellx3000.
				body.WriteControlWord("cellx", accumulatedWidth);
				}
			// The list is emptied so that the next row collects only its own cells.
			this.widthOfcells.Clear();
			body.WriteControlWord("row");
			body.WriteNewLine();
			this.currentRow++;
		}

		private void WriteCellBorder(string border)
		{
			body.WriteControlWord(border);
			body.WriteControlWord("brdrs");
			body.WriteControlWord("brdrw", 15);
		}

		public void VisitCell(int? cellWidthTwips)
			{
			// A missing width becomes 1000 twips.
			this.widthOfcells.Add(cellWidthTwips ?? 1000);
			this.inCell = true;
			}

		public void LeaveCell()
		{
			AppendingContent();
			body.WriteControlWord("cell");
			// \cell ends the cell's last paragraph, so a held-back \par is dropped instead of
			// written. paragraphStarted is cleared so the next cell starts its own paragraph.
			this.cellParPending = false;
			this.inCell = false;
			this.paragraphStarted = false;
		}
		
		public void TextBlockEnter(int textIndent, int marginLeft, ParagraphAlignmentType paragraphAlignment)
		{
			// A paragraph that follows another one in the same cell first gets the \par held back
			// by ParagraphEnd.
			CellParIfPending();
			paragraphParams.TextIndent = textIndent;
			paragraphParams.MarginLeft = marginLeft;
			paragraphParams.Alignment = paragraphAlignment;
			// The paragraph is started here so its properties are written even if no text follows.
			AppendingContent();
		}

		public void TextBlockLeave()
		{
			// Inside a list, LeaveListItem ends the paragraph instead.
			if (!this.inList)
				{
				ParagraphEnd();
				}
		}

		// Symbols

		// <br> ===> \line
		public void AddLineBreak()
		{
			body.WriteControlWord("line");
		}
		
		// <nbsp> ===> \~
		public void AddNonBreakingSpace()
		{
			body.WriteSpecialChar('~');
		}

		// <a href> ===>  {\field{\*\fldinst{HYPERLINK "uri"}}{\fldrslt\cf1 text}}
		public void AddURI(string text, string href, 
			string fontFamily, float fontSize, 
			string fontForeground, string fontBackground, 
			bool bold, bool italic, UnderlineType underline,
			bool subscript, bool superscript, bool strike)
		{
			// An RTF group brings back the formatting in effect before it opened, so the tracked
			// values are saved here and restored after the field group closes. Without this, the
			// writer would think the link's formatting still applied and would skip control words
			// that the following text needs.
			var savedFormatting = new CVCharFormattingInfo(
				this.currentFontName, this.currentFontSize, this.currentForegroundColor, this.currentBackgroundColor, 
				this.currentBold, this.currentItalic, this.currentUnderline, this.currentSubscript, this.currentSuperscript, this.currentStrike);
			body.WriteGroupStart("field");
			body.WriteAsteriskGroupStart("fldinst");
			body.WriteGroupStart();
			// Backslashes in href are doubled before the instruction text is written.
			body.WriteText("HYPERLINK \"" + href.Replace("\\", "\\\\") + "\"");
			body.WriteGroupEnd();
			body.WriteGroupEnd();
			body.WriteGroupStart("fldrslt");
			// The link color is written before the fragment. AddTextFragment writes its own \cf
			// only if fontForeground differs from the tracked foreground, and this \cf does not
			// update that tracked value.
			body.WriteControlWord("cf", this.colorTable.GetColorIndex(defaultURIColor));
			AddTextFragment(text, fontFamily, fontSize, fontForeground, fontBackground, bold, italic, underline, subscript, superscript, strike);
			body.WriteGroupEnd();
			body.WriteGroupEnd();
			this.currentFontName = savedFormatting.FontName;
			this.currentFontSize = savedFormatting.FontSize;
			this.currentForegroundColor = savedFormatting.ForegroundColor;
			this.currentBackgroundColor = savedFormatting.BackgroundColor;
			this.currentBold = savedFormatting.Bold;
			this.currentItalic = savedFormatting.Italic;
			this.currentStrike = savedFormatting.Strike;
			this.currentUnderline = savedFormatting.Underline;
			this.currentSubscript = savedFormatting.Subscript;
			this.currentSuperscript = savedFormatting.Superscript;
		}

		// <span bold>text</span> ===>  {\f1\fs18\cf1\b text}
		public void AddTextFragment(string text, string fontFamily, float fontSize, 
			string fontForeground, string fontBackground, 
			bool bold, bool italic, UnderlineType underline,
			bool subscript, bool superscript, bool strike)
		{
			if (ValueUpdate(ref this.currentFontName, fontFamily))
				{
				body.WriteControlWord("f", fontTable.GetFontId(fontFamily));
				}
			
			if (ValueUpdate(ref this.currentFontSize, fontSize))
				{
				// The size is cut to an integer, so 18.7 becomes \fs18.
				body.WriteControlWord("fs", (int) fontSize);
				}

			if (ValueUpdate(ref this.currentForegroundColor, fontForeground))
				{
				body.WriteControlWord("cf", this.colorTable.GetColorIndex(fontForeground));
				}
			
			if (ValueUpdate(ref this.currentBackgroundColor, fontBackground))
				{
				int backgroundColorIndex = this.colorTable.GetColorIndex(fontBackground);
				// The background index is written as both \highlight and \cb.
				body.WriteControlWord("highlight", backgroundColorIndex);
				body.WriteControlWord("cb", backgroundColorIndex);
				}
			
			if (ValueUpdate(ref this.currentBold, bold))
				{
				body.WriteBoolControlWord("b", bold);
				}
			
			if (ValueUpdate(ref this.currentItalic, italic))
				{
				body.WriteBoolControlWord("i", italic);
				}
			
			if (ValueUpdate(ref this.currentUnderline, underline))
				{
				string tag;
				if (!UnderlineToTag.TryGetValue(underline, out tag))
					{
					tag = "ulnone";
					}
				body.WriteControlWord(tag);
				}

			if (ValueUpdate(ref this.currentSubscript, subscript))
				{
				body.WriteControlWord("dn", subscript ? RtfWriter.defaultSuperSubScript : 0);
				}

			if (ValueUpdate(ref this.currentSuperscript, superscript))
				{
				body.WriteControlWord("up", superscript ? RtfWriter.defaultSuperSubScript : 0);
				}

			if (ValueUpdate(ref this.currentStrike, strike))
				{
				body.WriteBoolControlWord("strike", strike);
				}
			
			// The text follows all changed properties, so those control words apply to it.
			body.WriteText(text);
		}

		// <img> ===> {\pict ...pictprops pictdata }
		public void AddImage(byte[] pictureBuffer, RtfPictureProperties pictureProperties)
		{
			PictureWriter.WriteTo(this.body, pictureBuffer, pictureProperties);
		}
		
		//	---- Private Document Writing Methods -----------
		//	---- Basic Document Structure ----
		private void WriteRtfHeader(RtfWriteStream rtf)
		{
			rtf.WriteControlWord("rtf", 1);
			rtf.WriteControlWord("ansi");
			rtf.WriteControlWord("ansicpg", this.ansiCodepage);
			rtf.WriteControlWord("deff", 0);
			rtf.WriteControlWord("uc", 1);
		}

		/// <summary>
		/// Returns whether newValue differs, and stores it when it does. A null current value
		/// counts as changed only when the new value is non-null; otherwise Equals decides. For
		/// example, a current false with a new true makes the caller write \b, and true is stored.
		/// </summary>
		private static bool ValueUpdate<T>(ref T currentValue, T newValue)
		{
			bool changed;
			if (currentValue == null)
				{
				changed = newValue != null;
				}
			else
				{
				changed = !currentValue.Equals(newValue);
				}
			if (changed)
				{
				currentValue = newValue;
				}
			return changed;
		}

		private void CellParIfPending()
			{
			if (this.cellParPending)
				{
				WritePar();
				this.cellParPending = false;
				}
			}

		//	For paragraphs in cells the \par is deferred.
		//	Setting a flag to avoid generating multiple empty paragraphs.  See CellParIfPending.
		private void ParagraphEnd()
			{
			// Inside a cell the \par is held back. A later paragraph in the same cell writes it
			// first through CellParIfPending, while LeaveCell drops it because \cell ends the
			// paragraph.
			if (this.inCell)
				{
				this.cellParPending = true;
				}
			else
				{
				WritePar();
				}
			}

        private void ParagraphStart()
            {
            // \pard is written when the previous paragraph was in a table, had a page break
            // before, or was a list item, and this one is not. prevParagraphParams is then reset
            // so every non-default setting below is written again. \intbl is repeated when the new
            // paragraph is still in a table.
            if ((prevParagraphParams.InTable && !paragraphParams.InTable)
                || (prevParagraphParams.PageBreakBefore && !paragraphParams.PageBreakBefore)
                ||  // Check for leaving a list paragraph
                (prevParagraphParams.ListStyleIndex != null && paragraphParams.ListStyleIndex == null))
				{
                body.WriteControlWord("pard");
                prevParagraphParams = new ParagraphParamsInfo();
                if (paragraphParams.InTable)
                    body.WriteControlWord("intbl");
				}

            // Emit changed paragraph params.
            if (paragraphParams.TextIndent != prevParagraphParams.TextIndent)
                {
                body.WriteControlWord("fi", paragraphParams.TextIndent);
                }
            if (paragraphParams.MarginLeft != prevParagraphParams.MarginLeft)
                {
                body.WriteControlWord("li", paragraphParams.MarginLeft);
                }
            if (paragraphParams.Alignment != prevParagraphParams.Alignment)
                {
                body.WriteControlWord(ParagraphAlignmentControlWord(paragraphParams.Alignment));
                }
            // \pagebb is written whenever the flag is set, not only on a change. The flag is
            // cleared afterwards so that it applies to one paragraph.
            if (paragraphParams.PageBreakBefore)
                {
                body.WriteControlWord("pagebb");
                }
            if (paragraphParams.ListStyleIndex != null)
                {
                // The list text for the current counter comes before \ls.
                listStyles.WriteListTextTo(body, listType, listItemCounter);
                body.WriteControlWord("ls", paragraphParams.ListStyleIndex.Value);
                }

            prevParagraphParams = paragraphParams;
            paragraphParams.PageBreakBefore = false;
            }

        private void WritePar()
            {
            body.WriteControlWord("par");
            body.WriteNewLine();
            // The next content starts a new paragraph through AppendingContent.
            this.paragraphStarted = false;
			}

        private void AppendingContent()
            {
            // This check means paragraph settings are written once per paragraph.
            if (!this.paragraphStarted)
                {
                ParagraphStart();
                this.paragraphStarted = true;
			    }
			}

		private static string ParagraphAlignmentControlWord(ParagraphAlignmentType alignment)
			{
			string word;
			switch (alignment)
				{
				case ParagraphAlignmentType.Center:
					word = "qc";
					break;
				case ParagraphAlignmentType.Right:
					word = "qr";
					break;
				case ParagraphAlignmentType.Justify:
					word = "qj";
					break;
				// Any other alignment, including left, maps to \ql.
				default:
					word = "ql";
					break;
				}
			return word;
			}

		/// <summary>
		/// AddTextFragment uses this map, which is built on first use through UnderlineToTag.
		/// </summary>
		private ReadOnlyDictionary<UnderlineType, string> CreateUnderlineToTagDictionary()
			{
			var dictionary = new Dictionary<UnderlineType, string>();
			dictionary[UnderlineType.NONE]				= "ulnone";		//	'No'
			dictionary[UnderlineType.CONTINUOUS]		= "ul";			//	'Continuous'
			dictionary[UnderlineType.DOTTED]			= "uld";		//	'Dotted'
			dictionary[UnderlineType.DASHED]			= "uldash";		//	'Dashed'
			dictionary[UnderlineType.DASHDOTTED]		= "uldashd";	//	'DashDotted'
			dictionary[UnderlineType.DASHDOTDOTTED]		= "uldashdd";	//	DashDotDotted'
			dictionary[UnderlineType.DOUBLE]			= "uldb";		//	'Double'
			dictionary[UnderlineType.HEAVYWAVE]			= "ulhwave";	//	'Heavy Wave'
			dictionary[UnderlineType.LONGDASHED]		= "ulldash";	//	'Long Dash'
			dictionary[UnderlineType.THICK]				= "ulth";		//	'Thick'
			dictionary[UnderlineType.THICKDOTTED]		= "ulthd";		//	'Thick Dotted'
			dictionary[UnderlineType.THICKDASHED]		= "ulthdash";	//	'Thick Dashed'
			dictionary[UnderlineType.THICKDASHDOTTED]	= "ulthdashd";	//	'Thick Dashed Dotted'
			dictionary[UnderlineType.THICKDASHDOTDOTTED] = "ulthdashdd";//	'Thick Dashed Dotted Dotted'
			dictionary[UnderlineType.THICKLONGDASHED]	= "ulthldash";	//	'Thick Long Dashed'
			dictionary[UnderlineType.DOUBLEWAVE]		= "ululdbwave";	//	'Double Wave'
			dictionary[UnderlineType.WORD]				= "ulw";		//	'Word'
			dictionary[UnderlineType.WAVE]				= "ulwave";		//	'Wave'
			return new ReadOnlyDictionary<UnderlineType, string>(dictionary);
			}

	//	Paragraph settings of the previous and of the current paragraph.
	private ParagraphParamsInfo prevParagraphParams;
	/// <summary>
	/// ParagraphStart compares these against prevParagraphParams and writes only the differences.
	/// </summary>
	private ParagraphParamsInfo paragraphParams;
	private bool paragraphStarted;

	// Handles lists, tracking whether we are inside a list and what the list type is.
	private bool inList;
	private ListType listType;

	/// <summary>
	/// The number of the next list item; VisitList sets it to startNumberingAt when it picks a new
	/// style, and LeaveListItem raises it.
	/// </summary>
	private int listItemCounter;

	/// <summary>
	/// LeaveList sets these three fields together, and VisitList reads all of them to decide
	/// whether to continue a list.
	/// </summary>
	private bool wasList;
	private ListType prevListType;
	private int prevListStyleIndex;

		//	Tables	---- Header Table Notes ----
		//
		//	When writing a table row:
		//	\trowd		-- Start the row definition.
		//	\irow<n> \irowband<n>	-- index of the row.
		//	\trgaph<n>	-- half the gap between cells.
		//	\lastrow	-- for the last row of the table.
		//	cell borders and \cellx<n> for each cell, n is the right boundary of the cell.
		//	\row		-- End the row
		private bool inTable;
		private bool inCell;
		/// <summary>
		/// ParagraphEnd sets this inside a cell; it is cleared when the \par is written or when
		/// LeaveCell ends the cell.
		/// </summary>
		private bool cellParPending;

		private int tableRows;
		/// <summary>
		/// This zero-based index is written as \irow and \irowband, and it is compared with
		/// tableRows to find the last row.
		/// </summary>
		private int currentRow;
		private readonly List<int> widthOfcells;

    }

}
