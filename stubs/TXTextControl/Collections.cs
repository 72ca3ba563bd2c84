// Stand-in for TX Text Control (TXTextControl), written for this project: tables, text fields and
// images in the text. The RichTextBox holds them as text: a table is a block of lines, one a
// row, with its cells parted by tabs; a text field is its text. Each one remembers where it
// starts and is looked for again, nearest that place, when the text around it has changed; one
// whose text is gone is dropped.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text;

namespace TXTextControl
{
	public class Table
	{
		private readonly TextControl owner;
		internal int start, rows, columns;

		internal Table(TextControl owner, int start, int rows, int columns)
		{
			this.owner = owner;
			this.start = start;
			this.rows = rows;
			this.columns = columns;
		}

		public TableRowCollection Rows => new TableRowCollection(this);

		public TableColumnCollection Columns => new TableColumnCollection(this);

		/// <summary>Selects the whole table.</summary>
		public void Select()
		{
			if (Locate())
				owner.Select(start, End - start);
		}

		/// <summary>Where the last row's text ends (found by Locate).</summary>
		internal int End { get; private set; }

		/// <summary>Whether the rows start at at: rows lines with columns - 1 tabs each.</summary>
		private bool Fits(string text, int at)
		{
			if (at > 0 && text[at - 1] != '\n')
				return false;
			int pos = at;
			for (int r = 0; r < rows; r++)
			{
				if (pos > text.Length)
					return false;
				int eol = text.IndexOf('\n', pos);
				int lineEnd = eol < 0 ? text.Length : eol;
				if (text.Substring(pos, lineEnd - pos).TrimEnd('\r').Count(c => c == '\t') != columns - 1)
					return false;
				End = lineEnd > pos && text[lineEnd - 1] == '\r' ? lineEnd - 1 : lineEnd;
				pos = lineEnd + 1;
			}
			return true;
		}

		/// <summary>Finds the table in the text, at its start or the nearest line start that fits.</summary>
		internal bool Locate()
		{
			string text = owner.Text;
			if (start <= text.Length && Fits(text, start))
				return true;
			int best = -1;
			for (int at = 0; at <= text.Length; at = text.IndexOf('\n', at) + 1)
			{
				if (Fits(text, at) && (best < 0 || Math.Abs(at - start) < Math.Abs(best - start)))
					best = at;
				if (text.IndexOf('\n', at) < 0)
					break;
			}
			if (best < 0)
				return false;
			start = best;
			Fits(text, best);
			return true;
		}

		internal bool Contains(int position) => position >= start && position <= End;

		internal List<List<string>> Cells()
		{
			return owner.Text.Substring(start, End - start).Replace("\r", "").Split('\n')
				.Select(row => row.Split('\t').ToList()).ToList();
		}

		/// <summary>The row and column of the caret, from 0.</summary>
		internal void CaretCell(out int row, out int column)
		{
			string before = owner.Text.Substring(start, Math.Max(0, Math.Min(owner.SelectionStart, End) - start)).Replace("\r", "");
			int lineStart = before.LastIndexOf('\n') + 1;
			row = before.Count(c => c == '\n');
			column = before.Substring(lineStart).Count(c => c == '\t');
		}

		/// <summary>Writes the cells over the table's text, leaving the caret where it was.</summary>
		internal void Write(List<List<string>> cells)
		{
			int caret = owner.SelectionStart;
			owner.Select(start, End - start);
			owner.SelectedText = string.Join("\n", cells.Select(row => string.Join("\t", row)));
			rows = cells.Count;
			columns = cells.Count > 0 ? cells[0].Count : 0;
			Locate();
			owner.Select(Math.Min(caret, End), 0);
		}
	}

	public class TableRowCollection
	{
		private readonly Table table;
		internal TableRowCollection(Table table) { this.table = table; }

		public bool CanAdd => table.Locate();

		public bool CanRemove => table.Locate() && table.rows > 1;

