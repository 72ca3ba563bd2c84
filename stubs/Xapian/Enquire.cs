// Stand-in for Xapian's Enquire, MSet and MSetIterator, written for this project: a query run on
// the Lucene.Net index, best match first.
using System;
using System.Collections.Generic;
using Lucene.Net.Index;
using Lucene.Net.Search;

namespace Xapian
{
    public sealed class Enquire : IDisposable
    {
        readonly Database database;
        Query query;

        public Enquire(Database database)
        {
            this.database = database;
        }

        public void SetQuery(Query query)
        {
            this.query = query;
        }

        /// <summary>The matches ranked first to first + maxitems - 1.</summary>
        public MSet GetMSet(uint first, uint maxitems)
        {
            List<MSetIterator.Hit> hits = new List<MSetIterator.Hit>();
            DirectoryReader reader = database.Reader();
            int wanted = (int)Math.Min((long)first + maxitems, reader.NumDocs);
            if (wanted > 0)
            {
                IndexSearcher searcher = new IndexSearcher(reader);
                TopDocs top = searcher.Search(query.LuceneQuery, wanted);
                for (int rank = (int)first; rank < top.ScoreDocs.Length; rank++)
                {
                    ScoreDoc scoreDoc = top.ScoreDocs[rank];
                    // Each hit's percentage is its score divided by the top score, so the best hit
                    // gets 100 here; Xapian itself gives the best hit less than 100 when it lacks
                    // some of the query's terms.
                    hits.Add(new MSetIterator.Hit
                    {
                        Rank = (uint)rank,
                        DocId = uint.Parse(searcher.Doc(scoreDoc.Doc).Get(Database.DocIdField)),
                        Percent = (int)Math.Round(100.0 * scoreDoc.Score / top.MaxScore),
                    });
                }
            }
            return new MSet(database, hits);
        }

        /// <summary>The query's terms that the matched document holds, in query order.</summary>
        public TermIterator GetMatchingTermsBegin(MSetIterator it)
        {
            Document doc = database.GetDocument(it.GetDocId());
            return new TermIterator(query.Terms.FindAll(doc.HasTerm), 0);
        }

        public TermIterator GetMatchingTermsEnd(MSetIterator it)
        {
            return new TermIterator(new List<string>(), 0);
        }

        /// <summary>
        /// This stub holds nothing to free, so the body is empty; Xapian's own Enquire releases its
        /// native object here.
        /// </summary>
        public void Dispose()
        {
        }
    }

    public sealed class MSet : IDisposable
    {
        readonly Database database;
        readonly List<MSetIterator.Hit> hits;

        internal MSet(Database database, List<MSetIterator.Hit> hits)
        {
            this.database = database;
            this.hits = hits;
        }

        public MSetIterator Begin()
        {
            return new MSetIterator(database, hits, 0);
        }

        public MSetIterator End()
        {
            return new MSetIterator(database, hits, hits.Count);
        }

        public void Dispose()
        {
        }
    }

    public sealed class MSetIterator : ListIterator
    {
        internal sealed class Hit
        {
            public uint Rank;
            public uint DocId;
            public int Percent;
        }

        readonly Database database;

        internal MSetIterator(Database database, List<Hit> hits, int index) : base(hits, index)
        {
            this.database = database;
        }

        Hit Current
        {
            get { return (Hit)items[index]; }
        }

        public uint GetRank()
        {
            return Current.Rank;
        }

        /// <summary>The match's score as a percentage of the best score.</summary>
        public int GetPercent()
        {
            return Current.Percent;
        }

        public uint GetDocId()
        {
            return Current.DocId;
        }

        public Document GetDocument()
        {
            return database.GetDocument(Current.DocId);
        }

        /// <summary>An iterator at the next match.</summary>
        public MSetIterator Next()
        {
            return new MSetIterator(database, (List<Hit>)items, index + 1);
        }
    }
}
