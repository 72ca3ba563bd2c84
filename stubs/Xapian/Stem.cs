// Stand-in for Xapian's Stem and TermGenerator flags, written for this project: stemming through
// the Snowball stemmers of Lucene.Net.Analysis.Common (Stem("danish") is its DanishStemmer).
using System;
using System.Collections.Generic;
using System.Linq;
using Lucene.Net.Tartarus.Snowball;

namespace Xapian
{
    public sealed class Stem : IDisposable
    {
        readonly SnowballProgram program;

        public Stem(string language)
        {
            Type type;
            if (!Stemmers().TryGetValue(language.ToLowerInvariant(), out type))
                throw new ArgumentException("Language code " + language + " unknown");
            program = (SnowballProgram)Activator.CreateInstance(type);
        }

        /// <summary>The Snowball stemmers by language name, e.g. "danish" for DanishStemmer.</summary>
        static Dictionary<string, Type> Stemmers()
        {
            return typeof(SnowballProgram).Assembly.GetTypes()
                .Where(t => t.Namespace == "Lucene.Net.Tartarus.Snowball.Ext" && t.Name.EndsWith("Stemmer")
                    && typeof(SnowballProgram).IsAssignableFrom(t) && !t.IsAbstract)
                .ToDictionary(t => t.Name.Substring(0, t.Name.Length - "Stemmer".Length).ToLowerInvariant());
        }

        /// <summary>The stem of a lower-case word.</summary>
        public string Apply(string word)
        {
            lock (program)
            {
                program.SetCurrent(word);
                program.Stem();
                return program.Current;
            }
        }

        /// <summary>The language names, separated by spaces.</summary>
        public static string GetAvailableLanguages()
        {
            return string.Join(" ", Stemmers().Keys.OrderBy(k => k, StringComparer.Ordinal));
        }

        public void Dispose()
        {
        }
    }

    public sealed class TermGenerator
    {
        [Flags]
        public enum flags
        {
            FLAG_SPELLING = 128
        }
    }
}
