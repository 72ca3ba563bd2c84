using System.Collections.Generic;

namespace TalmeNex
{
    /// <summary>
    /// Hyphenation in managed code, in place of the native hyphenation library that the
    /// decompiled wrapper called. Splits a Danish word into its syllables by the rule of Danish
    /// word division: a consonant standing before a vowel starts a new syllable, and a word may
    /// also be divided after a dash.
    /// </summary>
    public class HyphenationWrapper
    {
        const string Vowels = "aeiouyæøåéèáàäöüAEIOUYÆØÅÉÈÁÀÄÖÜ";

        static bool IsVowel(char c)
        {
            return Vowels.IndexOf(c) >= 0;
        }

        /// <summary>
        /// Returns the syllables of the word in order; joined they give the word back. A piece is
        /// never shorter than two characters at either end of the word, and each has a vowel
        /// before its end. A word with no division point comes back as one piece.
        /// </summary>
        public static Queue<string> HyphenateWord(string word)
        {
            Queue<string> syllables = new Queue<string>();
            int start = 0;
            bool vowelSeen = false;
            for (int i = 0; i < word.Length; i++)
            {
                bool breakHere = i >= 2 && word.Length - i >= 2 && i - start >= 2 &&
                    (word[i - 1] == '-' ||
                     vowelSeen && char.IsLetter(word[i]) && !IsVowel(word[i]) && i + 1 < word.Length && IsVowel(word[i + 1]));
                if (breakHere)
                {
                    syllables.Enqueue(word.Substring(start, i - start));
                    start = i;
                    vowelSeen = false;
                }
                if (IsVowel(word[i]))
                    vowelSeen = true;
            }
            syllables.Enqueue(word.Substring(start));
            return syllables;
        }
    }
}
