// Stand-in for Xapian's Document, written for this project: data and terms with positions, turned
// into a Lucene.Net document when it is added to a database.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using Lucene.Net.Analysis;
using Lucene.Net.Analysis.TokenAttributes;
using Lucene.Net.Documents;
using LuceneDocument = Lucene.Net.Documents.Document;

namespace Xapian
{
    public class Document : IDisposable
    {
        string data = "";
        readonly SortedDictionary<string, SortedSet<uint>> postings = new SortedDictionary<string, SortedSet<uint>>(StringComparer.Ordinal);

        /// <summary>The id in the database this document was read from, 0 for a new one.</summary>
        internal uint DocId { get; private set; }

        public void SetData(string data)
        {
            this.data = data ?? "";
        }

        public string GetData()
        {
            return data;
        }

        /// <summary>
        /// Each term keeps only a set of positions, so adding the same position twice is stored
        /// once and no within-document frequency is counted, unlike Xapian, whose AddPosting also
        /// adds to the term's wdf on every call.
        /// </summary>
        public void AddPosting(string term, uint position)
        {
            SortedSet<uint> positions;
            if (!postings.TryGetValue(term, out positions))
            {
                positions = new SortedSet<uint>();
                postings.Add(term, positions);
            }
            positions.Add(position);
        }

        public void ClearTerms()
        {
            postings.Clear();
        }

        /// <summary>Values are never set through this stand-in, so there are none to clear.</summary>
        public void ClearValues()
        {
        }

        /// <summary>The document's terms in sorted order.</summary>
        public TermIterator TermListBegin()
        {
            return new TermIterator(new List<string>(postings.Keys), 0);
        }

        public TermIterator TermListEnd()
        {
            return new TermIterator(new List<string>(), 0);
        }

        public void Dispose()
        {
        }

        internal bool HasTerm(string term)
        {
            return postings.ContainsKey(term);
        }

        internal List<uint> Positions(string term)
        {
            SortedSet<uint> positions;
            return postings.TryGetValue(term, out positions) ? new List<uint>(positions) : new List<uint>();
        }

        /// <summary>One line a term: the term, a tab, its positions separated by commas.</summary>
        internal LuceneDocument ToLucene(uint docid)
        {
            StringBuilder text = new StringBuilder();
            List<KeyValuePair<uint, string>> tokens = new List<KeyValuePair<uint, string>>();
            foreach (KeyValuePair<string, SortedSet<uint>> posting in postings)
            {
                List<string> positions = new List<string>();
                foreach (uint position in posting.Value)
                {
                    positions.Add(position.ToString(CultureInfo.InvariantCulture));
                    tokens.Add(new KeyValuePair<uint, string>(position, posting.Key));
                }
                text.Append(posting.Key).Append('\t').Append(string.Join(",", positions)).Append('\n');
            }
            tokens.Sort((a, b) => a.Key != b.Key ? a.Key.CompareTo(b.Key) : string.CompareOrdinal(a.Value, b.Value));

            LuceneDocument doc = new LuceneDocument();
            doc.Add(new StringField(Database.DocIdField, Database.Id(docid), Field.Store.YES));
            doc.Add(new StoredField(Database.DataField, data));
            doc.Add(new StoredField(Database.PostingsField, text.ToString()));
            doc.Add(new TextField(Database.TermsField, new PostingStream(tokens)));
            return doc;
        }

        internal static Document FromLucene(LuceneDocument stored)
        {
            Document doc = new Document();
            doc.DocId = uint.Parse(stored.Get(Database.DocIdField), CultureInfo.InvariantCulture);
            doc.data = stored.Get(Database.DataField) ?? "";
            foreach (string line in (stored.Get(Database.PostingsField) ?? "").Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string[] parts = line.Split('\t');
                foreach (string position in parts[1].Split(','))
                    doc.AddPosting(parts[0], uint.Parse(position, CultureInfo.InvariantCulture));
            }
            return doc;
        }

        /// <summary>Hands Lucene the terms in position order, each at its Xapian position.</summary>
        sealed class PostingStream : TokenStream
        {
            readonly List<KeyValuePair<uint, string>> tokens;
            readonly ICharTermAttribute termAttribute;
            readonly IPositionIncrementAttribute positionAttribute;
            int next;
            long lastPosition = -1;

            public PostingStream(List<KeyValuePair<uint, string>> tokens)
            {
                this.tokens = tokens;
                termAttribute = AddAttribute<ICharTermAttribute>();
                positionAttribute = AddAttribute<IPositionIncrementAttribute>();
            }

            public override bool IncrementToken()
            {
                if (next >= tokens.Count)
                    return false;
                ClearAttributes();
                KeyValuePair<uint, string> token = tokens[next++];
                termAttribute.SetEmpty().Append(token.Value);
                positionAttribute.PositionIncrement = (int)(token.Key - lastPosition);
                lastPosition = token.Key;
                return true;
            }

            public override void Reset()
            {
                base.Reset();
                next = 0;
                lastPosition = -1;
            }
        }
    }
}
