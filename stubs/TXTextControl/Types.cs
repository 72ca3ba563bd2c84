// Stand-in for TX Text Control (TXTextControl), written for this project: the enumerations,
// event arguments and small value classes the editors use. Values the callers compare with
// numbers (list types 2 and 4, number formats 3 and 4, underline 20992 for "none") are those.
using System;

namespace TXTextControl
{
	public enum BorderStyle { None, FixedSingle }

	public enum EditMode { Edit, ReadAndSelect, ReadOnly }

	public enum ViewMode { PageView }

	public enum StringStreamType { RichTextFormat, PlainText }

	public enum HorizontalAlignment { Left, Center, Right, Justify }

	public enum ListType { None = 0, Bulleted = 2, Numbered = 4 }

	public enum NumberFormat { ArabicNumbers = 3, Numeric = 3 }

	public enum FontUnderlineStyle { Single = 1, None = 20992 }

	public enum TableAddPosition { Before, After }

	public enum ImageSaveMode { Auto }

	public enum RulerBarScaleUnit { Millimeter }

	public delegate void ImageEventHandler(object sender, ImageEventArgs e);

	public delegate void TextFieldEventHandler(object sender, TextFieldEventArgs e);

	public class ImageEventArgs : EventArgs
	{
		public ImageEventArgs(Image image) { Image = image; }
		public Image Image { get; }
	}

	public class TextFieldEventArgs : EventArgs
	{
		public TextFieldEventArgs(TextField textField) { TextField = textField; }
		public TextField TextField { get; }
	}

	/// <summary>Page margins, in pixels.</summary>
	public class PageMargins
	{
		public int Left { get; set; }
		public int Right { get; set; }
		public int Top { get; set; }
		public int Bottom { get; set; }
	}

	/// <summary>
	/// A place in the text: a page (from 1), a line of that page (from 1; 0 counts as 1), a
	/// column (from 0), or the character position from the start of the text.
	/// </summary>
	public class InputPosition
	{
		internal int page, line, column, textPosition = -1;

		public InputPosition(int page, int line, int column)
		{
			this.page = page;
			this.line = line;
			this.column = column;
		}

		public InputPosition(int textPosition)
		{
			this.textPosition = textPosition;
		}

		public int Page => page;
		public int Line => line;
		public int Column => column;
		public int TextPosition => textPosition;
	}

	/// <summary>One line of the text as shown.</summary>
	public class Line
	{
		internal Line(string text) { Text = text; }
		public string Text { get; }
	}

	public class LineCollection
	{
		private readonly TextControl owner;
		internal LineCollection(TextControl owner) { this.owner = owner; }

		/// <summary>The line holding the character at TextPosition.</summary>
		public Line GetItem(int TextPosition)
		{
			int line = owner.GetLineFromCharIndex(TextPosition);
			int start = owner.GetFirstCharIndexFromLine(line);
			int next = owner.GetFirstCharIndexFromLine(line + 1);
			string all = owner.Text;
			int end = Math.Min(next < 0 ? all.Length : next, all.Length);
			string text = start < end ? all.Substring(start, end - start) : "";
			return new Line(text.TrimEnd('\r', '\n'));
		}
	}
}
