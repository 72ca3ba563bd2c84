// Stand-in for Xapian's QueryParser and Query, written for this project: a query string read into
// a Lucene.Net query over the terms the indexer stores (stems carry the prefix 'Z').
using System;
using System.Collections.Generic;
using System.Text;
using Lucene.Net.Index;
using Lucene.Net.Search;
using Lucene.Net.Util;
using LuceneQuery = Lucene.Net.Search.Query;

namespace Xapian
{
    public sealed class Query : IDisposable
    {
        internal readonly LuceneQuery LuceneQuery;
        internal readonly List<string> Terms;
        readonly string description;

        internal Query(LuceneQuery luceneQuery, string description, List<string> terms)
        {
            LuceneQuery = luceneQuery;
            this.description = description;
            Terms = terms;
        }

        public string GetDescription()
        {
            return "Query(" + description + ")";
        }

        /// <summary>The query's terms, each once, in the order they come in the query.</summary>
        public TermIterator GetTermsBegin()
        {
            return new TermIterator(Terms, 0);
        }

        public TermIterator GetTermsEnd()
        {
            return new TermIterator(new List<string>(), 0);
        }

        /// <summary>
        /// Dispose does nothing in this stub, whereas the Query of Xapian's C# bindings frees its
        /// native object here.
        /// </summary>
        public void Dispose()
        {
        }
    }

    /// <summary>
    /// Reads words (lower-cased), "phrases", ( ), AND, OR, NOT, AND NOT, +word, -word and word*.
    /// Words side by side are OR'ed. With a stemmer and STEM_SOME a word that starts with neither
    /// a capital nor a digit is searched as its stem, 'Z' + stem; phrases use the plain words.
    /// </summary>
    public sealed class QueryParser : IDisposable
    {
        public enum stem_strategy
        {
            STEM_NONE,
            STEM_SOME
        }

        [Flags]
        public enum feature_flag
        {
            FLAG_BOOLEAN = 1,
            FLAG_PHRASE = 2,
            FLAG_LOVEHATE = 4,
            FLAG_WILDCARD = 16
        }

        Database database;
        Stem stemmer;
        stem_strategy strategy = stem_strategy.STEM_SOME;

        public void SetDatabase(Database database)
        {
            this.database = database;
        }

        public void SetStemmer(Stem stemmer)
        {
            this.stemmer = stemmer;
        }

        public void SetStemmingStrategy(stem_strategy strategy)
        {
            this.strategy = strategy;
        }

        public Query ParseQuery(string queryString, uint flags)
        {
            Parser parser = new Parser(this, (feature_flag)flags);
            parser.Scan(queryString);
            Node node = parser.ParseGroup();
            return new Query(node.Query, node.Description, parser.terms);
        }

        /// <summary>
        /// Dispose is empty here too, whereas Xapian's QueryParser frees its native object on
        /// Dispose.
        /// </summary>
        public void Dispose()
        {
        }

        enum Kind { Word, Phrase, Open, Close, And, Or, Not }

        sealed class Token
        {
            public Kind Kind;
            public char Sign;
            public string Text;
            public bool Wildcard;
            public List<string> Words;
        }

        sealed class Node
        {
            public LuceneQuery Query;
            public string Description;
        }

        sealed class Parser
        {
            readonly QueryParser owner;
            readonly feature_flag flags;
            readonly List<Token> tokens = new List<Token>();
            internal readonly List<string> terms = new List<string>();
            int next;
            uint position;

            public Parser(QueryParser owner, feature_flag flags)
            {
                this.owner = owner;
                this.flags = flags;
            }

            bool Has(feature_flag flag)
            {
                return (flags & flag) != 0;
            }

