namespace Privelia.Rtf.Core
{
	/// <summary>
	/// A structure for storing character formatting information.
	/// </summary>
	internal struct CharFormattingInfo
	{
		/// <summary>
		/// The default font name.
		/// </summary>
		public const string DefaultFontName = "Arial";

		/// <summary>
		/// The default numeric font size.
		/// </summary>
		public const int DefaultFontSize = 24;

		/// <summary>
		/// The default text (foreground) color.
		/// </summary>
		public const uint DefaultForegroundColor = 0x000000;

		/// <summary>
		/// The default text (background) color.
		/// </summary>
		public const uint DefaultBackgroundColor = 0xffffff;

		/// <summary>
		/// Gets or sets the charset.
		/// </summary>
		public int? FontCharset { get; set; }

		/// <summary>
		/// Gets or sets the codepage.
		/// </summary>
		public int? FontCodepage { get; set; }

		/// <summary>
		/// Gets or sets the name of the font.
		/// </summary>
		public string FontName { get; set; }

		/// <summary>
		/// Gets or sets the size of the font.
		/// </summary>
		public int? FontSize { get; set; }

		/// <summary>
		/// Gets or sets if the font is bold.
		/// </summary>
		public bool Bold { get; set; }

		/// <summary>
		/// Gets or sets if the font is italic.
		/// </summary>
		public bool Italic { get; set; }

		/// <summary>
		/// Gets or sets if the font is striked.
		/// </summary>
		public bool Strike { get; set; }

		/// <summary>
		/// Gets or sets the underlining state of the font.
		/// </summary>
		public UnderlineType Underline { get; set; }

		/// <summary>
		/// Sets or gets the scripting (Subscript/Superscript) state of the font.
		/// </summary>
		public ScriptingType Scripting { get; set; }

		/// <summary>
		/// Gets or sets the amount to lower the scripting text (Subscript/Superscript) in points.
		/// </summary>
		public int DownPoints { get; set; }

		/// <summary>
		/// Gets or sets the amount to raise the scripting text (Subscript/Superscript) in points.
		/// </summary>
		public int UpPoints { get; set; }

		/// <summary>
		/// Gets or sets the color of the font.
		/// </summary>
		public uint? ForegroundColor { get; set; }

		/// <summary>
		/// Gets or sets the color of the font's background, if any.
		/// </summary>
		public uint? BackgroundColor { get; set; }
	}
}
