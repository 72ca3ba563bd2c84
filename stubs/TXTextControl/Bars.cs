// Stand-in for TX Text Control's RulerBar and ButtonBar (TXTextControl), written for this project
// on Windows Forms. The ruler draws a scale in millimetres; the button bar holds a font name and
// a font size box that format the selection of the text control that last had the focus.
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;

namespace TXTextControl
{
	public class RulerBar : Control
	{
		public RulerBar()
		{
			SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
			BackColor = SystemColors.Window;
		}

		public RulerBarScaleUnit ScaleUnit { get; set; }

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			double pixelsPerMillimetre = e.Graphics.DpiX / 25.4;
			using (Pen pen = new Pen(ForeColor))
			{
				e.Graphics.DrawLine(pen, 0, Height - 1, Width, Height - 1);
				for (int mm = 0; mm * pixelsPerMillimetre < Width; mm++)
				{
					int x = (int)Math.Round(mm * pixelsPerMillimetre);
					int tick = mm % 10 == 0 ? Height / 2 : mm % 5 == 0 ? Height / 3 : Height / 6;
					e.Graphics.DrawLine(pen, x, Height - 1 - tick, x, Height - 1);
					if (mm % 10 == 0 && mm > 0)
						TextRenderer.DrawText(e.Graphics, (mm / 10).ToString(), Font, new Point(x + 1, 0), ForeColor);
				}
			}
		}
	}

	public class ButtonBar : Control
	{
		private readonly ComboBox fontName = new ComboBox();
		private readonly ComboBox fontSize = new ComboBox();
		private TextControl target;

		public ButtonBar()
		{
			fontName.DropDownStyle = ComboBoxStyle.DropDownList;
			using (InstalledFontCollection fonts = new InstalledFontCollection())
				foreach (FontFamily family in fonts.Families)
					fontName.Items.Add(family.Name);
			fontName.SetBounds(2, 2, 160, 21);
			foreach (int size in new[] { 8, 9, 10, 11, 12, 14, 16, 18, 20, 24, 28, 36 })
				fontSize.Items.Add(size.ToString());
			fontSize.SetBounds(166, 2, 50, 21);
			fontName.SelectionChangeCommitted += (s, e) => Apply();
			fontSize.SelectionChangeCommitted += (s, e) => Apply();
			fontSize.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) Apply(); };
			Controls.Add(fontName);
			Controls.Add(fontSize);
			Height = 25;
		}

		/// <summary>The text control the bar formats; its selection's font is shown.</summary>
		internal TextControl Target
		{
			get { return target; }
			set
			{
				if (target != null)
					target.SelectionChanged -= ShowFont;
				target = value;
				target.SelectionChanged += ShowFont;
				ShowFont(target, EventArgs.Empty);
			}
		}

		private void ShowFont(object sender, EventArgs e)
		{
			Font font = target.SelectionFont;
			fontName.SelectedItem = font?.Name;
			fontSize.Text = font == null ? "" : Math.Round(font.SizeInPoints).ToString();
		}

		private void Apply()
		{
			if (target == null || target.ReadOnly)
				return;
			Font font = target.SelectionFont ?? target.Font;
			string name = fontName.SelectedItem as string ?? font.Name;
			float size = float.TryParse(fontSize.SelectedItem as string ?? fontSize.Text, out float points) && points > 0 ? points : font.SizeInPoints;
			target.SelectionFont = new Font(name, size, font.Style, GraphicsUnit.Point);
			target.Focus();
		}
	}
}
