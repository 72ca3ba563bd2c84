/*
 * Round-trips a chapter through RTF. RtfWritingVisitor receives a fixed sequence of ChapterVisitor
 * calls and produces RTF text. RtfParser reads that text back as Windows-1252 bytes and replays it
 * into RecordingVisitor. The test compares the recorded calls with the sequence that was written.
 * Text and Paragraph send one fragment, or one single-fragment paragraph, to any visitor.
 */
using System.Collections.Generic;
using System.IO;
using System.Text;
using Privelia.Rtf;
using Xunit;

public class RtfTests
{
	// Records the parser's calls as short strings: V/L for Visit/Leave, texts with their formatting.
	private sealed class RecordingVisitor : ChapterVisitor
	{
		/// <summary>
		/// One entry per call in arrival order; the test joins them with '|', so any dropped,
		/// reordered or extra call changes the string.
		/// </summary>
		public readonly List<string> Calls = new List<string>();
		public void VisitList(ListType type, int startNumberingAt) { Calls.Add("list " + type); }
		public void LeaveList() { Calls.Add("/list"); }
		public void VisitListItem() { Calls.Add("item"); }
		public void LeaveListItem() { Calls.Add("/item"); }
		public void AddPageBreak() { Calls.Add("pagebreak"); }
		/// <summary>
		/// Records no sizes, so the table's shape is checked only through its row and cell entries.
		/// </summary>
		public void VisitTable(bool verticalExport, int row, int columns) { Calls.Add("table"); }
		public void LeaveTable() { Calls.Add("/table"); }
		public void VisitRow() { Calls.Add("row"); }
		public void LeaveRow() { Calls.Add("/row"); }
		public void VisitCell(int? cellWidthTwips) { Calls.Add("cell"); }
		public void LeaveCell() { Calls.Add("/cell"); }
		public void VisitParagraph(int textIndent, int marginLeft, Alignment alignment) { Calls.Add("p"); }
		public void LeaveParagraph() { Calls.Add("/p"); }
		public void AddTextFragment(string text, string fontFamily, float fontSize, string fontForeground, string fontBackground,
			bool bold, bool italic, UnderlineType underline, bool subscript, bool superscript, bool strike)
		{
			// Only bold, italic and underline are recorded, so font, size, colours,
			// sub/superscript and strike are not compared; an italic fragment "x" is recorded as
			// "x i".
			Calls.Add(text + (bold ? " b" : "") + (italic ? " i" : "") + (underline != UnderlineType.NONE ? " u" : ""));
		}
		public void AddLineBreak() { Calls.Add("br"); }
		public void AddNonBreakingSpace() { Calls.Add("nbsp"); }
		public void AddURI(string text, string href, string fontFamily, float fontSize, string fontForeground, string fontBackground,
			bool bold, bool italic, UnderlineType underline, bool subscript, bool superscript, bool strike) { Calls.Add("uri " + text); }
		public void AddImage(byte[] pictureBuffer, RtfPictureProperties pictureProperties) { Calls.Add("image"); }
	}

	private static void Text(ChapterVisitor v, string text, bool bold = false, bool italic = false, UnderlineType underline = UnderlineType.NONE)
	{
		// Every fragment uses Arial size 20, black on white, with subscript, superscript and
		// strike off.
		v.AddTextFragment(text, "Arial", 20, "000000", "FFFFFF", bold, italic, underline, false, false, false);
	}

	private static void Paragraph(ChapterVisitor v, string text)
	{
		v.VisitParagraph(0, 0, Alignment.LEFT);
		Text(v, text);
		v.LeaveParagraph();
	}

	[Fact]
	public void WrittenRtfParsesBackWithParagraphsFormattingListAndTable()
	{
		string rtf;
		using (RtfWritingVisitor writer = new RtfWritingVisitor())
		{
			writer.VisitParagraph(0, 0, Alignment.LEFT);
			Text(writer, "plain");
			Text(writer, "bold", bold: true);
			writer.LeaveParagraph();
			writer.VisitParagraph(0, 0, Alignment.LEFT);
			Text(writer, "italic", italic: true);
			Text(writer, "under", underline: UnderlineType.CONTINUOUS);
			writer.LeaveParagraph();
			// A bullet list numbered from 1, holding one item with one paragraph.
			writer.VisitList(ListType.BULLET, 1);
			writer.VisitListItem();
			Paragraph(writer, "point");
			writer.LeaveListItem();
			writer.LeaveList();
			// A table right after a list: the paragraph reset that ends the list must not end the table.
			writer.VisitTable(false, 2, 2);
			for (int row = 0; row < 2; row++)
			{
				writer.VisitRow();
				for (int column = 0; column < 2; column++)
				{
					writer.VisitCell(2000);
					Paragraph(writer, "c" + row + column);
					writer.LeaveCell();
				}
				writer.LeaveRow();
			}
			writer.LeaveTable();
			Paragraph(writer, "after");
			// Rtf is read while the writer is still open, before Dispose runs.
			rtf = writer.Rtf;
		}

		RecordingVisitor parsed = new RecordingVisitor();
		// The RTF string is turned into code page 1252 bytes because the parser takes a stream.
		new RtfParser().Parse(new MemoryStream(Encoding.GetEncoding(1252).GetBytes(rtf)), parsed);

		// For the table, each of the 2 rows gives row, two cell/p/text//p//cell groups and /row,
		// all between table and /table; "after" then follows as its own paragraph outside the
		// table.
		Assert.Equal(
			"p|plain|bold b|/p|p|italic i|under u|/p|list BULLET|item|p|point|/p|/item|/list|" +
			"table|row|cell|p|c00|/p|/cell|cell|p|c01|/p|/cell|/row|row|cell|p|c10|/p|/cell|cell|p|c11|/p|/cell|/row|/table|" +
			"p|after|/p",
			string.Join("|", parsed.Calls));
	}
}
