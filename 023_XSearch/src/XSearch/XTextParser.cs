using System;
using System.Text;

namespace XSearch
{
    /// <summary>
    /// A stateless parser that implements the required by Indexer/Search basic parsing of sentences
    /// </summary>
    public static class XTextParser
    {
        /// <summary>
        /// A generalized processor of a one term
        /// </summary>
        /// <param name="termBuilder">Current term</param>
        /// <param name="termOffset">Term offset in parsed text</param>
        /// <param name="termLength">Term length</param>
        /// <param name="termIndex">Term index</param>
        /// <param name="param">Parameter passed to Parse</param>
        /// <returns>True if parsing should continue, false otherwise</returns>
        public delegate bool TermProcessor(
            StringBuilder   termBuilder,
            int             termOffset,
            int             termLength,
            uint            termIndex,
            object          param);

        /// <summary>
        /// Checks whether a char is infix
        /// </summary>
        /// <param name="ch">Char to check</param>
        /// <returns>The infix char to keep, '\0' if the char is not infix</returns>
        static char check_infix(char ch)
        {
            switch (ch)
            {
                case '\'':                      // ASCII apostrophe
                case '&':                       // ASCII ampersand
                case '\u00b7':                  // Unicode Middle Dot 0xb7
                case '\u05f4':                  // Unicode Hebrew Punctuation Gershayim 0x5f4
                case '\u2027':                  // Unicode Hyphenation Point 0x2027
                    return ch;
            }

            // Curly apostrophes are normalised to the ASCII one so "don’t" and "don't" yield the
            // same term.
            if (ch == '’' || ch == '‛')         // Unicode right single quotation 0x2019 & Unicode reversed-9 quotation 0x201b
                return '\'';

            return '\0';                        // Not infix (okay to birth word here)
        }

        /// <summary>
        /// Checks whether a char is digit_infix
        /// </summary>
        /// <param name="ch">Char to check</param>
        /// <returns>The infix char to keep, '\0' if the char is not infix</returns>
        static char check_infix_digit(char ch)
        {
            switch (ch)
            {
                case ',':	// ASCII comma
                case '.':	// ASCII period
                case ';':	// ASCII semi-colon
                case '\u037e':	// Unicode Greek Question Mark 0x037e
                case '։':	// Unicode Armenian Full Stop 0x0589
                case '؍':	// Unicode Arabic date separator 0x060d
                case '߸':	// Unicode Nko Comma 0x7f8
                case '⁄':	// Unicode Fraction Slash 0x2044
                case '︐':	// Unicode Presentation Form For Vertical Comma 0xfe10
                case '︓':	// Unicode Presentation Form For Vertical Colon 0xfe13
                case '︔':	// Unicode Presentation Form For Vertical Semicolon 0xfe14
                    return ch;
            }

            // Hyphens and dashes never join digits; a number like 12-34 yields two terms.
            if (ch == '-')		// ASCII hyphen
                return '\0';

            if (ch == '‑')		// Unicode Non-breaking Hyphen 0x2011
                return '\0';

            if (ch == '–')		// Unicode En-dash 0x2013
                return '\0';
            return '\0';
        }

        static char check_suffix(char ch)
        {
            switch (ch)
            {
                case '+':	// ASCII plus sign
                case '#':	// ASCII hash mark
                    return ch;
            }
            return '\0';
        }

        public static void Parse(string text, TermProcessor termProcessor, object param)
        {
            bool loopControl        = true;

            StringBuilder termBuilder = new StringBuilder(120);
            uint termIndex  = 1;

            int i           = 0;
            while (loopControl && (i < text.Length))
            {
                while (i < text.Length && !char.IsLetterOrDigit(text, i))
                {
                    ++i;
                }

                // Trailing non-word characters end the parse without a call for an empty term.
                if (i == text.Length) return;

                termBuilder.Length  = 0;

                int termStart       = i;
                int termEnd         = i;

                /*
                 * The next bit is the ABBRV. part.
                 * Used for processing abbreviations - sequences like U.S.A. or E.T.A.
                 * Probably not required.
                 */
                if (Char.IsUpper(text, i))
                {
                    // Collects single capitals each followed by a period, e.g. "U.S.A." gives
                    // "USA" with j advanced past the final period.
                    int j           = i;
                    do
                    {
                        termBuilder.Append(text[j]);
                        j           += 1;
                        if (j == text.Length || text[j] != '.')
                        {
                            break;
                        }
                        j           += 1;
                    }
                    while (j != text.Length && Char.IsUpper(text, j));

                    int abbrvLength = j - i;
                    // Fewer than three characters consumed (a lone capital or "A.") is not treated
                    // as an abbreviation; the builder is cleared and the word is parsed normally.
                    if (abbrvLength > 2)
                    {
                        if (j == text.Length || !char.IsLetterOrDigit(text, j))
                        {
                            /* It's an abbreviation */
                            termEnd     = j;
                        }
                        else
                        {
                            /* Reset and we'll handle this normally */
                            termBuilder.Length  = 0;
                        }
                    }
                    else
                    {
                        termBuilder.Length      = 0;
                    }
                }

                // Normal parsing only runs when no abbreviation was taken.
                bool birthMode      = (termEnd == termStart);

                if (birthMode)
                {
                    for (;;)
                    {
                        termBuilder.Append(text[termEnd]);
                        ++termEnd;
                        if (termEnd == text.Length || !char.IsLetterOrDigit(text, termEnd))
                        {
                            // An infix is only considered when at least one more character follows
                            // it; a separator at the second-last position ends the term.
                            int next        = termEnd + 1;
                            if (next >= text.Length)
                            {
                                break;
                            }

                            char infixChar  = text[termEnd];
                            // Digit separators are judged only between two digits, so "3.14" stays
                            // one term while "a.b" splits.
                            if (char.IsDigit(text, termEnd - 1) && char.IsDigit(text, next))
                            {
                                infixChar   = check_infix_digit(infixChar);
                            }
                            else
                            {
                                infixChar   = check_infix(infixChar);
                            }

                            if (infixChar == '\0' || !char.IsLetterOrDigit(text, next))
                            {
                                break;
                            }

                            termBuilder.Append(infixChar);
                            // Parsing resumes after the infix, which is only kept when a word
                            // character follows it.
                            termEnd         = next;
                        }
                    }

                    // At most three trailing '+' or '#' characters are kept, e.g. "C++" or "C#".
                    for (int count = 0; termEnd < text.Length && count < 3; ++termEnd, ++count)
                    {
                        char suffixChar     = check_suffix(text[termEnd]);

                        if (suffixChar == '\0')
                        {
                            break;
                        }

                        termBuilder.Append(suffixChar);
                    }
                }

                // Term length is measured in source characters; folding or infix replacement can
                // make the builder content differ.
                loopControl         = termProcessor(termBuilder, termStart, termEnd - termStart, termIndex, param);
                termIndex++;

                // Resumes at the character after the term; the skip loop above passes over any
                // non-word characters.
                i                   = termEnd;
            }
        }
    }
}