            /// <summary>A word as the indexer cuts it: letters and digits, joined by ' or &amp;
            /// between letters and by . , ; between digits, with up to three + or # after it.</summary>
            static string ReadWord(string text, ref int i)
            {
                StringBuilder word = new StringBuilder();
                for (;;)
                {
                    while (i < text.Length && char.IsLetterOrDigit(text[i]))
                        word.Append(text[i++]);
                    if (i + 1 >= text.Length || !char.IsLetterOrDigit(text[i + 1]))
                        break;
                    char ch = text[i];
                    char infix = '\0';
                    if (char.IsDigit(text[i - 1]) && char.IsDigit(text[i + 1]))
                    {
                        if (ch == '.' || ch == ',' || ch == ';')
                            infix = ch;
                    }
                    else if (ch == '\'' || ch == '&')
                        infix = ch;
                    else if (ch == '\u2019' || ch == '\u201b')
                        infix = '\'';
                    if (infix == '\0')
                        break;
                    word.Append(infix);
                    i++;
                }
                for (int count = 0; count < 3 && i < text.Length && (text[i] == '+' || text[i] == '#'); count++)
                    word.Append(text[i++]);
                return word.ToString();
            }

            public void Scan(string text)
            {
                bool signAllowed = true;
                int i = 0;
                while (i < text.Length)
                {
                    char c = text[i];
                    if (char.IsWhiteSpace(c))
                    {
                        signAllowed = true;
                        i++;
                        continue;
                    }
                    Token token = new Token();
                    if (Has(feature_flag.FLAG_LOVEHATE) && signAllowed && (c == '+' || c == '-') && i + 1 < text.Length
                        && (char.IsLetterOrDigit(text[i + 1]) || text[i + 1] == '"' || text[i + 1] == '('))
                    {
                        token.Sign = c;
                        c = text[++i];
                    }
                    signAllowed = false;
                    if (c == '"' && Has(feature_flag.FLAG_PHRASE))
                    {
                        int end = text.IndexOf('"', i + 1);
                        if (end < 0)
                            end = text.Length;
                        string inner = text.Substring(i + 1, end - i - 1);
                        token.Kind = Kind.Phrase;
                        token.Words = new List<string>();
                        for (int j = 0; j < inner.Length;)
                        {
                            if (char.IsLetterOrDigit(inner[j]))
                                token.Words.Add(ReadWord(inner, ref j));
                            else
                                j++;
                        }
                        i = end + 1;
                    }
                    else if (c == '(' && Has(feature_flag.FLAG_BOOLEAN))
                    {
                        token.Kind = Kind.Open;
                        signAllowed = true;
                        i++;
                    }
                    else if (c == ')' && Has(feature_flag.FLAG_BOOLEAN))
                    {
                        token.Kind = Kind.Close;
                        i++;
                    }
                    else if (char.IsLetterOrDigit(c))
                    {
                        // Words joined by a hyphen, slash or similar mark, such as e-mail, are
                        // read here as separate words and OR'ed, whereas Xapian's parser reads
                        // them as a phrase.
                        token.Text = ReadWord(text, ref i);
                        token.Kind = Kind.Word;
                        if (Has(feature_flag.FLAG_WILDCARD) && i < text.Length && text[i] == '*')
                        {
                            token.Wildcard = true;
                            i++;
                        }
                        else if (Has(feature_flag.FLAG_BOOLEAN) && token.Sign == '\0')
                        {
                            // Only AND, OR and NOT become operators here; Xapian's parser with
                            // FLAG_BOOLEAN also reads XOR, which this stub leaves as a plain word.
                            if (token.Text == "AND") token.Kind = Kind.And;
                            else if (token.Text == "OR") token.Kind = Kind.Or;
                            else if (token.Text == "NOT") token.Kind = Kind.Not;
                        }
                    }
                    else
                    {
                        i++;
                        continue;
                    }
                    tokens.Add(token);
                }
            }

            bool At(params Kind[] kinds)
            {
                return next < tokens.Count && Array.IndexOf(kinds, tokens[next].Kind) >= 0;
            }

            void AddTerm(string term)
            {
                if (!terms.Contains(term))
                    terms.Add(term);
            }

            Node TermNode(string term)
            {
                AddTerm(term);
                return new Node { Query = new TermQuery(new Term(Database.TermsField, term)), Description = term + "@" + position };
            }

