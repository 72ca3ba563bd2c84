using System;
using System.Globalization;
using System.Text;
using Xapian;

namespace XSearch
{

    /// <summary>
    /// The indexer/parser. It is a managed implementation of xapian.TermGenerator. This wrapper is not designed for seamless
    /// inter-operablility with <see cref="xapian.TermGenerator"/> - it exposes minimum functionality.
    /// </summary>
    public sealed class XIndexer : IDisposable
    {
        Document doc;
        Stem stemmer;
        WritableDatabase db;
        TermGenerator.flags flags;
        IndexerFlags indexerFlags;

        /// <summary>
        /// Flags for md.Index
        /// </summary>
        [Flags]
        public enum IndexerFlags
        {
            /// <summary>
            /// Do nothing special
            /// </summary>
            Default                 = 0x0000,

            /// <summary>
            /// Transform Danish characters (æ, ø, å) to Latin-ASCII (ae, oe, aa)
            /// </summary>
            DanishTransformation    = 0x0001,

            /// <summary>
            /// The name the indexing part uses for the Danish transformation
            /// </summary>
            XAPIAN_INDEXER_FLAG_BOOLEAN = DanishTransformation
        }

        /// <summary>
        /// Sets the max term length
        /// </summary>
        /// <value>The max term length.</value>
        public int MaxTermLength
        {
            get;
            set;
        }

        /// <summary>
        /// Sets the min term length
        /// </summary>
        /// <value>The min term length.</value>
        public int MinTermLength
        {
            get;
            set;
        }

        bool spellingInfo;
        bool danishTransformation;
        CultureInfo cultureInfo;

        /// <summary>
        /// Constructs the indexer
        /// </summary>
        public XIndexer()
        {
             // Terms longer than 64 or shorter than 1 character are skipped by TermPosting.
             MaxTermLength      = 64;
             MinTermLength      = 1;
             cultureInfo        = CultureInfo.InvariantCulture;
             flags              = 0;
             indexerFlags       = IndexerFlags.Default;
        }


        /// <summary>
        /// Dispose() lets you clean up
        /// </summary>
        public void Dispose()
        {
        }


        /// <summary>
        /// Sets the target document
        /// </summary>
        /// <param name="doc">Document</param>
        public void SetDocument(Document doc)
        {
            this.doc = doc;
        }

        /// <summary>
        /// Sets a this.stemmer
        /// </summary>
        /// <param name="stemmer">this.stemmer</param>
        public void SetStemmer(Stem stemmer)
        {
            this.stemmer = stemmer;
        }

        /// <summary>
        /// Sets a this.db
        /// </summary>
        /// <param name="db">this.db</param>
        public void SetDatabase(WritableDatabase db)
        {
            this.db = db;
        }

        /// <summary>
        /// Sets options
        /// </summary>
        /// <param name="toggle">Value of flags you wish to change</param>
        /// <param name="mask">Mask for a new flags</param>
        /// <returns>Previous options class instance</returns>
        public TermGenerator.flags SetFlags(TermGenerator.flags toggle, TermGenerator.flags mask)
        {
            // The new value keeps only the bits of the old one that are in mask, then flips the
            // bits in toggle. With mask equal to toggle, a set bit is cleared and a clear bit is
            // set; the previous flags are returned.
            TermGenerator.flags olf = flags;
            flags = (olf & mask) ^ toggle;
            return olf;
        }

        /// <summary>
        /// Sets indexer-specific options
        /// </summary>
        /// <param name="toggle">Value of flags you wish to change</param>
        /// <param name="mask">Mask for a new flags</param>
        /// <returns>Previous options class instance</returns>
        public IndexerFlags SetIndexerFlags(IndexerFlags toggle, IndexerFlags mask)
        {
            IndexerFlags old = indexerFlags;
            // Same keep-then-flip rule as SetFlags: passing the same flag as toggle and mask
            // inverts it, so two such calls in a row cancel each other.
            indexerFlags = (old & mask) ^ toggle;
            return old;
        }

        /// <summary>
        /// Sets the CultureInfo object to be used for all localized comparisons
        /// </summary>
        /// <param name="cultureInfo">The CultureInfo object to be used in all comparisons</param>
        public void SetCultureInfo(CultureInfo cultureInfo)
        {
            this.cultureInfo = cultureInfo;
            return;
        }

        /// <summary>
        /// Converts a string to lower case
        /// </summary>
        /// <param name="term">String to convert</param>
        /// <returns>String in lower case</returns>
        string TermToLower(string term)
        {
            return term.ToLower(cultureInfo);
        }

        /// <summary>
        /// Processes one term stored in termBuilder
        /// </summary>
        /// <param name="termBuilder">Current term</param>
        /// <param name="termOffset">Term offset in parsed text</param>
        /// <param name="termLength">Term length</param>
        /// <param name="termIndex">Term index</param>
        /// <param name="param">Parameter passed by XTextParser</param>
        /// <returns>True if parsing should continue, false otherwise</returns>
        bool TermPosting(StringBuilder termBuilder, int termOffset, int termLength, uint termIndex, object param)
        {
            // Terms outside the configured length range are dropped without a posting, but the
            // caller still advances the term index, so positions of later terms keep their gaps.
            if ((termLength >= MinTermLength) && (termLength <= MaxTermLength))
            {
                XIndexer that = (XIndexer)param;
                string term;

                // Folding is done in place on the parser's builder before lowercasing, so both the
                // raw posting and the stem see "ae", "oe", "aa" rather than the Danish letters.
                if (that.danishTransformation)
                {
                    XUtils.DanishToLatin(termBuilder);
                }

                term = termBuilder.ToString().ToLower(cultureInfo);
                that.doc.AddPosting(term, termIndex);

                // Terms starting with a digit get no stemmed posting; only the plain term is
                // stored for them. The stem is stored with the 'Z' prefix at the same position as
                // the plain term, so one position can carry two terms.
                if (that.stemmer != null && !Char.IsDigit(term[0]))
                {
                    StringBuilder stemm = new StringBuilder();

                    stemm.Append(XUtils.GetStemmPrefix());
                    stemm.Append(that.stemmer.Apply(term));
                    that.doc.AddPosting(stemm.ToString(), termIndex);
                }

                // Spelling data is only written when a database was set and FLAG_SPELLING is on,
                // as decided once per call in IndexText.
                if (this.spellingInfo)
                {
                    db.AddSpelling(term);
                }
            }

            // Always true, so the parser never stops early when indexing.
            return true;
        }

        /// <summary>
        /// Parses any arbitrary text and adds terms to the document
        /// </summary>
        /// <param name="text">The text to be parsed</param>
        public void IndexText(string text)
        {
            // Both switches are captured at the start of each parse, so flag or database changes
            // take effect on the next IndexText call, not during one.
            spellingInfo            = (db != null) && ((flags & TermGenerator.flags.FLAG_SPELLING) != 0);
            danishTransformation    = ((indexerFlags & IndexerFlags.DanishTransformation) != 0);

            // The indexer passes itself as the parser parameter; TermPosting reads its state
            // through that reference.
            XTextParser.Parse(text, this.TermPosting, this);
        }
    }
}
