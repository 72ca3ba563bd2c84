// Stand-in for Xapian's Database, WritableDatabase and InMemory, written for this project: a Xapian
// document store kept as a Lucene.Net index, in a folder on disk or in memory.
using System;
using System.Collections.Generic;
using System.Globalization;
using Lucene.Net.Analysis.Core;
using Lucene.Net.Documents;
using Lucene.Net.Index;
using Lucene.Net.Search;
using Lucene.Net.Store;
using Lucene.Net.Util;
using LuceneDocument = Lucene.Net.Documents.Document;

namespace Xapian
{
    /// <summary>Open modes of a WritableDatabase.</summary>
    public static class Xapian
    {
        public const int DB_CREATE_OR_OPEN = 1;
        public const int DB_CREATE_OR_OVERWRITE = 3;
    }

    /// <summary>
    /// A read-only view of an index. Each Xapian document is one Lucene document with the fields
    /// docid (the Xapian id), data, postings (the document's terms with their positions, as text)
    /// and terms (the indexed terms, each at its Xapian position).
    /// </summary>
    public class Database : IDisposable
    {
        internal const string DocIdField = "docid";
        internal const string DataField = "data";
        internal const string PostingsField = "postings";
        internal const string TermsField = "terms";
        internal const string LastDocIdKey = "lastdocid";

        internal Directory directory;
        protected DirectoryReader reader;

        internal Database(Directory directory)
        {
            this.directory = directory;
        }

        public Database(string path) : this(FSDirectory.Open(path))
        {
            reader = DirectoryReader.Open(directory);
        }

        /// <summary>The current reader; a writable database reopens it to see its own changes.</summary>
        internal virtual DirectoryReader Reader()
        {
            return reader;
        }

        internal static string Id(uint docid)
        {
            return docid.ToString(CultureInfo.InvariantCulture);
        }

        public virtual uint GetLastDocId()
        {
            string last;
            if (Reader().IndexCommit.UserData.TryGetValue(LastDocIdKey, out last))
                return uint.Parse(last, CultureInfo.InvariantCulture);
            return 0;
        }

        /// <summary>All Lucene documents matching the query, in Xapian id order.</summary>
        internal List<Document> Find(Lucene.Net.Search.Query query)
        {
            List<Document> found = new List<Document>();
            DirectoryReader current = Reader();
            if (current.NumDocs > 0)
            {
                IndexSearcher searcher = new IndexSearcher(current);
                foreach (ScoreDoc hit in searcher.Search(query, current.NumDocs).ScoreDocs)
                    found.Add(Document.FromLucene(searcher.Doc(hit.Doc)));
            }
            found.Sort((a, b) => a.DocId.CompareTo(b.DocId));
            return found;
        }

        public Document GetDocument(uint docid)
        {
            List<Document> found = Find(new TermQuery(new Term(DocIdField, Id(docid))));
            if (found.Count == 0)
                throw new ArgumentException("Document " + docid + " not found");
            return found[0];
        }

        /// <summary>The documents that hold the term, each with the term's positions in it.</summary>
        public PostingIterator PostListBegin(string term)
        {
            return new PostingIterator(Find(new TermQuery(new Term(TermsField, term))), term, 0);
        }

        public PostingIterator PostListEnd(string term)
        {
            return new PostingIterator(new List<Document>(), term, 0);
        }

        public virtual void Dispose()
        {
            if (reader != null)
            {
                reader.Dispose();
                reader = null;
            }
            if (directory != null)
            {
                directory.Dispose();
                directory = null;
            }
        }
    }

    /// <summary>A database that takes documents; ids count up from 1 and are never reused.</summary>
    public class WritableDatabase : Database
    {
        IndexWriter writer;
        uint lastDocId;
        readonly Dictionary<string, int> spellings = new Dictionary<string, int>();

        internal WritableDatabase(Directory directory, OpenMode mode) : base(directory)
        {
            if (mode == OpenMode.CREATE_OR_APPEND && DirectoryReader.IndexExists(directory))
            {
                using (DirectoryReader existing = DirectoryReader.Open(directory))
                {
                    string last;
                    if (existing.IndexCommit.UserData.TryGetValue(LastDocIdKey, out last))
                        lastDocId = uint.Parse(last, CultureInfo.InvariantCulture);
                }
            }
            IndexWriterConfig config = new IndexWriterConfig(LuceneVersion.LUCENE_48, new KeywordAnalyzer());
            config.OpenMode = mode;
            writer = new IndexWriter(directory, config);
            // The database exists on disk from here on, so a Database can open it at once.
            Flush();
        }

        public WritableDatabase(string path, int action)
            : this(FSDirectory.Open(path), action == Xapian.DB_CREATE_OR_OVERWRITE ? OpenMode.CREATE : OpenMode.CREATE_OR_APPEND)
        {
        }

        internal override DirectoryReader Reader()
        {
            lock (writer)
            {
                if (reader == null)
                {
                    reader = DirectoryReader.Open(writer, true);
                }
                else
                {
                    DirectoryReader changed = DirectoryReader.OpenIfChanged(reader, writer, true);
                    if (changed != null)
                    {
                        reader.Dispose();
                        reader = changed;
                    }
                }
                return reader;
            }
        }

        public override uint GetLastDocId()
        {
            return lastDocId;
        }

        public uint AddDocument(Document doc)
        {
            lock (writer)
            {
                lastDocId++;
                writer.AddDocument(doc.ToLucene(lastDocId));
                return lastDocId;
            }
        }

        public void ReplaceDocument(uint docid, Document doc)
        {
            lock (writer)
            {
                writer.UpdateDocument(new Term(DocIdField, Id(docid)), doc.ToLucene(docid));
                if (docid > lastDocId)
                    lastDocId = docid;
            }
        }

        public void DeleteDocument(uint docid)
        {
            lock (writer)
            {
                writer.DeleteDocuments(new Term(DocIdField, Id(docid)));
            }
        }

        /// <summary>Counts a word for spelling data; the counts live as long as this object.</summary>
        public void AddSpelling(string word)
        {
            int count;
            spellings.TryGetValue(word, out count);
            spellings[word] = count + 1;
        }

        /// <summary>Commits the changes, with the last id, to the index.</summary>
        public void Flush()
        {
            lock (writer)
            {
                writer.SetCommitData(new Dictionary<string, string> { { LastDocIdKey, Id(lastDocId) } });
                writer.Commit();
            }
        }

        public override void Dispose()
        {
            if (writer != null)
            {
                Flush();
                if (reader != null)
                {
                    reader.Dispose();
                    reader = null;
                }
                writer.Dispose();
                writer = null;
            }
            base.Dispose();
        }
    }

    /// <summary>Databases held in memory only.</summary>
    public static class InMemory
    {
        public static WritableDatabase Open()
        {
            return new WritableDatabase(new RAMDirectory(), OpenMode.CREATE);
        }
    }
}
