// Stand-in for DRAWINGPROCESSORLib.ImageGenerator (a COM engine that rasterises DWG drawings),
// written for this project: a plain stand-in with no drawing engine. generateDwf writes a PNG of
// the raster size set by setRasterOptions, in the background colour, framed and labelled with
// the drawing's file name in the single colour. With model space on, a drawing whose header is
// not AutoCAD R14's ("AC1014") is written as "<name>-model.png", where the caller looks for it.
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;

namespace DRAWINGPROCESSORLib
{
	public class ImageGenerator
	{
		private int width = 640, height = 480, genModelSpace;
		private Color background = Color.White, single = Color.Black;

		public void setInitFile(string fileName) { }

		public void setAuthorization(string authorization) { }

		public void setGenModelSpace(int on) { genModelSpace = on; }

		public void initEngine() { }

		public void setOptions(int option1, int option2) { }

		public void setRasterOptions(int option1, int option2, int option3, int width, int height)
		{
			this.width = width;
			this.height = height;
		}

		/// <summary>on = 1 draws everything in colour, a Windows RGB value.</summary>
		public void setSingleColor(int on, int colour)
		{
			single = on == 1 ? ColorTranslator.FromWin32(colour) : Color.Black;
		}

		public void setBkColor(int colour) { background = ColorTranslator.FromWin32(colour); }

		public void setFontDir(string folder) { }

		public void setGenFrozenLayers(int on) { }

		public void setAdvancedOptions(int option1, int option2, int option3) { }

		public void generateDwf(string drawingFile, string pngFile)
		{
			if (genModelSpace == 1 && !IsR14(drawingFile))
				pngFile = pngFile.Substring(0, pngFile.Length - 4) + "-model.png";
			using (Bitmap picture = new Bitmap(width, height))
			{
				using (Graphics g = Graphics.FromImage(picture))
				using (Pen pen = new Pen(single))
				using (Brush brush = new SolidBrush(single))
				{
					g.Clear(background);
					g.DrawRectangle(pen, 0, 0, width - 1, height - 1);
					g.DrawString(Path.GetFileName(drawingFile), SystemFonts.DefaultFont, brush, 4, 4);
				}
				picture.Save(pngFile, ImageFormat.Png);
			}
		}

		private static bool IsR14(string drawingFile)
		{
			byte[] header = new byte[6];
			using (FileStream file = File.OpenRead(drawingFile))
				file.Read(header, 0, header.Length);
			return Encoding.ASCII.GetString(header) == "AC1014";
		}
	}
}
