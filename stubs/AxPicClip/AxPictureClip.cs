// Stand-in for AxPicClip.AxPictureClip (the PictureClip ActiveX control), written for this
// project on System.Drawing: it parts Picture into a grid of Rows x Cols equal cells and hands
// out cell i, counted row by row from the top left, as a picture of its own.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AxPicClip
{
	public class AxPictureClip : Control, ISupportInitialize
	{
		public AxPictureClip()
		{
			Visible = false;
			Rows = 1;
			Cols = 1;
		}

		public Image Picture { get; set; }

		public int Rows { get; set; }

		public int Cols { get; set; }

		/// <summary>The saved state of the ActiveX control; kept as it is given.</summary>
		public AxHost.State OcxState { get; set; }

		public Image GraphicCell(int Index)
		{
			int width = Picture.Width / Cols, height = Picture.Height / Rows;
			Rectangle cell = new Rectangle(Index % Cols * width, Index / Cols * height, width, height);
			Bitmap result = new Bitmap(width, height);
			using (Graphics g = Graphics.FromImage(result))
				g.DrawImage(Picture, new Rectangle(0, 0, width, height), cell, GraphicsUnit.Pixel);
			return result;
		}

		public void BeginInit()
		{
		}

		public void EndInit()
		{
		}
	}
}
