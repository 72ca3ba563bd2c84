// Stand-in for TX Text Control (TXTextControl), written for this project: the selection and its
// paragraph and list formats, read from and written to the RichTextBox under the text control.
// Font sizes and the baseline are in twips (20 per point), as the callers count them.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace TXTextControl
{
	public class Selection
	{
		private readonly TextControl owner;
		internal Selection(TextControl owner) { this.owner = owner; }

		public int Start
		{
			get { return owner.SelectionStart; }
			set { owner.SelectionStart = Math.Max(0, value); }
		}

		/// <summary>Characters selected; -1 selects to the end of the text.</summary>
		public int Length
		{
			get { return owner.SelectionLength; }
			set { owner.SelectionLength = value < 0 ? owner.TextLength - owner.SelectionStart : value; }
		}

		public string Text
		{
			get { return owner.SelectedText; }
			set { owner.SelectedText = value; }
		}

		private Font CurrentFont => owner.SelectionFont ?? owner.Font;

		private void SetStyle(FontStyle style, bool on)
		{
			Font f = CurrentFont;
			owner.SelectionFont = new Font(f, on ? f.Style | style : f.Style & ~style);
		}

		public bool Bold
		{
			get { return CurrentFont.Bold; }
			set { SetStyle(FontStyle.Bold, value); }
		}

		public bool Italic
		{
			get { return CurrentFont.Italic; }
			set { SetStyle(FontStyle.Italic, value); }
		}

		public bool Strikeout
		{
			get { return CurrentFont.Strikeout; }
			set { SetStyle(FontStyle.Strikeout, value); }
		}

		/// <summary>None takes the underline off; any other style underlines.</summary>
		public FontUnderlineStyle Underline
		{
			get { return CurrentFont.Underline ? FontUnderlineStyle.Single : FontUnderlineStyle.None; }
			set { SetStyle(FontStyle.Underline, value != FontUnderlineStyle.None); }
		}

		public Color ForeColor
		{
			get { return owner.SelectionColor; }
			set { owner.SelectionColor = value; }
		}

		public Color TextBackColor
		{
			get { return owner.SelectionBackColor; }
			set { owner.SelectionBackColor = value; }
		}

		public int FontSize
		{
			get { return (int)Math.Round(CurrentFont.SizeInPoints * 20); }
			set
			{
				Font f = CurrentFont;
				owner.SelectionFont = new Font(f.FontFamily, value / 20f, f.Style, GraphicsUnit.Point);
			}
		}

		public string FontName
		{
			get { return CurrentFont.Name; }
			set
			{
				Font f = CurrentFont;
				owner.SelectionFont = new Font(value, f.SizeInPoints, f.Style, GraphicsUnit.Point);
			}
		}

		/// <summary>Raise (positive) or lowering (negative) of the text, in twips.</summary>
		public int Baseline
		{
			get { return (int)Math.Round(owner.SelectionCharOffset * owner.TwipsPerPixel); }
			set { owner.SelectionCharOffset = (int)Math.Round(value / owner.TwipsPerPixel); }
		}

		public ParagraphFormat ParagraphFormat => new ParagraphFormat(owner);

		public ListFormat ListFormat => new ListFormat(owner);
	}

	/// <summary>The format of the paragraphs the selection touches.</summary>
	public class ParagraphFormat
	{
		private readonly TextControl owner;
		internal ParagraphFormat(TextControl owner) { this.owner = owner; }

		/// <summary>Justify is kept as left alignment: the RichTextBox has no justified text.</summary>
		public HorizontalAlignment Alignment
		{
			get
			{
				switch (owner.SelectionAlignment)
				{
					case System.Windows.Forms.HorizontalAlignment.Center: return HorizontalAlignment.Center;
					case System.Windows.Forms.HorizontalAlignment.Right: return HorizontalAlignment.Right;
					default: return HorizontalAlignment.Left;
				}
			}
			set
			{
				switch (value)
				{
					case HorizontalAlignment.Center: owner.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Center; break;
					case HorizontalAlignment.Right: owner.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Right; break;
					default: owner.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left; break;
				}
			}
		}

		/// <summary>Whether the paragraph starts a new page.</summary>
		public bool PageBreakBefore
		{
			get { return owner.pageBreaks.Contains(owner.ParagraphAt(owner.SelectionStart)); }
			set { owner.MarkParagraphs(owner.pageBreaks, value); }
		}
	}

	/// <summary>
	/// The list format of the paragraphs the selection touches. The control keeps which paragraphs
	/// are bulleted or numbered; both show the RichTextBox's bullet. The numbering style is one
	/// for the whole control.
	/// </summary>
	public class ListFormat
	{
		private readonly TextControl owner;
		internal ListFormat(TextControl owner) { this.owner = owner; }

		public ListType Type
		{
			get
			{
				int paragraph = owner.ParagraphAt(owner.SelectionStart);
				return owner.numbered.Contains(paragraph) ? ListType.Numbered
					: owner.bulleted.Contains(paragraph) ? ListType.Bulleted : ListType.None;
			}
			set
			{
				owner.SelectionBullet = value != ListType.None;
				owner.MarkParagraphs(owner.bulleted, value == ListType.Bulleted);
				owner.MarkParagraphs(owner.numbered, value == ListType.Numbered);
			}
		}

		public NumberFormat NumberFormat
		{
			get { return owner.numberFormat; }
			set { owner.numberFormat = value; }
		}

		public char CharAfterNumber
		{
			get { return owner.charAfterNumber; }
			set { owner.charAfterNumber = value; }
		}

		public bool RestartNumbering
		{
			get { return owner.restartNumbering; }
			set { owner.restartNumbering = value; }
		}

		public int FirstNumber
		{
			get { return owner.firstNumber; }
			set { owner.firstNumber = value; }
		}

		/// <summary>Indent of the lines after the first, in pixels.</summary>
		public int HangingIndent
		{
			get { return owner.SelectionHangingIndent; }
			set { owner.SelectionHangingIndent = value; }
		}
	}
}
