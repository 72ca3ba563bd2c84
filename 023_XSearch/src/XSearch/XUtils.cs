using System;
using System.Collections.Specialized;
using System.Collections.ObjectModel;
using System.Text;
using Xapian;

namespace XSearch
{
    /// <summary>
    /// A set of static supplementary functions
    /// </summary>
    public sealed class XUtils
    {
        /// <summary>
        /// A value type to hold entries of terms - the position in the
        /// original text and query (in simple search(?) the query position
        /// is unimporatnt
        /// </summary>
        public sealed class TermEntryValue
        {
            uint posInDocument;
            uint posInQuery;
            bool isStemm;

            public uint PosInDocument
            {
                get { return posInDocument; }
            }

            public uint PosInQuery
            {
                get { return posInQuery; }
            }

            public bool IsStemm
            {
                get { return isStemm; }
            }

            public TermEntryValue(uint posInDocument, uint posInQuery, bool isStemm)
            {
                this.posInDocument  = posInDocument;
                this.posInQuery     = posInQuery;
                this.isStemm        = isStemm;
            }

            public void UpdateEntry(uint newPosInQuery, bool newIsStemm)
            {
                isStemm             = newIsStemm;
                posInQuery          = newPosInQuery;
            }
        }

        /// <summary>
        /// A collection to hold term entries, keyed to their position in original text
        /// </summary>
        public sealed class EntriesCollection: KeyedCollection<uint, TermEntryValue> //KeyedCollection seems to be handy
        {
            // The parameterless constructor of the base class creates a collection that 
            // uses the default EqualityComparer for the key type.
            public EntriesCollection() : base()
            {
            }

            // This is the only method that absolutely must be overridden, because without it 
            // the KeyedCollection cannot extract the keys from the items. 
            //
            protected override uint GetKeyForItem(TermEntryValue item)
            {
                // Entries are keyed by document position, so only one entry per position can exist
                // and adding a second throws.
                return item.PosInDocument;
            }
        }

        /// <summary>
        /// Builds a union of locations for all terms in query string
        /// </summary>
        /// <param name="db">Database to use</param>
        /// <param name="documentId">ID of the document to process</param>
        /// <param name="queryTerms">Terms in query</param>
        /// <returns>Collection of term entries, keyed to their position in original text</returns>
        public static EntriesCollection BuildTermsPositionsUnion(
            Database db, uint documentId, StringCollection queryTerms)
        {
            EntriesCollection termEntries   = new EntriesCollection();
            uint posInQuery                 = 1;

            foreach(string term in queryTerms)
            {
                // Terms absent from the whole index are skipped but still consume a query
                // position.
                PostingIterator docList =
                    db.PostListBegin(term);

                if (docList != db.PostListEnd(term))
                {

                    // SkipTo moves to the first posting at or after documentId; if this document
                    // lacks the term, the term is skipped but still consumes a query position.
                    docList.SkipTo(documentId);

                    if (docList == db.PostListEnd(term) || docList.GetDocId() != documentId)
                    {
                        posInQuery++;
                        continue;
                    }

                    bool isStemm            = IsStemm(term);

                    for (PositionIterator termList = docList.PositionListEnd(), position = docList.PositionListBegin();
                        position != termList; position++)
                    {
                        uint positionInDocument     = position.GetTermPos();

                        if (termEntries.Contains(positionInDocument))
                        {
                            // When a plain term and its stem share a position, the plain term's
                            // entry wins whichever comes first.
                            if (!isStemm && termEntries[positionInDocument].IsStemm )
                            {
                                termEntries[positionInDocument].UpdateEntry(posInQuery, isStemm);
                            }
                            continue;
                        }

                        termEntries.Add(new TermEntryValue(positionInDocument, posInQuery, isStemm));
                    }
                }

                posInQuery++;
            }

            return termEntries;
        }

        /// <summary>
        /// Returns a list of query terms
        /// </summary>
        /// <param name="query">Query to parse</param>
        /// <returns>Collection of strings</returns>
        public static StringCollection GetQueryTerms(Query query)
        {
            StringCollection queryTerms = new StringCollection();

            for (TermIterator t = query.GetTermsBegin(), te = query.GetTermsEnd();
                t != te; t++)
            {
                queryTerms.Add(t.GetTerm());
            }

            return queryTerms;
        }

        /// <summary>
        /// Returns a list of matching terms
        /// </summary>
        /// <param name="enquire">Enquire instance</param>
        /// <param name="msetIterator">Retrieved set to process</param>
        /// <returns>Collection of strings</returns>
        public static StringCollection GetMatchingTerms(Enquire enquire, MSetIterator msetIterator)
        {
            StringCollection queryTerms = new StringCollection();

            for (TermIterator t = enquire.GetMatchingTermsBegin(msetIterator),
                te = enquire.GetMatchingTermsEnd(msetIterator); t != te; t++)
            {
                queryTerms.Add(t.GetTerm());
            }

            return queryTerms;
        }

        /// <summary>
        /// Returns the stemm prefix in use
        /// </summary>
        /// <returns>Stem prefix</returns>
        public static char GetStemmPrefix()
        {
            // Uppercase 'Z' prefix; indexed terms are lowercased, so a plain term cannot start
            // with it.
            return 'Z';
        }

        /// <summary>
        /// Determines whether the specified term is a stem.
        /// </summary>
        /// <param name="term">The term to check out.</param>
        /// <returns>
        /// 	<c>true</c> if specified term is a stem; otherwise, <c>false</c>.
        /// </returns>
        public static bool IsStemm(string term)
        {
            bool rc = false;
            // The empty string is not a stem.
            if (term.Length > 0)
            {
                if (term[0] == XUtils.GetStemmPrefix())
                {
                    rc                  = true;
                }
            }

            return rc;
        }

        /// <summary>
        /// Gets all available stemmers
        /// </summary>
        /// <returns>Array of available languages</returns>
        public static string[] GetAvailableLanguages()
        {
            string[] rc                 = Stem.GetAvailableLanguages().Split(' ');
            return  rc;
        }

        /// <summary>
        /// Checks whether the language is Danish
        /// </summary>
        /// <param name="language">The language to check</param>
        /// <returns>True if the language is Danish, false otherwise</returns>
        public static bool IsLanguageDanish(string language)
        {
            // Case-insensitive: "Danish" and "DANISH" both count.
            return (0 == String.Compare(language, "danish", true));
        }

        /// <summary>
        /// Transform a text in Danish language to Latin-ASCII transcription
        /// </summary>
        /// <param name="text">Danish language text</param>
        public static void DanishToLatin(StringBuilder text)
        {
            // Replacement is case-sensitive; uppercase forms are handled separately with a
            // capitalised second letter, e.g. "Ø" becomes "Oe".
            text.Replace("æ", "ae");
            text.Replace("å", "aa");
            text.Replace("ø", "oe");
            text.Replace("Æ", "Ae");
            text.Replace("Å", "Aa");
            text.Replace("Ø", "Oe");
        }

        /// <summary>
        /// Transform a text in Danish language to Latin-ASCII transcription
        /// </summary>
        /// <param name="text">Danish language text</param>
        public static string DanishToLatin(string text)
        {
            StringBuilder rc = new StringBuilder(text);

            DanishToLatin(rc);

            return  rc.ToString();
        }
    }
}
