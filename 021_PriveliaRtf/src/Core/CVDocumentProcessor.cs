/*
 * Adapts RTF parser callbacks to ChapterVisitor calls, and maps paragraph alignment and list
 * numbering formats onto the visitor's enums. Consecutive text runs are held in a TextBuilder and
 * sent as one fragment for as long as their character formatting stays the same. That formatting
 * is captured from the document state when the buffer starts. Pending text is flushed before line
 * breaks, non-breaking spaces, links, pictures and page breaks, and when a paragraph ends, so
 * fragments reach the visitor in document order. Table and list callbacks go straight to the
 * visitor without flushing.
 */
using System;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core
{
	internal sealed class CVDocumentProcessor : IRtfDocumentProcessor
	{
		private readonly ChapterVisitor cv;
		private readonly TextBuilder textBuilder;
		/// <summary>
		/// Formatting shared by all text now in textBuilder. It only has meaning while the buffer
		/// is non-empty, and AddTextFragment reads it at flush time.
		/// </summary>
		private CVCharFormattingInfo formatting;

		public CVDocumentProcessor(ChapterVisitor visitor)
		{
			this.cv = visitor;
			this.textBuilder = new TextBuilder();
		}

		#region Implement IRtfDocumentProcessor
		public void OnVisitTextBlock(IRtfDocumentState state)
		{
			Alignment align;
			// Any alignment not listed here, Left included, maps to LEFT.
			switch (state.ParagraphAlignment)
			{
				case ParagraphAlignmentType.Center:
					align = Alignment.CENTER;
					break;
				case ParagraphAlignmentType.Right:
					align = Alignment.RIGHT;
					break;
				case ParagraphAlignmentType.Justify:
					align = Alignment.JUSTIFY;
					break;
				default:
					align = Alignment.LEFT;
					break;
			}
			this.cv.VisitParagraph(state.ParagraphTextIndent, state.ParagraphMarginLeft, align);
		}

		public void OnLeaveTextBlock(IRtfDocumentState state)
		{
			FlushText();
			this.cv.LeaveParagraph();
		}

		public void OnTextHandler(IRtfDocumentState state, string text)
		{
			// Example: "Hello " in bold, then "world" in italic. The first call records bold. The
			// second call sees different formatting, flushes "Hello " as a bold fragment and
			// starts a new run with italic. Runs with the same formatting are simply concatenated.
			if (textBuilder.IsEmpty)
			{
				formatting = new CVCharFormattingInfo(state);
			}
			else
			{
				var hotFormatting = new CVCharFormattingInfo(state);
				if (!formatting.Equals(hotFormatting))
				{
					FlushText();
					formatting = hotFormatting;
				}
			}
			textBuilder.Append(text);
		}

		public void OnAddLineBreak(IRtfDocumentState state)
		{
			FlushText();

			this.cv.AddLineBreak();
		}

		public void OnAddNonBreakingSpace(IRtfDocumentState state)
		{
			FlushText();

			this.cv.AddNonBreakingSpace();
		}

		public void OnAddURI(IRtfDocumentState state, CVCharFormattingInfo uriFormatting, string text, string href)
		{
			// Buffered text comes before the link, so it is sent first. The link is written with
			// the formatting passed in by the caller, not with the buffered formatting.
			FlushText();

			this.cv.AddURI(
				text,
				href,
				uriFormatting.FontName,
				uriFormatting.FontSize,
				uriFormatting.ForegroundColor,
				uriFormatting.BackgroundColor,
				uriFormatting.Bold,
				uriFormatting.Italic,
				uriFormatting.Underline,
				uriFormatting.Subscript,
				uriFormatting.Superscript,
				uriFormatting.Strike);
		}

		public void VisitTable(IRtfDocumentState state, bool verticalExport, int rows, int columns)
		{
			this.cv.VisitTable(verticalExport, rows, columns);
		}

		public void LeaveTable(IRtfDocumentState state)
		{
			this.cv.LeaveTable();
		}

		public void VisitRow(IRtfDocumentState state)
		{
			this.cv.VisitRow();
		}

		public void LeaveRow(IRtfDocumentState state)
		{
			this.cv.LeaveRow();
		}

		public void VisitCell(IRtfDocumentState state, int? cellWidthTwips)
		{
			this.cv.VisitCell(cellWidthTwips);
		}

		public void LeaveCell(IRtfDocumentState state)
		{
			this.cv.LeaveCell();
		}

		public void OnVisitList(RtfListNumberingFormat? numberingFormat, int startNumberingAt)
		{
			ListType listType;

			// A null format falls to default, as do all numeric styles, so only bullets and both
			// letter cases produce a different list type.
			switch(numberingFormat)
			{
				case RtfListNumberingFormat.Bullet:
					listType = ListType.BULLET;
					break;
				case RtfListNumberingFormat.UppercaseLetter:
				case RtfListNumberingFormat.LowercaseLetter:
					listType = ListType.LETTER;
					break;
				default:
					listType = ListType.NUMBERS;
					break;
			}

			this.cv.VisitList(listType, startNumberingAt);
		}

		public void OnVisitListItem(IRtfDocumentState state)
		{
			this.cv.VisitListItem();
		}

		public void OnLeaveListItem(IRtfDocumentState state)
		{
			this.cv.LeaveListItem();
		}

		public void OnLeaveList(IRtfDocumentState state)
		{
			this.cv.LeaveList();
		}

		public void OnAddPicture(IRtfDocumentState state, byte[] pictureBuffer, RtfPictureProperties pictureProperties)
		{
			FlushText();

			this.cv.AddImage(pictureBuffer, pictureProperties);
		}

		public void OnAddPageBreak(IRtfDocumentState state)
		{
			FlushText();

			this.cv.AddPageBreak();
		}
		#endregion

		#region Helper Methods
		/// <summary>
		/// Resetting after the send stops a later flush from repeating the text. An empty buffer
		/// sends nothing, so calling this twice in a row is harmless.
		/// </summary>
		private void FlushText()
		{
			if (!textBuilder.IsEmpty)
			{
				AddTextFragment(textBuilder.ToString());
				textBuilder.Reset();
			}
		}

		private void AddTextFragment(string text)
		{
			cv.AddTextFragment(text, formatting.FontName, formatting.FontSize, formatting.ForegroundColor, formatting.BackgroundColor, formatting.Bold, formatting.Italic, formatting.Underline, formatting.Subscript, formatting.Superscript, formatting.Strike);
		}
		#endregion
	}
}