            /// <summary>Words side by side or joined by OR; +word must match, -word must not.</summary>
            public Node ParseGroup()
            {
                BooleanQuery query = new BooleanQuery();
                List<string> parts = new List<string>();
                Node single = null;
                while (next < tokens.Count && !At(Kind.Close))
                {
                    if (At(Kind.Or, Kind.And, Kind.Not))
                    {
                        next++;
                        continue;
                    }
                    char sign = tokens[next].Sign;
                    Node node = ParseAnd();
                    Occur occur = sign == '+' ? Occur.MUST : sign == '-' ? Occur.MUST_NOT : Occur.SHOULD;
                    query.Add(node.Query, occur);
                    parts.Add((sign == '\0' ? "" : sign.ToString()) + node.Description);
                    single = occur == Occur.SHOULD ? node : null;
                }
                if (parts.Count == 1 && single != null)
                    return single;
                return new Node { Query = query, Description = parts.Count == 0 ? "" : "(" + string.Join(" OR ", parts) + ")" };
            }

            Node ParseAnd()
            {
                Node left = ParsePrimary();
                while (At(Kind.And, Kind.Not))
                {
                    bool not = tokens[next++].Kind == Kind.Not;
                    if (!not && At(Kind.Not))
                    {
                        not = true;
                        next++;
                    }
                    if (!At(Kind.Word, Kind.Phrase, Kind.Open))
                        break;
                    Node right = ParsePrimary();
                    BooleanQuery both = new BooleanQuery();
                    both.Add(left.Query, Occur.MUST);
                    both.Add(right.Query, not ? Occur.MUST_NOT : Occur.MUST);
                    left = new Node { Query = both, Description = "(" + left.Description + (not ? " AND_NOT " : " AND ") + right.Description + ")" };
                }
                return left;
            }

            Node ParsePrimary()
            {
                Token token = tokens[next++];
                if (token.Kind == Kind.Open)
                {
                    Node inner = ParseGroup();
                    if (At(Kind.Close))
                        next++;
                    return inner;
                }
                if (token.Kind == Kind.Phrase)
                    return PhraseNode(token.Words);
                position++;
                string term = token.Text.ToLowerInvariant();
                if (token.Wildcard)
                    return WildcardNode(term);
                if (owner.strategy == stem_strategy.STEM_SOME && owner.stemmer != null
                    && !char.IsUpper(token.Text[0]) && !char.IsDigit(token.Text[0]))
                    return TermNode("Z" + owner.stemmer.Apply(term));
                return TermNode(term);
            }

            Node PhraseNode(List<string> words)
            {
                if (words.Count == 1)
                {
                    position++;
                    return TermNode(words[0].ToLowerInvariant());
                }
                PhraseQuery phrase = new PhraseQuery();
                List<string> parts = new List<string>();
                for (int k = 0; k < words.Count; k++)
                {
                    position++;
                    string term = words[k].ToLowerInvariant();
                    AddTerm(term);
                    phrase.Add(new Term(Database.TermsField, term), k);
                    parts.Add(term + "@" + position);
                }
                return new Node { Query = phrase, Description = "(" + string.Join(" PHRASE " + words.Count + " ", parts) + ")" };
            }

            /// <summary>word* stands for every plain term of the database that starts with word.</summary>
            Node WildcardNode(string prefix)
            {
                BooleanQuery any = new BooleanQuery();
                List<string> parts = new List<string>();
                Terms indexed = owner.database == null ? null : MultiFields.GetTerms(owner.database.Reader(), Database.TermsField);
                if (indexed != null)
                {
                    TermsEnum termsEnum = indexed.GetEnumerator();
                    if (termsEnum.SeekCeil(new BytesRef(prefix)) != TermsEnum.SeekStatus.END)
                    {
                        do
                        {
                            string term = termsEnum.Term.Utf8ToString();
                            if (!term.StartsWith(prefix, StringComparison.Ordinal))
                                break;
                            Node node = TermNode(term);
                            any.Add(node.Query, Occur.SHOULD);
                            parts.Add(node.Description);
                        }
                        while (termsEnum.MoveNext());
                    }
                }
                return new Node { Query = any, Description = "(" + string.Join(" OR ", parts) + ")" };
            }
        }
    }
}
