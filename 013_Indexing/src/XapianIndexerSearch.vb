''' <summary>
''' The searching half of XapianIndexer. Queries are read as the search machine of XSearch reads
''' them: the Danish letters folded as at indexing, plain words searched by their Danish stem.
''' </summary>
Partial Public Class XapianIndexer

	''' <summary>
	''' Every document that the words find, best match first.
	''' </summary>
	Public Function Search(searchTerm As String) As IndexDocData() Implements Indexer.Search
		mWriteLog("XapianIndexer:Search() searchTerm:" & searchTerm)
		Using enquire As New Xapian.Enquire(mWriteDb), parser As New Xapian.QueryParser, st As New Xapian.Stem("danish")
			parser.SetDatabase(mWriteDb)
			parser.SetStemmer(st)
			parser.SetStemmingStrategy(Xapian.QueryParser.stem_strategy.STEM_SOME)
			Dim flags = Xapian.QueryParser.feature_flag.FLAG_BOOLEAN Or Xapian.QueryParser.feature_flag.FLAG_PHRASE Or Xapian.QueryParser.feature_flag.FLAG_LOVEHATE
			Using query = parser.ParseQuery(XSearch.XUtils.DanishToLatin(searchTerm), CUInt(flags))
				enquire.SetQuery(query)
				Using mset = enquire.GetMSet(0, mWriteDb.GetLastDocId)
					Return ToArray(New IndexDocDataIterator(mset.Begin, mset.End))
				End Using
			End Using
		End Using
	End Function

	''' <summary>
	''' The match of the document indexed for indexDocData, or Nothing when there is none.
	''' AddToIndex indexes the hash code of the data's key as a word, so the documents holding that
	''' word are looked up and the one whose data is equal is taken.
	''' </summary>
	Private Function GetDocument(indexDocData As IndexDocData) As Xapian.MSetIterator
		mWriteLog("XapianIndexer:GetDocument()")
		Using enquire As New Xapian.Enquire(mWriteDb), parser As New Xapian.QueryParser
			Using query = parser.ParseQuery(indexDocData.Key.GetHashCode.ToString, 0)
				enquire.SetQuery(query)
				Using mset = enquire.GetMSet(0, mWriteDb.GetLastDocId)
					Dim hit = mset.Begin
					Do Until hit.Equals(mset.End)
						If indexDocData.IsEqualTo(New IndexDocData(hit.GetDocument.GetData)) Then
							Return hit
						End If
						hit = hit.Next
					Loop
				End Using
			End Using
		End Using
		Return Nothing
	End Function
End Class
