namespace Privelia.Rtf.Core
{
	/// <summary>
	/// A structure for storing the current state of the document.
	/// </summary>
	internal struct DocumentStateInfo
	{
		/// <summary>
		/// The default ANSI codepage (ANSI Latin One).
		/// </summary>
		public const int DefaultAnsiCodepage = 1252;

		/// <summary>
		/// The default count of Unicode bytes.
		/// </summary>
		public const int DefaultUnicodeCount = 1;

		/// <summary>
		/// When true, the font's codepage beats \cpg. Setting Cpg or resetting the character
		/// parameters clears it.
		/// </summary>
		private bool fontCodepagePriority;
		private int? cpg;

		/// <summary>
		/// The current value for \ansicpg, the current ANSI codepage.
		/// </summary>
		public int? AnsiCodepage { get; set; }

		/// <summary>
		/// The number of bytes to skip after a \\u control word.
		/// </summary>
		public int? UnicodeCount { get; set; }

		/// <summary>
		/// The current argument of \cpg, the current codepage.
		/// </summary>
		/// <value>The new value to give to \cpg.</value>
		/// <remarks>
		/// Setting the cpg will give it priority over font codepages.
		/// </remarks>
		public int? Cpg
		{
			get { return cpg; }
			// Any assignment, null included, clears font priority. Setting Cpg to null therefore
			// still lets font codepages win only through the fallback.
			set
			{
				// Giving the default a codepage value means it takes precedence.
				fontCodepagePriority = false;
				cpg = value;
			}
		}

		/// <summary>
		/// Character formatting parameters currently in use.
		/// </summary>
		public CharFormattingInfo charParams;

		/// <summary>
		/// Resets the current font, codepage, and charset properties.
		/// </summary>
		public void CharParamsReset()
		{
			fontCodepagePriority = false;
			charParams = new CharFormattingInfo();
		}

		/// <summary>
		/// Sets the current font, codepage, and charset properties.
		/// </summary>
		/// <param name="fontParams">The parameters to apply.</param>
		public void SetCharFontParams(FontParamsInfo fontParams)
		{
			// Font codepage/charset stuff will now win out unless \cpg changes!
			fontCodepagePriority = true;
			charParams.FontCharset = fontParams.Charset;
			charParams.FontCodepage = fontParams.Codepage;
			charParams.FontName = fontParams.Name;
		}

		/// <summary>
		/// Picks the codepage in this order: the winning source, then the other one, then \ansicpg,
		/// then 1252.
		/// </summary>
		public int GetCurrentCodepage()
		{
			int? rtfCodepage;

			if (fontCodepagePriority)
				rtfCodepage = charParams.FontCodepage ?? Cpg;
			else
				rtfCodepage = Cpg ?? charParams.FontCodepage;

			// Well, fall back to the default!
			if (rtfCodepage == null)
				rtfCodepage = AnsiCodepage ?? DefaultAnsiCodepage;

			return rtfCodepage.Value;
		}

		/// <summary>
		/// Paragraph parameters currently in use.
		/// </summary>
		public ParagraphParamsInfo paragraphParams;
	}
}
