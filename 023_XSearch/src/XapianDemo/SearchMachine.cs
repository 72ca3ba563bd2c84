/*
 * Builds a Xapian index from RTF text stored in an EntityProperties table, queries it for the best
 * match, and finds where the matched terms sit in a document's text. IndexFile and IndexDatabase
 * open a writable database, which is in memory when DatabaseName is null and a created or
 * overwritten file otherwise. They turn each row's RTF into plain text with XRTFProcessor, pass it
 * through XIndexer and add one Xapian document per row, then keep the result in the database
 * field. Search, LoadDocumentRTF and GetIndexedTerms read that field, so an indexing call must
 * come first. Highlighting re-parses the plain text with XTextParser, the same parser XIndexer
 * uses, so term indexes line up with the stored positions.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Data.Linq;
using System.Data.OleDb;
using System.Drawing;
using System.Text;
using System.IO;
using Xapian;
using XSearch;

namespace XapianDemo
{
    /// <summary>
    /// LINQ to SQL maps only these three columns of EntityProperties; the indexers read mText
    /// through ToString() as RTF, and IndexFile builds the document data from the other two.
    /// </summary>
    [System.Data.Linq.Mapping.Table(Name="EntityProperties")]
    internal class Entity
    {
        [System.Data.Linq.Mapping.ColumnAttribute(Name = "ValueTextBlob")]
        public Object mText;

        [System.Data.Linq.Mapping.ColumnAttribute(Name = "EntityGUID")]
        public string entityguid;

        [System.Data.Linq.Mapping.ColumnAttribute(Name = "PropertyTagCode")]
        public string tagcode;

    }

    public sealed class SearchMachine : IDisposable
    {
        #region RTF HIGHLIGHTER

        /// <summary>
        /// Its fields are filled by HighlightTerms just before parsing, so HighlightProcessor
        /// depends on that call for its state.
        /// </summary>
        class RTFHighlighter
        {
            XRTFManipulator rtfManipulator;
            XUtils.EntriesCollection termsEntries;
            uint minPosition;
            uint maxPosition;

            /// <summary>
            /// Picks a highlight colour for a term if it's found in termsPositions
            /// </summary>
            /// <param name="termBuilder">Current term</param>
            /// <param name="termOffset">Term offset in parsed text</param>
            /// <param name="termLength">Term length</param>
            /// <param name="termIndex">Term index</param>
            /// <param name="param">Parameter passed by XTextParser</param>
            /// <returns>True if parsing should continue, false otherwise</returns>
            bool HighlightProcessor(StringBuilder termBuilder, int termOffset, int termLength, uint termIndex, object param)
            {
                // HighlightTerms passes the highlighter itself as the parser parameter, so that is
                // the same object as this.
                RTFHighlighter that = (RTFHighlighter)param;

                // XTextParser numbers terms from 1 in the same order XIndexer posted them, so
                // termIndex can be looked up directly among the PosInDocument keys; terms before
                // the first recorded position are skipped.
                if (termIndex >= that.minPosition && that.termsEntries.Contains(termIndex))
                {
                    Color highlightColor;

                    // The colour cycles over seven values by query position, which starts at 1:
                    // PosInQuery 1 gives 0 and the default Yellow, 2 gives 1 and Tan, 8 wraps back
                    // to 0 and Yellow.
                    switch ((that.termsEntries[termIndex].PosInQuery - 1) % 7)
                    {
                        case 1: // überwucht
                            highlightColor = Color.Tan;
                            break;
                        case 2: // diamant
                            highlightColor = Color.CornflowerBlue;
                            break;
                        case 3: // sonne
                            highlightColor = Color.SkyBlue;
                            break;
                        case 4: // krone
                            highlightColor = Color.Gold;
                            break;                                
                        case 5: // kleeblatt
                            highlightColor = Color.SeaGreen;
                            break;
                        case 6: // auto
                            highlightColor = Color.YellowGreen;
                            break;
                        default: // sanduhr?
                            highlightColor = Color.Yellow;
                            break;
                    }
                }

                // Returning false makes Parse stop, so scanning ends once the term at the highest
                // recorded position has been processed and the rest of the text is not read.
                return (termIndex < that.maxPosition);
            }

            /// <summary>
            /// Highlights the list of terms with specified positions
            /// </summary>
            /// <param name="fileName">Document data</param>
            /// <param name="termsEntries">Terms to highlight</param>
            /// <param name="data">RTF data stream</param>
            /// <param name="db">DataContext</param>
            public void HighlightTerms(string fileName, XUtils.EntriesCollection termsEntries, Stream data, DataContext db)
            {
                // The manipulator is built from the stored document data and the data context, and
                // the using block disposes it whether or not anything is parsed.
                this.rtfManipulator = new XRTFManipulator(fileName, db);
                using (this.rtfManipulator)
                {
                    // Null or empty entries skip the parse entirely; this guard also keeps Min and
                    // Max below from running on an empty sequence, which would throw.
                    if ((termsEntries != null) && (termsEntries.Count > 0))
                    {
                        this.termsEntries   = termsEntries;
                        // The lowest and highest document positions bound the scan: terms below
                        // the minimum are ignored and parsing stops at the maximum.
                        this.minPosition    = termsEntries.Min<XUtils.TermEntryValue, uint>(i => i.PosInDocument);
                        this.maxPosition    = termsEntries.Max<XUtils.TermEntryValue, uint>(i => i.PosInDocument);

                        XTextParser.Parse(rtfManipulator.PlainText, this.HighlightProcessor, this);
                    }
                }
            }
        }
        #endregion

        #region SERARCH OPTIONS

        /// <summary>
        /// A flags enum; UseWildCards is the only option Search acts on, adding FLAG_WILDCARD to
        /// the parser features.
        /// </summary>
        [Flags]
        public enum SearchOptions
        {
            Default     = 0x0000,
            UseWildCards = 0x0001,
        }

        #endregion

        /// <summary>
        /// Set on the first Dispose so a later call does not dispose the database again.
        /// </summary>
        bool disposed;
        Database database;
        string databaseName;

        /// <summary>
        /// Releases the index
        /// </summary>
        public void Dispose()
        {
            // Check to see if Dispose has already been called.
            if (!this.disposed)
            {
                //
                // Clean unmanaged data
                //
                if (database != null)
                    database.Dispose();

                // Note disposing has been done.
                disposed = true;
            }
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Sets database name. If this property is left null, an InMemory database
        /// will be created.
        /// </summary>
        /// <remarks>Otherwise a new persistent database (with the specified name)
        /// will be created</remarks>
        /// <value>The name of the database.</value>
        public string DatabaseName
        {
            get { return databaseName; }
            set { databaseName = value; }
        }

        /// <summary>
        /// Default constructor
        /// </summary>
        public SearchMachine()
        {
            database        = null;
            databaseName    = null;
        }

        /// <summary>
        /// Performs indexing
        /// </summary>
        /// <param name="fileName">File to be indexed</param>
        /// <param name="language">Document language</param>
        /// <param name="db">DataContext holding the entities to be indexed</param>
        public void IndexFile(string fileName, string language, DataContext db)
        {
            XRTFProcessor proc = null;

            // Each indexing call replaces the current index, so the previous database is disposed
            // before a new one is opened.
            if (database != null)
                database.Dispose();

            WritableDatabase memDatabase;

            if (DatabaseName == null)
            {                  
                memDatabase = InMemory.Open();
            }
            else
            {
                // DB_CREATE_OR_OVERWRITE replaces any existing database at that path, so every
                // call starts from an empty index.
                memDatabase = new WritableDatabase(databaseName, Xapian.Xapian.DB_CREATE_OR_OVERWRITE);
            }

            try
            {
                using (XIndexer md = new XIndexer())
                {
                    Stem stemmer;

                    if (language == null)
                    {
                        stemmer     = null;
                    }
                    else
                    {
                        stemmer     = new Stem(language);
                        if (XUtils.IsLanguageDanish(language))
                        {
                            md.SetIndexerFlags(
                                XIndexer.IndexerFlags.DanishTransformation,
                                XIndexer.IndexerFlags.DanishTransformation);
                        }
                    }

                    // additional parameter would be "document type" if we use other possible types - html, txt, xml, pdf, etc. 
                    md.SetIndexerFlags(
                        XIndexer.IndexerFlags.DanishTransformation,
                        XIndexer.IndexerFlags.DanishTransformation);
                    // The stemmer may be null; XIndexer then posts only the lower-cased terms and
                    // no Z-prefixed stems.
                    md.SetStemmer(stemmer);

                    // A using block accepts a null resource, so this works with or without a
                    // language and disposes the stemmer after all rows are indexed.
                    using (stemmer)
                    {
                        try
                        {
                            // One processor is reused for every row and disposed in the finally
                            // block even if indexing throws.
                            proc     = new XRTFProcessor();

                            // Rows with a null text blob are filtered out in the query itself.
                            foreach(Entity singleEntity in db.GetTable<Entity>().Where(e => e.mText != null))
                            {
                                using (Document doc = new Document())
                                {
                                    proc.LoadRichText(singleEntity.mText.ToString());

                                    // The document data is the entity GUID followed directly by
                                    // the tag code, with no separator between them.
                                    StringBuilder entityID = new StringBuilder(singleEntity.entityguid + singleEntity.tagcode);

                                    // The target document must be set before IndexText, because
                                    // the term callback posts every term into the current
                                    // document.
                                    md.SetDocument(doc);

                                    md.IndexText(proc.PlainText);

                                    doc.SetData(entityID.ToString());

                                    // AddDocument assigns the document ID that Search later
                                    // returns and LoadDocumentRTF takes.
                                    memDatabase.AddDocument(doc);
                                }
                            }
                        }
                        finally
                        {
                            if (proc != null)
                                proc.Dispose();
                        }
                    }
                }

                // For an in-memory index the writable database itself becomes the index, and
                // clearing memDatabase stops the finally block from disposing it; for a file the
                // writer is disposed and the same path is reopened as a read-only Database.
                if (DatabaseName == null)
                {
                    database = memDatabase;
                    memDatabase = null;
                }
                else
                {
                    memDatabase.Dispose();
                    memDatabase = null;
                    database = new Database(DatabaseName);
                }
            }
            finally
            {
                // Make sure that memory buffers are freed if an exception is raised
                if (memDatabase != null)
                {
                    memDatabase.Dispose();
                    memDatabase = null;
                }
            }
        }

        /// <summary>
        /// Works like IndexFile, but opens the Jet database file at fileName itself, skips null
        /// text rows inside the loop and stores fileName as every document's data.
        /// </summary>
        public void IndexDatabase(string fileName, string language)
        {
            XRTFProcessor proc = null;

            if (database != null)
                database.Dispose();

            WritableDatabase memDatabase;

            if (DatabaseName == null)
            {
                memDatabase = InMemory.Open();
            }
            else
            {
                memDatabase = new WritableDatabase(databaseName, Xapian.Xapian.DB_CREATE_OR_OVERWRITE);
            }

            try
            {
                using (XIndexer md = new XIndexer())
                {
                    Stem stemmer;

                    if (language == null)
                    {
                        stemmer     = null;
                    }
                    else
                    {
                        stemmer     = new Stem(language);
                        if (XUtils.IsLanguageDanish(language))
                        {
                            md.SetIndexerFlags(
                                XIndexer.IndexerFlags.DanishTransformation,
                                XIndexer.IndexerFlags.DanishTransformation);
                        }
                    }

                    // additional parameter would be "document type" if we use other possible types - html, txt, xml, pdf, etc. 
                    md.SetIndexerFlags(
                        XIndexer.IndexerFlags.DanishTransformation,
                        XIndexer.IndexerFlags.DanishTransformation);
                    md.SetStemmer(stemmer);

                    using (stemmer)
                    {
                        try
                        {
                            proc = new XRTFProcessor();

                            // The connection string is the Jet 4.0 OLE DB provider with fileName
                            // as its data source.
                            System.Data.OleDb.OleDbConnection db_conn = new System.Data.OleDb.OleDbConnection(
                                "Provider=Microsoft.Jet.OLEDB.4.0; data source=" + fileName);

                            DataContext db = new System.Data.Linq.DataContext(db_conn);
                            StringBuilder docData;

                            foreach (Entity singleEntity in db.GetTable<Entity>())
                            {
                                if (singleEntity.mText == null)
                                    continue;

                                using (Document doc = new Document())
                                {
                                    proc.LoadRichText(singleEntity.mText.ToString());
                                    // Every document from this call gets the same data, the
                                    // database file path, which LoadDocumentRTF later reads back
                                    // as its file name.
                                    docData = new StringBuilder(fileName);
                                    md.SetDocument(doc);
    
                                    md.IndexText(proc.PlainText);

                                    doc.SetData(docData.ToString());

                                    memDatabase.AddDocument(doc);
                                }
                            }
                        }
                        finally
                        {
                            if (proc != null)
                                proc.Dispose();
                        }
                    }
                }

                if (DatabaseName == null)
                {
                    database = memDatabase;
                    memDatabase = null;
                }
                else
                {
                    memDatabase.Dispose();
                    memDatabase = null;
                    database = new Database(DatabaseName);
                }
            }
            finally
            {
                // Make sure that memory buffers are freed if an exception is raised
                if (memDatabase != null)
                {
                    memDatabase.Dispose();
                    memDatabase = null;
                }
            }
        }

        /// <summary>
        /// Runs the query against the index and reports the best matching document.
        /// </summary>
        /// <param name="queryString">Query string (supposed to be plain text, not RTF)</param>
        /// <param name="language">Query language, null for no stemming</param>
        /// <param name="searchOptions">Search options</param>
        /// <param name="queryDescription">Description of the parsed query</param>
        /// <param name="matchingTerms">Terms of the best matching document that matched the query</param>
        /// <param name="textOutput">Text describing the search result</param>
        /// <returns>ID of the best matching document, -1 if nothing was found</returns>
        public int Search(
            string queryString,
            string language,
            SearchOptions searchOptions,
            out string queryDescription,
            out StringCollection matchingTerms,
            out string textOutput)
        {
            // Stays at -1 unless a match is found.
            int docId = -1;// empty

            // Throws until IndexFile or IndexDatabase has built an index.
            if (database == null)
                throw new ApplicationException("Create document index first");

            // Left null when nothing matches, so callers must check it before use.
            matchingTerms = null;

            using (Enquire enquire = new Enquire(database))
            {
                using (QueryParser qp = new QueryParser())
                {
                    Stem stemmer;

                    if (language == null)
                        stemmer = null;
                    else
                        stemmer = new Stem(language);

                    using (stemmer)
                    {
                        // The parser is given the database so it can expand wildcard terms when
                        // FLAG_WILDCARD is set.
                        qp.SetDatabase(database);
                        if (stemmer != null)
                        {
                            qp.SetStemmer(stemmer);
                            // With a stemmer, STEM_SOME lets the parser produce Z-prefixed stemmed
                            // terms like those XIndexer posts; without one, only exact terms are
                            // searched.
                            qp.SetStemmingStrategy(QueryParser.stem_strategy.STEM_SOME);
                        }
                        else
                        {
                            qp.SetStemmingStrategy(QueryParser.stem_strategy.STEM_NONE);
                        }

                        // The query always goes through DanishToLatin, whatever the language, so
                        // for example æ becomes ae before parsing.
                        queryString =
                            XUtils.DanishToLatin(queryString);

                        // The parser accepts boolean operators, quoted phrases and the +/- love
                        // and hate prefixes.
                        QueryParser.feature_flag flags =
                            QueryParser.feature_flag.FLAG_BOOLEAN |
                            QueryParser.feature_flag.FLAG_PHRASE |
                            QueryParser.feature_flag.FLAG_LOVEHATE;

                        if ((searchOptions & SearchOptions.UseWildCards) != 0)
                        {
                            flags |= QueryParser.feature_flag.FLAG_WILDCARD;
                        }

                        using (Query query = qp.ParseQuery(queryString, (uint)flags))
                        {
                            queryDescription    = query.GetDescription();
                            enquire.SetQuery(query);

                            StringBuilder sb    = new StringBuilder();

                            // Only the top-ranked document is fetched, because the method reports
                            // a single best match.
                            using (MSet mset = enquire.GetMSet(0, 1))
                            {
                                MSetIterator endSet = mset.End();
                                MSetIterator beginSet = mset.Begin();

                                if (beginSet == endSet)
                                {
                                    sb.Append("No matching documents found");
                                }
                                else
                                {

                                    sb.AppendFormat("\r\nrank: {0}; relevance: {1}; documentId: {2}; documentData: {3}",
                                        beginSet.GetRank(), beginSet.GetPercent(), beginSet.GetDocId(),
                                        beginSet.GetDocument().GetData());

                                    // These are the query terms present in the best document,
                                    // which may include Z-prefixed stems; LoadDocumentRTF can take
                                    // them as its terms to highlight.
                                    matchingTerms = XUtils.GetMatchingTerms(enquire, beginSet);

                                    docId = (int)beginSet.GetDocId();
                                }
                            }

                            textOutput = sb.ToString();
                        }
                    }
                }
            }
            return docId;
        }

        /// <summary>
        /// Loads the specified document and locates the terms that matched the search query
        /// (you used earlier for Search function)
        /// </summary>
        /// <param name="documentId">Document ID</param>
        /// <param name="termsToHighlight">The list of terms to be highlighted (typically, terms from search query)</param>
        /// <param name="rtfStream">RTF data stream</param>
        /// <param name="db">DataContext</param>
        public void LoadDocumentRTF(uint documentId, StringCollection termsToHighlight, Stream rtfStream, DataContext db)
        {
            // The stored document data serves as the file name: a database path for IndexDatabase,
            // or GUID plus tag code for IndexFile.
            string fileName = database.GetDocument(documentId).GetData();

            XUtils.EntriesCollection highlightedTerms   = null;

            if (termsToHighlight != null)
            {
                // A null term list leaves highlightedTerms null, and HighlightTerms then skips
                // parsing.
                highlightedTerms    =
                    XUtils.BuildTermsPositionsUnion(database, documentId, termsToHighlight);
            }

            RTFHighlighter rtfHighlighter   = new RTFHighlighter();

            rtfHighlighter.HighlightTerms(fileName, highlightedTerms, rtfStream, db);

            return;
        }


        /// <summary>
        /// Lists the distinct terms stored for one document, including any Z-prefixed stems, and
        /// throws if no index has been built.
        /// </summary>
        public string[] GetIndexedTerms(uint documentId2)
        {
            if (database == null)
                throw new ApplicationException("Create document index first");

            HashSet<string> hashset = new HashSet<string>();

            // Reads the terms of the document documentId2 alone; each term is listed once.
            using (Document doc = database.GetDocument(documentId2))
            {
                TermIterator te = doc.TermListEnd();
                int i = 0;
                for (TermIterator t = doc.TermListBegin(); t != te; t++)
                {
                    hashset.Add(t.GetTerm());
                    i++;
                }
            }

            // The array comes from the hash set, so its order carries no meaning.
            return hashset.ToArray();
        }

    }
}
