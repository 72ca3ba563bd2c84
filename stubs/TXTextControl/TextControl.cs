// Stand-in for TX Text Control (TXTextControl.TextControl), written for this project: a
// RichTextBox with the text control's members the editors call. Images are only put in, so
// ImageDeleted, ImageMoved and ImageSized are never raised. Load and Save take the text as
// a string, in RTF or plain text. Pages are counted by lines: a page holds as many lines of the
// control's font as fit between the top and bottom page margins.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace TXTextControl
{
	public class TextControl : RichTextBox
	{
		private BorderStyle borderStyle = BorderStyle.FixedSingle;
		private EditMode editMode = EditMode.Edit;
		private int lastInputPosition = -1;
		private double twipsPerPixel;
		internal readonly HashSet<int> bulleted = new HashSet<int>();
		internal readonly HashSet<int> numbered = new HashSet<int>();
		internal readonly HashSet<int> pageBreaks = new HashSet<int>();
		internal NumberFormat numberFormat = NumberFormat.ArabicNumbers;
		internal char charAfterNumber = '.';
		internal bool restartNumbering;
		internal int firstNumber = 1;

		public TextControl()
		{
			PageMargins = new PageMargins();
			PageSize = new Size(794, 1123);
			AllowUndo = true;
			Selection = new Selection(this);
			Tables = new TableCollection(this);
			TextFields = new TextFieldCollection(this);
			Images = new ImageCollection(this);
			Lines = new LineCollection(this);
		}

		public event EventHandler Changed;
		public event ImageEventHandler ImageCreated;
		public event ImageEventHandler ImageDeleted;
		public event ImageEventHandler ImageMoved;
		public event ImageEventHandler ImageSized;
		public event EventHandler InputPositionChanged;
		public event TextFieldEventHandler TextFieldDoubleClicked;

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Selection Selection { get; }

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public TableCollection Tables { get; }

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public TextFieldCollection TextFields { get; }

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ImageCollection Images { get; }

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public new LineCollection Lines { get; }

		/// <summary>The list format at the selection (as Selection.ListFormat).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ListFormat ListFormat => Selection.ListFormat;

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public PageMargins PageMargins { get; }

		/// <summary>Size of a page in pixels.</summary>
		public Size PageSize { get; set; }

		public ViewMode ViewMode { get; set; }

		/// <summary>Whether paragraph and tab marks are to be shown.</summary>
		public bool ControlChars { get; set; }

		/// <summary>False forgets each change as it is made, so there is nothing to undo.</summary>
		public bool AllowUndo { get; set; }

		public RulerBar RulerBar { get; set; }

		/// <summary>The button bar that formats this control's text while it has the focus.</summary>
		public ButtonBar ButtonBar { get; set; }

		public new BorderStyle BorderStyle
		{
			get { return borderStyle; }
			set
			{
				borderStyle = value;
				base.BorderStyle = value == BorderStyle.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
			}
		}

		/// <summary>Edit lets the text be changed; ReadAndSelect and ReadOnly do not.</summary>
		public EditMode EditMode
		{
			get { return editMode; }
			set
			{
				editMode = value;
				ReadOnly = value != EditMode.Edit;
			}
		}

		/// <summary>Back colour of the selected text.</summary>
		public Color TextBackColor
		{
			get { return SelectionBackColor; }
			set { SelectionBackColor = value; }
		}

		public new bool CanPaste =>
			!ReadOnly && (Clipboard.ContainsText() || Clipboard.ContainsImage() || Clipboard.ContainsData(DataFormats.Rtf));

		public bool CanCopy => SelectionLength > 0;

		internal double TwipsPerPixel
		{
			get
			{
				if (twipsPerPixel == 0)
					using (Graphics g = CreateGraphics())
						twipsPerPixel = 1440.0 / g.DpiY;
				return twipsPerPixel;
			}
		}

		private int LinesPerPage =>
			Math.Max(1, (PageSize.Height - PageMargins.Top - PageMargins.Bottom) / Math.Max(1, Font.Height));

		public int Pages => GetLineFromCharIndex(TextLength) / LinesPerPage + 1;

		/// <summary>Where the caret is; setting it moves the caret there.</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public InputPosition InputPosition
		{
			get
			{
				int position = SelectionStart;
				int line = GetLineFromCharIndex(position);
				InputPosition result = new InputPosition(line / LinesPerPage + 1, line % LinesPerPage + 1, position - GetFirstCharIndexFromLine(line));
				result.textPosition = position;
				return result;
			}
			set
			{
				int position = value.textPosition;
				if (position < 0)
				{
					int line = Math.Max(0, value.page - 1) * LinesPerPage + Math.Max(1, value.line) - 1;
					int first = GetFirstCharIndexFromLine(line);
					position = first < 0 ? TextLength : first + value.column;
				}
				Select(Math.Max(0, Math.Min(position, TextLength)), 0);
			}
		}

		/// <summary>Writes the text into Text, as RTF or plain text.</summary>
		public void Save(out string Text, StringStreamType StringStreamType)
		{
			Text = StringStreamType == StringStreamType.RichTextFormat ? Rtf : base.Text;
		}

		/// <summary>Replaces the text with Text, given as RTF or plain text.</summary>
		public void Load(string Text, StringStreamType StringStreamType)
		{
			ResetContents();
			if (StringStreamType == StringStreamType.RichTextFormat && !string.IsNullOrEmpty(Text))
				Rtf = Text;
			else
				base.Text = Text ?? "";
		}

		/// <summary>Empties the control: text, tables, fields and paragraph marks.</summary>
		public void ResetContents()
		{
			Clear();
			Tables.Clear();
			TextFields.Clear();
			bulleted.Clear();
			numbered.Clear();
			pageBreaks.Clear();
		}

		public void FontDialog()
		{
			using (FontDialog dialog = new FontDialog())
			{
				dialog.ShowColor = true;
				dialog.Font = SelectionFont ?? Font;
				dialog.Color = SelectionColor;
				if (dialog.ShowDialog(this) == DialogResult.OK)
				{
					SelectionFont = dialog.Font;
					SelectionColor = dialog.Color;
				}
			}
		}

		public void ParagraphFormatDialog() => PropertyDialog("Afsnit", Selection.ParagraphFormat);

		public void FormattingStylesDialog() => PropertyDialog("Punktopstilling", Selection.ListFormat);

		public void TableFormatDialog()
		{
			Table table = Tables.GetItem();
			if (table != null)
				PropertyDialog("Tabel", table);
		}

		/// <summary>A dialog that edits the object's properties, which act on the text at once.</summary>
		private void PropertyDialog(string title, object settings)
		{
			using (Form dialog = new Form())
			using (PropertyGrid grid = new PropertyGrid())
			{
				dialog.Text = title;
				dialog.StartPosition = FormStartPosition.CenterParent;
				dialog.ShowInTaskbar = false;
				grid.Dock = DockStyle.Fill;
				grid.ToolbarVisible = false;
				grid.SelectedObject = settings;
				dialog.Controls.Add(grid);
				dialog.ShowDialog(this);
			}
		}

		/// <summary>The paragraph (from 0) the character at position is in.</summary>
		internal int ParagraphAt(int position)
		{
			string text = Text;
			int count = 0;
			for (int i = 0; i < Math.Min(position, text.Length); i++)
				if (text[i] == '\n')
					count++;
			return count;
		}

		/// <summary>Adds the selection's paragraphs to marks, or takes them out.</summary>
		internal void MarkParagraphs(HashSet<int> marks, bool on)
		{
			int last = ParagraphAt(SelectionStart + SelectionLength);
			for (int p = ParagraphAt(SelectionStart); p <= last; p++)
				if (on)
					marks.Add(p);
				else
					marks.Remove(p);
		}

		internal void RaiseImageCreated(Image image) => ImageCreated?.Invoke(this, new ImageEventArgs(image));

		protected override void OnTextChanged(EventArgs e)
		{
			base.OnTextChanged(e);
			if (!AllowUndo)
				ClearUndo();
			Changed?.Invoke(this, e);
		}

		protected override void OnSelectionChanged(EventArgs e)
		{
			base.OnSelectionChanged(e);
			if (SelectionStart != lastInputPosition)
			{
				lastInputPosition = SelectionStart;
				InputPositionChanged?.Invoke(this, e);
			}
		}

		protected override void OnEnter(EventArgs e)
		{
			if (ButtonBar != null)
				ButtonBar.Target = this;
			base.OnEnter(e);
		}

		protected override void OnMouseDoubleClick(MouseEventArgs e)
		{
			base.OnMouseDoubleClick(e);
			TextField field = TextFields.At(GetCharIndexFromPosition(e.Location));
			if (field != null && field.DoubleClickEvent)
				TextFieldDoubleClicked?.Invoke(this, new TextFieldEventArgs(field));
		}
	}
}
