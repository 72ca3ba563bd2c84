/*
 * Captures one run's character formatting as a comparable value, either read from the current
 * document state or passed in explicitly. Colors are held as hex strings built from packed
 * integers, and sub- and superscript are collapsed to flags. Equality compares every field, so two
 * runs with equal values can be treated as the same formatting.
 */
using Privelia.Rtf.Utils;
using System;

namespace Privelia.Rtf.Core
{
    /// <summary>
    /// Container for common character formatting infos, such as font size, family, foreground color, etc.
    /// </summary>
    internal struct CVCharFormattingInfo : IEquatable<CVCharFormattingInfo>
    {
        public float FontSize { get; set; }
        public bool Bold { get; set; }
        public bool Italic { get; set; }
        public UnderlineType Underline { get; set; }
        public bool Subscript { get; set; }
        public bool Superscript { get; set; }
        public string FontName { get; set; }
        public string ForegroundColor { get; set; }
        public string BackgroundColor { get; set; }
        public bool Strike { get; set; }

        public CVCharFormattingInfo(IRtfDocumentState state)
            : this()
        {
            FontSize = state.CharFontSize;
            Bold = state.CharBold;
            Italic = state.CharItalic;
            Strike = state.CharStrike;
            Underline = state.CharUnderline;
            Subscript = false;
            Superscript = false;
            // Subscript is checked first, so it wins if the state signals both. A positive
            // down-point offset counts as subscript even without an explicit scripting type. For
            // example, CharDownPoints = 6 with CharScripting = Superscript gives Subscript = true
            // and Superscript = false.
            if (state.CharScripting == ScriptingType.Subscript || state.CharDownPoints > 0)
                Subscript = true;
            else if (state.CharScripting == ScriptingType.Superscript || state.CharUpPoints > 0)
                Superscript = true;
            FontName = state.CharFontName;
            // The packed color is split into three bytes, from bits 16–23, 8–15 and 0–7, in that
            // order before hex conversion. Bits 24–31 are masked off and ignored. For example,
            // 0x00FF8000 yields the bytes FF, 80 and 00.
            uint color = state.CharForegroundColor;
            ForegroundColor = HexConverting.BinToHex(new byte[]
            {
                (byte)((color & 0x00ff0000) >> 16),
                (byte)((color & 0x0000ff00) >> 8),
                (byte)((color & 0x000000ff))
            });
            color = state.CharBackgroundColor;
            BackgroundColor = HexConverting.BinToHex(new byte[]
            {
                (byte)((color & 0x00ff0000) >> 16),
                (byte)((color & 0x0000ff00) >> 8),
                (byte)((color & 0x000000ff))
            });
        }

        /// <summary>
        /// Values are stored exactly as given, without the precedence rule above. Both Subscript
        /// and Superscript may therefore be true, and the color strings are not reformatted.
        /// </summary>
        public CVCharFormattingInfo(string fontFamily, float fontSize, string fontForeground, string fontBackground, bool bold, bool italic, UnderlineType underline, bool subscript, bool superscript, bool strike)
            : this()
        {
            FontSize = fontSize;
            Bold = bold;
            Italic = italic;
            Strike = strike;
            Underline = underline;
            Subscript = subscript;
            Superscript = superscript;
            FontName = fontFamily;
            ForegroundColor = fontForeground;
            BackgroundColor = fontBackground;
        }

        /// <summary>
        /// Float sizes are compared exactly, and names and colors use ordinal string equality.
        /// Colors such as "ff0000" and "FF0000" therefore count as different.
        /// </summary>
        public bool Equals(CVCharFormattingInfo other)
        {
            return
                FontSize == other.FontSize &&
                Bold == other.Bold &&
                Italic == other.Italic &&
                Underline == other.Underline &&
                Subscript == other.Subscript &&
                Superscript == other.Superscript &&
                Strike == other.Strike &&
                FontName == other.FontName &&
                ForegroundColor == other.ForegroundColor &&
                BackgroundColor == other.BackgroundColor;
        }
    }
}