		/// <summary>Adds Count empty rows before or after the caret's row.</summary>
		public bool Add(TableAddPosition Position, int Count)
		{
			if (!table.Locate())
				return false;
			table.CaretCell(out int row, out int column);
			List<List<string>> cells = table.Cells();
			for (int i = 0; i < Count; i++)
				cells.Insert(Position == TableAddPosition.After ? row + 1 : row, Enumerable.Repeat("", table.columns).ToList());
			table.Write(cells);
			return true;
		}

		/// <summary>Removes the caret's row.</summary>
		public bool Remove()
		{
			if (!CanRemove)
				return false;
			table.CaretCell(out int row, out int column);
			List<List<string>> cells = table.Cells();
			cells.RemoveAt(row);
			table.Write(cells);
			return true;
		}
	}

	public class TableColumnCollection
	{
		private readonly Table table;
		internal TableColumnCollection(Table table) { this.table = table; }

		public bool CanAdd => table.Locate();

		public bool CanRemove => table.Locate() && table.columns > 1;

		/// <summary>Adds an empty column before or after the caret's column.</summary>
		public bool Add(TableAddPosition Position)
		{
			if (!table.Locate())
				return false;
			table.CaretCell(out int row, out int column);
			List<List<string>> cells = table.Cells();
			foreach (List<string> r in cells)
				r.Insert(Position == TableAddPosition.After ? column + 1 : column, "");
			table.Write(cells);
			return true;
		}

		/// <summary>Removes the caret's column.</summary>
		public bool Remove()
		{
			if (!CanRemove)
				return false;
			table.CaretCell(out int row, out int column);
			List<List<string>> cells = table.Cells();
			foreach (List<string> r in cells)
				r.RemoveAt(column);
			table.Write(cells);
			return true;
		}
	}

	public class TableCollection
	{
		private readonly TextControl owner;
		private readonly List<Table> tables = new List<Table>();
		internal TableCollection(TextControl owner) { this.owner = owner; }

		internal void Clear() => tables.Clear();

		private IEnumerable<Table> Found()
		{
			tables.RemoveAll(t => !t.Locate());
			return tables;
		}

		public int Count => Found().Count();

		/// <summary>A new table can go at the caret when the caret is in no table.</summary>
		public bool CanAdd => !owner.ReadOnly && GetItem() == null;

		/// <summary>The table the caret is in, or Nothing.</summary>
		public Table GetItem()
		{
			return Found().FirstOrDefault(t => t.Contains(owner.SelectionStart));
		}

		/// <summary>Inserts an empty table of Rows x Columns on lines of its own at the caret.</summary>
		public bool Add(int Rows, int Columns)
		{
			if (Rows < 1 || Columns < 1 || !CanAdd)
				return false;
			string text = owner.Text;
			int at = owner.SelectionStart;
			string block = string.Join("\n", Enumerable.Repeat(new string('\t', Columns - 1), Rows));
			bool lineStart = at == 0 || text[at - 1] == '\n';
			owner.SelectionLength = 0;
			owner.SelectedText = (lineStart ? "" : "\n") + block + "\n";
			Table table = new Table(owner, lineStart ? at : at + 1, Rows, Columns);
			tables.Add(table);
			table.Locate();
			owner.Select(table.start, 0);
			return true;
		}

		/// <summary>Removes the table the caret is in, with its line break.</summary>
		public bool Remove()
		{
			Table table = GetItem();
			if (table == null)
				return false;
			string text = owner.Text;
			int end = table.End < text.Length && text[table.End] == '\n' ? table.End + 1 : table.End;
			owner.Select(table.start, end - table.start);
			owner.SelectedText = "";
			tables.Remove(table);
			return true;
		}
	}

	public class TextField
	{
		internal int start = -1;

		public TextField(string text)
		{
			Text = text;
			Editable = true;
		}

		public string Text { get; }

		/// <summary>False protects the field's text from typing.</summary>
		public bool Editable { get; set; }

		/// <summary>True raises TextFieldDoubleClicked when the field is double-clicked.</summary>
		public bool DoubleClickEvent { get; set; }

		internal int End => start + Text.Length;

