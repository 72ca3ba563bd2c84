// Tests of 023_XSearch: Danish rich text indexed through XIndexer, as the indexing part does it,
// and found again the way the search machine asks.
using System.Collections.Generic;
using Xapian;
using XSearch;
using Xunit;

public class XSearchTests
{
    /// <summary>
    /// The words go through XUtils.DanishToLatin and then a Danish-stemming QueryParser with
    /// boolean operators enabled. The data strings of at most the first 10 matches are returned in
    /// rank order.
    /// </summary>
    static List<string> Find(Database db, string words)
    {
        List<string> found = new List<string>();
        using (Enquire enquire = new Enquire(db))
        using (QueryParser qp = new QueryParser())
        using (Stem stemmer = new Stem("danish"))
        {
            qp.SetDatabase(db);
            qp.SetStemmer(stemmer);
            // STEM_SOME stems query terms except capitalised ones, which lets an inflected form
            // match another form of the same word.
            qp.SetStemmingStrategy(QueryParser.stem_strategy.STEM_SOME);
            // DanishToLatin runs on the query text only here; the "søen" lookup checks that it
            // agrees with the DanishTransformation flag set on the indexer.
            using (Query query = qp.ParseQuery(XUtils.DanishToLatin(words), (uint)QueryParser.feature_flag.FLAG_BOOLEAN))
            {
                enquire.SetQuery(query);
                using (MSet mset = enquire.GetMSet(0, 10))
                {
                    for (MSetIterator it = mset.Begin(); it != mset.End(); it = it.Next())
                        found.Add(it.GetDocument().GetData());
                }
            }
        }
        return found;
    }

    [Fact]
    public void DanishTextIsFoundByWordAndByInflectedForm()
    {
        string[] texts =
        {
            @"{\rtf1\ansi Huset ved s\'f8en er r\'f8dt.\par}",
            @"{\rtf1\ansi Bilerne k\'f8rer hurtigt p\'e5 vejen.\par}",
            @"{\rtf1\ansi Jens' cykel st\'e5r i g\'e5rden.\par}",
        };
        using (WritableDatabase db = InMemory.Open())
        using (Stem stemmer = new Stem("danish"))
        using (XRTFProcessor rtf = new XRTFProcessor())
        {
            for (int i = 0; i < texts.Length; i++)
            {
                // A fresh indexer and document for each text, so terms from one text never land in
                // another document.
                using (XIndexer indexer = new XIndexer())
                using (Document doc = new Document())
                {
                    indexer.SetIndexerFlags(XIndexer.IndexerFlags.DanishTransformation, XIndexer.IndexerFlags.DanishTransformation);
                    indexer.SetStemmer(stemmer);
                    indexer.SetDocument(doc);
                    // The RTF is reduced to plain text before indexing; the data string "textN" is
                    // what Find returns.
                    rtf.LoadRichText(texts[i]);
                    indexer.IndexText(rtf.PlainText);
                    doc.SetData("text" + i);
                    db.AddDocument(doc);
                }
            }

            Assert.Equal(new[] { "text0" }, Find(db, "søen"));
            Assert.Equal(new[] { "text1" }, Find(db, "bil"));
            // The test expects "husene" and "Huset" to share a Danish stem, so the inflected form
            // finds text0.
            Assert.Equal(new[] { "text0" }, Find(db, "husene"));
            // A word found in none of the texts gives no match.
            Assert.Empty(Find(db, "toget"));
            // A word that ends in an apostrophe stays apart from the next word.
            Assert.Equal(new[] { "text2" }, Find(db, "cykel"));
        }
    }
}
