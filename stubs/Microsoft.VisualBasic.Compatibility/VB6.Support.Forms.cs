// Stand-in for Microsoft.VisualBasic.Compatibility.VB6, written for this project: the twips and
// pixel conversions, the form, font, list and button helpers and the VB6 constants the client
// calls, on Windows Forms. Part of the Support module (see VB6.Support.cs).
using System;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
	public enum FormShowConstants
	{
		Modeless = 0,
		Modal = 1
	}

	public enum MouseButtonConstants
	{
		LeftButton = 1,
		RightButton = 2,
		MiddleButton = 4
	}

	public static partial class Support
	{
		private const double TwipsPerInch = 1440.0;
		private static double dpiX, dpiY;

		private static void ReadScreenDpi()
		{
			if (dpiX > 0)
				return;
			try
			{
				using (Graphics g = Graphics.FromHwnd(IntPtr.Zero))
				{
					dpiX = g.DpiX;
					dpiY = g.DpiY;
				}
			}
			catch (Exception)
			{
				// No screen to ask (no display): the usual 96 dpi.
				dpiX = dpiY = 96.0;
			}
		}

		/// <summary>Twips in one screen pixel across (15 at 96 dpi).</summary>
		public static double TwipsPerPixelX()
		{
			ReadScreenDpi();
			return TwipsPerInch / dpiX;
		}

		/// <summary>Twips in one screen pixel down (15 at 96 dpi).</summary>
		public static double TwipsPerPixelY()
		{
			ReadScreenDpi();
			return TwipsPerInch / dpiY;
		}

		public static double TwipsToPixelsX(double X)
		{
			return X / TwipsPerPixelX();
		}

		public static double TwipsToPixelsY(double Y)
		{
			return Y / TwipsPerPixelY();
		}

		public static double PixelsToTwipsX(double X)
		{
			return X * TwipsPerPixelX();
		}

		public static double PixelsToTwipsY(double Y)
		{
			return Y * TwipsPerPixelY();
		}

		/// <summary>Makes the button its form's default (Enter) button, or stops it being so.</summary>
		public static void SetDefault(Button button, bool Default)
		{
			Form form = button.FindForm();
			if (form == null)
				return;
			if (Default)
				form.AcceptButton = button;
			else if (form.AcceptButton == button)
				form.AcceptButton = null;
		}

		/// <summary>Shows the form, as a dialog when Modal is FormShowConstants.Modal.</summary>
		public static void ShowForm(Form Form, int Modal = 0, Form OwnerForm = null)
		{
			if (Modal == (int)FormShowConstants.Modal)
				Form.ShowDialog(OwnerForm);
			else
				Form.Show(OwnerForm);
		}

		public static Font FontChangeBold(Font CurrentFont, bool Bold)
		{
			FontStyle style = Bold ? CurrentFont.Style | FontStyle.Bold : CurrentFont.Style & ~FontStyle.Bold;
			return new Font(CurrentFont, style);
		}

		public static Font FontChangeSize(Font CurrentFont, float Size)
		{
			return new Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit);
		}

		public static Font FontChangeName(Font CurrentFont, string Name)
		{
			return new Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit);
		}

		/// <summary>The text a ListBox or ComboBox shows for its item at Index.</summary>
		public static string GetItemString(Control ListBox, int Index)
		{
			ListControl list = (ListControl)ListBox;
			object item = list is ComboBox ? ((ComboBox)list).Items[Index] : ((ListBox)list).Items[Index];
			return list.GetItemText(item);
		}

		/// <summary>The instance handle of the program's main module.</summary>
		public static IntPtr GetHInstance()
		{
			Assembly program = Assembly.GetEntryAssembly() ?? Assembly.GetCallingAssembly();
			return Marshal.GetHINSTANCE(program.ManifestModule);
		}
	}
}