		internal bool Locate(string text)
		{
			if (start >= 0 && start + Text.Length <= text.Length && string.CompareOrdinal(text, start, Text, 0, Text.Length) == 0)
				return true;
			int best = -1;
			for (int at = text.IndexOf(Text, StringComparison.Ordinal); at >= 0; at = text.IndexOf(Text, at + 1, StringComparison.Ordinal))
				if (best < 0 || Math.Abs(at - start) < Math.Abs(best - start))
					best = at;
			start = best;
			return best >= 0;
		}
	}

	public class TextFieldCollection
	{
		private readonly TextControl owner;
		private readonly List<TextField> fields = new List<TextField>();
		internal TextFieldCollection(TextControl owner) { this.owner = owner; }

		internal void Clear() => fields.Clear();

		/// <summary>The field at the given place, or Nothing.</summary>
		internal TextField At(int position)
		{
			string text = owner.Text;
			fields.RemoveAll(f => !f.Locate(text));
			return fields.FirstOrDefault(f => position >= f.start && position <= f.End);
		}

		/// <summary>The field at the caret, or Nothing.</summary>
		public TextField GetItem() => At(owner.SelectionStart);

		/// <summary>Inserts the field's text at the caret.</summary>
		public bool Add(TextField TextField)
		{
			int at = owner.SelectionStart;
			owner.SelectionLength = 0;
			owner.SelectedText = TextField.Text;
			TextField.start = at;
			if (!TextField.Editable)
			{
				owner.Select(at, TextField.Text.Length);
				owner.SelectionProtected = true;
			}
			owner.Select(at + TextField.Text.Length, 0);
			fields.Add(TextField);
			return true;
		}

		/// <summary>Removes the field and its text.</summary>
		public bool Remove(TextField TextField)
		{
			bool found = fields.Remove(TextField) && TextField.Locate(owner.Text);
			if (found)
			{
				owner.Select(TextField.start, TextField.Text.Length);
				owner.SelectionProtected = false;
				owner.SelectedText = "";
			}
			return found;
		}
	}

	/// <summary>An image from a file, put into the text as a PNG picture.</summary>
	public class Image
	{
		private readonly string fileName;

		public Image(string fileName, int filterIndex)
		{
			this.fileName = fileName;
			ExportFilterIndex = filterIndex;
		}

		public ImageSaveMode SaveMode { get; set; }

		public int ExportFilterIndex { get; set; }

		/// <summary>The image as an RTF picture, its size given in twips at twipsPerPixel.</summary>
		internal string ToRtf(double twipsPerPixel)
		{
			using (System.Drawing.Image picture = System.Drawing.Image.FromFile(fileName))
			using (MemoryStream png = new MemoryStream())
			{
				picture.Save(png, ImageFormat.Png);
				StringBuilder rtf = new StringBuilder();
				rtf.Append(@"{\rtf1{\pict\pngblip\picw").Append(picture.Width).Append(@"\pich").Append(picture.Height)
					.Append(@"\picwgoal").Append((int)(picture.Width * twipsPerPixel))
					.Append(@"\pichgoal").Append((int)(picture.Height * twipsPerPixel)).Append(' ');
				foreach (byte b in png.ToArray())
					rtf.Append(b.ToString("x2"));
				return rtf.Append("}}").ToString();
			}
		}
	}

	public class ImageCollection
	{
		private readonly TextControl owner;
		internal ImageCollection(TextControl owner) { this.owner = owner; }

		/// <summary>The file dialog filter of the image files Add takes.</summary>
		public string ImportFilters =>
			"PNG (*.png)|*.png|JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|Bitmap (*.bmp)|*.bmp|GIF (*.gif)|*.gif|TIFF (*.tif;*.tiff)|*.tif;*.tiff";

		/// <summary>Puts the image at TextPosition, or at the caret for -1.</summary>
		public bool Add(Image Image, int TextPosition)
		{
			if (TextPosition >= 0)
				owner.Select(TextPosition, 0);
			owner.SelectedRtf = Image.ToRtf(owner.TwipsPerPixel);
			owner.RaiseImageCreated(Image);
			return true;
		}
	}
}
