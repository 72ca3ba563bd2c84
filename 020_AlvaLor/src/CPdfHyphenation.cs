/*
 * Breaks a string into lines that fit a column width for PDF layout. Widths come from the font
 * metrics, scaled by ColumnWidthCorrection and by a further 0.04 for italic. HyphenateText takes
 * the text word by word off a stack. When a word overflows, it keeps the part before the last
 * syllable break from HyphenateWord that still fits and pushes the rest back to start the next
 * line. A word too wide for any whole line goes to a dialog, seeded with ForceHyphenate's split
 * between characters. The static fields OffSet, localFirstLineIndent, NoBreakSpaceOffSet and
 * tabSize carry the horizontal position from one call to the next, so calls for one paragraph
 * share and advance it in order.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using TallComponents.PDF.Layout.Fonts;
using TalmeNex;
using System.Windows.Forms;

namespace AlvaLor
{
    internal class CPdfHyphenation
    {
        /// <summary>
        /// Multiplier applied to every width GetWidth returns, so text is measured 5% wider than
        /// the font reports.
        /// </summary>
        public static double ColumnWidthCorrection = 1.05;
        /// <summary>
        /// Characters that count as a line-ending dash; HyphenateWord adds no extra "-" after a
        /// syllable that ends in one of them.
        /// </summary>
        static ArrayList dashes = new ArrayList(new Char[] { Convert.ToChar(45), Convert.ToChar(126), Convert.ToChar(173), Convert.ToChar(1418), Convert.ToChar(6150), Convert.ToChar(8208), Convert.ToChar(8209), Convert.ToChar(8210), Convert.ToChar(8211), Convert.ToChar(8212), Convert.ToChar(8213), Convert.ToChar(8275), Convert.ToChar(8315), Convert.ToChar(8331), Convert.ToChar(8722), Convert.ToChar(12316), Convert.ToChar(12336) });

        /// <summary>
        /// Indent for the first line HyphenateText produces only. It is set from a nonzero
        /// firstLineIndent argument and cleared at the first line break, so a zero argument keeps
        /// any value left from an earlier call.
        /// </summary>
        public static double localFirstLineIndent = 0;
        /// <summary>
        /// Distance between tab stops, used when a tab marker is met; the stop position divides by
        /// it, so it must be positive before text with markers is laid out.
        /// </summary>
        public static double tabSize = 0; // tabulatur
        /// <summary>
        /// Horizontal space already used on the current line beyond the row text: the tab advance,
        /// a carried no-break offset, or, after a call returns, the width of the unfinished last
        /// line.
        /// </summary>
        public static double OffSet = 0;
        /// <summary>
        /// Offset that replaces OffSet when a word moves whole to a new line; any word that fits
        /// clears it.
        /// </summary>
        public static double NoBreakSpaceOffSet = 0;

        public static double GetWidth(string text, Font font, double fontSize, bool italic)
        {
            // The marker is the two-character sequence backslash-t, not a tab character; the
            // pieces between markers are measured and summed, so the markers add no width.
            if (text.Contains("\\t"))
            {
                String[] sep = { "\\t" };
                String[] strArr = text.Split(sep, StringSplitOptions.None);
                double width = 0;
                foreach (string s in strArr)
                {
                    width += GetWidth(s, font, fontSize, italic);
                }
                return width;
            }

            // Example: CalculateLength 2.0 at fontSize 10 gives 2.0 * 10 * 1.05 = 21, or 21.8 if
            // italic.
            return font.CalculateLength(text) * fontSize * (ColumnWidthCorrection + (italic ? 0.04 : 0));
        }

        public static string HyphenateText(string text, Font font, double fontSize, bool italic, double columnWidth, bool resetOffSet, double firstLineIndent = 0, double textIndent = 0)
        {
            if (firstLineIndent != 0)
            {
                localFirstLineIndent = firstLineIndent;
            }
            // Without a reset, OffSet keeps the width left by the previous call, so the text
            // continues on that line.
            if (resetOffSet)
            {
                OffSet = 0;
            }
            string separator = "";
            string ret = "";
            Stack<String> stack = new Stack<String>();
            ArrayList list = new ArrayList();

            // Each tab marker becomes its own token between the space-split words; consecutive
            // spaces produce empty tokens, which are kept.
            if (text.Contains("\\t"))
            {
                string[] sep = { "\\t" };
                String[] strArr = text.Split(sep, StringSplitOptions.None);
                foreach (string s in strArr)
                {
                    if (list.Count != 0)
                    {
                        list.Add("\\t");
                    }
                    list.AddRange(s.Split(' '));
                }
            }
            else
            {
                list.AddRange(text.Split(' '));
            }

            // Pushed in reverse so that Peek returns the first word; remainders pushed back later
            // are taken next.
            for (int i = list.Count - 1; i >= 0; i--)
            {
                stack.Push((string)list[i]);
            }

            string row = "";
            while (stack.Count > 0)
            {
                if (stack.Peek() == "\\t")
                {
                    // Moves to the next tab stop after the current position (row width plus
                    // OffSet) and keeps the gap as OffSet. Example: tabSize 20, row width 25,
                    // OffSet 0: 20 * (floor(25 / 20) + 1) - 25 = 15, so the following text starts
                    // at 40.
                    OffSet = tabSize * (Math.Floor((GetWidth(row, font, fontSize, italic) + OffSet) / tabSize) + 1) - GetWidth(row, font, fontSize, italic);
                    row += stack.Pop();
                }
                else if (GetWidth(stack.Peek(), font, fontSize, italic) > columnWidth - GetWidth(row, font, fontSize, italic) - OffSet - textIndent - localFirstLineIndent)
                {
                    // The remaining width is the column minus the row so far, OffSet and both
                    // indents.
                    HyphenatedWord hWord = HyphenateWord(stack.Pop(), font, fontSize, columnWidth - GetWidth(row, font, fontSize, italic) - OffSet - textIndent - localFirstLineIndent, italic);
                    // The word has no split point that fits on this line, and its remainder is
                    // still wider than a whole indented line, so the user is asked to choose where to
                    // split it.
                    if (GetWidth(hWord.WordPartRemainder, font, fontSize, italic) > columnWidth - textIndent && hWord.WordPart.Length == 0)
                    {
                        HyphenationForm form = new HyphenationForm();

                        try
                        {
                            // ForceHyphenate gets the full indented line width, because the word
                            // will start on a fresh line. Any HyphenationException leaves this
                            // method after the form is disposed.
                            form.HyphenatedWords = ForceHyphenate(hWord.WordPartRemainder, font, fontSize, columnWidth - textIndent - localFirstLineIndent, italic);
                            form.ShowDialog();
                            // Cancelling puts the remainder on this line unsplit, even though it
                            // overflows.
                            if (form.DialogResult == DialogResult.OK)
                            {
                                row += form.HyphenatedWords;
                            }
                            else
                            {
                                row += hWord.WordPartRemainder;
                            }
                        }
                        finally
                        {
                            if (form != null) ((IDisposable)form).Dispose();
                        }
                    }
                    else
                    {
                        // An empty WordPart moves the whole word to the next line; the remainder
                        // is pushed back so it is measured again against a fresh line.
                        row += hWord.WordPart;
                        stack.Push(hWord.WordPartRemainder);
                    }
                    // Each finished line ends in "\r" with trailing spaces removed, and the
                    // first-line indent applies to no later line.
                    ret += row.TrimEnd(' ') + "\r";
                    row = "";
                    localFirstLineIndent = 0;
                    // A pending no-break offset is used only when the whole word moved to the new
                    // line; after a split word the next line starts at zero.
                    if (NoBreakSpaceOffSet > 0)
                    {
                        if (hWord.WordPart.Length == 0)
                        {
                            OffSet = NoBreakSpaceOffSet;
                            NoBreakSpaceOffSet = 0;
                        }
                        else
                        {
                            OffSet = 0;
                        }
                    }
                    else
                    {
                        OffSet = 0;
                    }
                }
                else
                {
                    // The last token gets no trailing space.
                    separator = (stack.Count > 1) ? " " : "";
                    string nextWord = "";
                    // Leading spaces are dropped only at the start of a fresh line with no offset.
                    if (OffSet == 0 && row.Length == 0)
                    {
                        nextWord = stack.Pop().TrimStart(' ');
                    }
                    else
                    {
                        nextWord = stack.Pop();
                    }
                    row = row + nextWord + separator;
                    NoBreakSpaceOffSet = 0;
                }
            }
            // The last row gets no "\r" and its width is added to OffSet, so a following call
            // without a reset continues after it.
            ret += row;
            OffSet += GetWidth(row, font, fontSize, italic);
            return ret.TrimEnd('\r');
        }
        /// <summary>
        /// Test if subStr ends with one of the known dashes.
        /// </summary>
        /// <param name="subStr">The string to test.</param>
        /// <returns>True if the last character is a dash.</returns>
        static bool IsEndCharDash(string subStr)
        {
            // An empty string has no last character, so it never counts as ending in a dash.
            if (subStr == "")
                return false;

            return dashes.Contains(subStr[subStr.Length - 1]);
        }

        /// <summary>
        /// Splits the word at the last hyphenation point that fits within the given width.
        /// </summary>
        /// <param name="word">The word to hypenate</param>
        /// <returns>A HyphenatedWord tag.</returns>
        static HyphenatedWord HyphenateWord(string word, Font font, double fontSize, double width, bool italic)
        {
            Queue<String> hWord;
            HyphenatedWord ret = new HyphenatedWord();

            hWord = HyphenationWrapper.HyphenateWord(word);

            // Takes syllable pieces while the part so far, plus the next piece and a "-", is
            // narrower than width. Example: with pieces "hy", "phen", "ate", if "hyphen-" fits and
            // "hyphenate-" does not, WordPart is "hyphen-" and WordPartRemainder is "ate".
            while (GetWidth(ret.WordPart + hWord.Peek() + "-", font, fontSize, italic) < width)
            {
                ret.WordPart += hWord.Dequeue();
            }

            // When no piece fits, WordPart stays empty with no dash and the whole word becomes the
            // remainder.
            if (hWord.Count > 0)
            {
                if (ret.WordPart.Length > 0 && !IsEndCharDash(ret.WordPart))
                    ret.WordPart += "-";

                while (hWord.Count > 0)
                    ret.WordPartRemainder += hWord.Dequeue();
            }
            return ret;
        }

        static string ForceHyphenate(string word, Font font, double fontSize, double columnWidth, bool italic)
        {
            Queue<String> hWord = new Queue<string>();
            HyphenatedWord ret = new HyphenatedWord();
            string retString = "";

            // Single characters, so the break can fall anywhere in the word.
            for (int i = 0; i < word.Length; i++)
            {
                hWord.Enqueue(word.Substring(i, 1));
            }

            while (GetWidth(ret.WordPart + hWord.Peek() + "-", font, fontSize, italic) < columnWidth)
            {
                ret.WordPart += hWord.Dequeue();
            }
            // Not even one character plus "-" fits the column.
            if (ret.WordPart.Length == 0)
            {
                throw new HyphenationException("Insufficient space");
            }

            if (hWord.Count > 0)
            {
                if (ret.WordPart.Length > 0 )
                    ret.WordPart += "-";

                while (hWord.Count > 0)
                    ret.WordPartRemainder += hWord.Dequeue();
            }

            if(ret.WordPart.Length == 0)
            {
                retString = "\r\n" + ret.WordPartRemainder;
            }
            else if (GetWidth(ret.WordPartRemainder, font, fontSize, italic) > columnWidth)
            {
                // A remainder still wider than the column is split again recursively, with the
                // lines joined by "\r\n". A word three columns wide therefore comes back as three
                // lines, the first two ending in "-".
                retString = ret.WordPart + "\r\n" + ForceHyphenate(ret.WordPartRemainder, font, fontSize, columnWidth, italic);
            }
            else if (ret.WordPartRemainder.Length > 0)
            {
                retString = ret.WordPart + "\r\n" + ret.WordPartRemainder;
            }
            else
            {
                retString = ret.WordPart;
            }

            return retString;
        }
    }

    /// <summary>
    /// Result of a split: WordPart stays on the current line, with a "-" added when the word is
    /// cut, and WordPartRemainder starts the next line; both start empty.
    /// </summary>
    class HyphenatedWord
    {
        internal string WordPart = "";
        internal string WordPartRemainder = "";
    }

    /// <summary>
    /// Exception that is thrown if the hyphenation algorithm cannot hyphenate
    /// text that is too wide for the column width.
    /// </summary>
    public class HyphenationException : ApplicationException
    {
        public HyphenationException(string message)
            : base(message)
        {
        }
    }
}
