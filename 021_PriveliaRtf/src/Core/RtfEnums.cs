namespace Privelia.Rtf.Core
{
    /// <summary>
    /// Unicode characters substituted for RTF symbol control words.
    /// </summary>
    internal static class SpecialChars
    {
        public const char Tab = '\x0009';
        public const char EmDash = '\x2014';
        public const char EnDash = '\x2013';
        public const char EmSpace = '\x2003';
        public const char EnSpace = '\x2002';
        public const char QmSpace = '\x2005';
        public const char Bullet = '\x2022';
        public const char LQuote = '\x2018';
        public const char RQuote = '\x2019';
        public const char LDblQuote = '\x201C';
        public const char RDblQuote = '\x201D';
    }

    internal enum ScriptingType
    {
        None,
        Superscript,
        Subscript
    }

    internal enum ParagraphAlignmentType
    {
        Left,
        Center,
        Right,
        Justify
    }

    internal enum ListLevelFollowType
    {
        /// <summary>
        /// Word 97 and Word 2000 insert a tab after the number.
        /// 
        /// The Tab element in the RTF stream is given a higher precedence than the \tx keyword (see Tabs)
        /// or, in Word 97 and Word 2000, than the Tab positions in the paragraph (that is, Word bullets
        /// and numbering do not work with tab stop positions given in the paragraph formatting).
        /// </summary>
        Tab = 0,
        /// <summary>
        /// A space is inserted after the number.
        /// </summary>
        Space,
        /// <summary>
        /// Nothing is inserted after the number.
        /// </summary>
        Nothing
    }

    internal enum ListJustificationType
    {
        /// <summary>
        /// Justifies the number to the left.
        /// </summary>
        Left = 0,
        /// <summary>
        /// Justifies the number to the center.
        /// </summary>
        Center,
        /// <summary>
        /// Justifies the number to the right.
        /// </summary>
        Right
    }

    /// <summary>
    /// The values match the RTF levelnfc codes, so they are cast directly from the parameter.
    /// </summary>
    internal enum RtfListNumberingFormat
    {
        Arabic = 0,
        UppercaseLetter = 3,
        LowercaseLetter = 4,
        Bullet = 23
    }
}
