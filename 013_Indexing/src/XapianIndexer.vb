' Wraps a Xapian writable database as an Indexer. The constructor opens or creates the database at
' the given path, and the database stays open until Dispose. AddToIndex, UpdateIndex and
' DeleteFromIndex each write under a lock on the instance. Each stored document carries an
' IndexDocData string as its data, and its terms come from Danish-stemmed text plus the key's hash
' code. UpdateIndex and DeleteFromIndex find existing entries through GetDocument. Every write,
' including one that changes nothing, records the caller's version in mIndexVersion.
Imports System.IO
Imports Utility

Partial Public Class XapianIndexer
	Implements Indexing.Indexer
	Implements IDisposable

	Private mWriteDb As Xapian.WritableDatabase
	Private mFilepath As String = ""
	Private mIndexVersion As Integer
	Private mIndexVersionKey As String = "{E4848CC7-4646-4e83-8CF3-944233C7F591}"
	Private mWriteLog As Func(Of String, Object)
	Private mIsNew As Boolean = True


	''' <summary>
	''' The database is opened here, so a new instance is ready for writes straight away.
	''' </summary>
	Public Sub New(ByVal filePath As String, ByVal version As Integer, writeLog As Func(Of String, Object))
		Me.mFilepath = filePath
		Me.mIndexVersion = version
		Me.mWriteLog = writeLog
		MakeReady()
	End Sub


	Private ReadOnly Property WriteDB As Xapian.Database
		Get
			mWriteLog("XapianIndexer:WriteDB() - get")
			Return mWriteDb
		End Get
	End Property
	Public ReadOnly Property IndexVersion As Integer Implements Indexer.IndexVersion
		Get
			mWriteLog("XapianIndexer:WriteDB() - get mIndexVersion:" & mIndexVersion.ToString)
			Return Me.mIndexVersion
		End Get
	End Property
	Public Sub Dispose() Implements IDisposable.Dispose, Indexer.Dispose
		mWriteLog("XapianIndexer:Dispose()")
		' Dispose flushes and closes the database and then deletes its whole directory, so nothing
		' on disk outlives the instance. A second call does nothing because mWriteDb is set to
		' Nothing.
		If Me.mWriteDb IsNot Nothing Then
			mWriteDb.Flush()
			mWriteDb.Dispose()
			mWriteDb = Nothing
			' Collecting and waiting for finalizers gives any remaining Xapian wrapper objects a
			' chance to release their files before the directory is deleted.
			GC.Collect()
			GC.WaitForPendingFinalizers()
			Directory.Delete(Me.mFilepath, True)
		End If
	End Sub

	Private Sub MakeReady() Implements Indexer.MakeReady
		mWriteLog("XapianIndexer:MakeReady()")
		' DB_CREATE_OR_OPEN reuses an existing database at the path or creates a new one.
		Me.mWriteDb = New Xapian.WritableDatabase(Me.mFilepath, Xapian.Xapian.DB_CREATE_OR_OPEN)
	End Sub
	''' <summary>
	''' Walks an MSet from begin to end and turns each match's document data into an IndexDocData.
	''' </summary>
	Private Class IndexDocDataIterator
		Implements IEnumerator(Of IndexDocData)

		Private mBegin As Xapian.MSetIterator
		Private mEnd As Xapian.MSetIterator
		Public Sub New(begin As Xapian.MSetIterator, endIt As Xapian.MSetIterator)
			mBegin = begin
			mEnd = endIt
		End Sub
		Public ReadOnly Property Current As IndexDocData Implements IEnumerator(Of IndexDocData).Current
			Get
				Return New IndexDocData(mCurrent.GetDocument.GetData)
			End Get
		End Property
		Private ReadOnly Property IEnumerator_Current As Object Implements IEnumerator.Current
			Get
				Return New IndexDocData(mCurrent.GetDocument.GetData)
			End Get
		End Property
		Dim mCurrent As Xapian.MSetIterator = Nothing
		Dim mNext As IndexDocData
		''' <summary>
		''' The first call positions at mBegin, and later calls advance only while not at mEnd. For
		''' an empty MSet, where begin equals end, the first call returns False.
		''' </summary>
		Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
			If mCurrent Is Nothing Then
				mCurrent = mBegin
			Else
				If mCurrent.Equals(mEnd) = False Then
					mCurrent = mCurrent.Next
				End If
			End If
			Return mCurrent.Equals(mEnd) = False
		End Function

		''' <summary>
		''' Clearing mCurrent makes the next MoveNext start again at mBegin.
		''' </summary>
		Public Sub Reset() Implements IEnumerator.Reset
			mCurrent = Nothing
		End Sub

#Region "IDisposable Support"
		Private disposedValue As Boolean = False ' Dette udregner, hvis redundante kald er noget

		' IDisposable
		Protected Overridable Sub Dispose(disposing As Boolean)
			If Not disposedValue Then
			End If
			disposedValue = True
		End Sub

		Public Sub Dispose() Implements IDisposable.Dispose
			' Dette kode tilf¿jes for korrekt imolementering af det afbrydende mønster.
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub
#End Region
	End Class
	''' <summary>
	''' Drains the enumerator from its current position into an array.
	''' </summary>
	Private Function ToArray(enumerator As IndexDocDataIterator) As IndexDocData()
		mWriteLog("XapianIndexer:ToArray()")
		Dim retur = New List(Of IndexDocData)
		Do While enumerator.MoveNext
			retur.Add(enumerator.Current)
		Loop
		Return retur.ToArray
	End Function
	
	Public Sub AddToIndex(indexDocData As IndexDocData, text As String, indexVersion As Integer) Implements Indexer.AddToIndex
		' UpdateIndex calls this method while it already holds the same lock, which works because
		' SyncLock is reentrant on one thread.
		SyncLock Me
			Dim newId As UInt32 = 0

			Using indexer As New XSearch.XIndexer
				Dim st As New Xapian.Stem("danish")
				indexer.SetIndexerFlags(XSearch.XIndexer.IndexerFlags.XAPIAN_INDEXER_FLAG_BOOLEAN, XSearch.XIndexer.IndexerFlags.XAPIAN_INDEXER_FLAG_BOOLEAN)
				indexer.SetStemmer(st)

				Using doc As New Xapian.Document
					indexer.SetDocument(doc)
					' The key's hash code is indexed as one more term alongside the stemmed text.
					indexer.IndexText(text & " " & indexDocData.Key.GetHashCode.ToString)
					doc.SetData(indexDocData.ToString)
					newId = mWriteDb.AddDocument(doc)
				End Using

			End Using
			mIndexVersion = indexVersion
		End SyncLock
	End Sub

	Public Sub UpdateIndex(indexDocData As IndexDocData, text As String, indexVersion As Integer) Implements Indexer.UpdateIndex
		mWriteLog("XapianIndexer:UpdateIndex()")
		SyncLock Me
			Dim documentToReplace = GetDocument(indexDocData)
			If documentToReplace Is Nothing Then
				AddToIndex(indexDocData, text, indexVersion)
			Else
				mWriteLog("XapianIndexer:UpdateIndex() - Me.WriteDB.GetDocument(documentToReplace.GetDocId)")
				Dim doc As Xapian.Document = WriteDB.GetDocument(documentToReplace.GetDocId)
				' The document is rebuilt only when the stored data matches indexDocData by
				' IsEqualTo. Otherwise nothing is written, but the version below is still updated.
				If indexDocData.IsEqualTo(New IndexDocData(doc.GetData)) Then
					' Terms and values are cleared first, so terms from the old text do not
					' survive next to the new ones.
					doc.ClearTerms()
					doc.ClearValues()
					Using indexer As New XSearch.XIndexer
						Dim st As New Xapian.Stem("danish")
						indexer.SetIndexerFlags(XSearch.XIndexer.IndexerFlags.XAPIAN_INDEXER_FLAG_BOOLEAN, XSearch.XIndexer.IndexerFlags.XAPIAN_INDEXER_FLAG_BOOLEAN)
						indexer.SetStemmer(st)
						indexer.SetDocument(doc)
						indexer.IndexText(text & " " & indexDocData.Key.GetHashCode.ToString)
						doc.SetData(indexDocData.ToString)
						mWriteLog("XapianIndexer:UpdateIndex() - mWriteDb.ReplaceDocument(documentToReplace.GetDocId, doc)")
						mWriteDb.ReplaceDocument(documentToReplace.GetDocId, doc)

					End Using
				End If
			End If
			mIndexVersion = indexVersion
		End SyncLock
	End Sub
	Public Sub DeleteFromIndex(indexDocData As IndexDocData, indexVersion As Integer) Implements Indexer.DeleteFromIndex
		mWriteLog("XapianIndexer:DeleteFromIndex()")
		SyncLock Me
			Dim documentToReplace = GetDocument(indexDocData)
			' When no document matches, nothing is deleted, yet the version is still recorded.
			If documentToReplace IsNot Nothing Then
				mWriteLog("XapianIndexer:DeleteFromIndex() - mWriteDb.DeleteDocument(documentToReplace.GetDocId)")
				mWriteDb.DeleteDocument(documentToReplace.GetDocId)
			End If
			mIndexVersion = indexVersion
		End SyncLock
	End Sub


	''' <summary>
	''' Starts as True and changes only through this setter.
	''' </summary>
	Public Property IsNew As Boolean Implements Indexer.IsNew
		Get
			Return mIsNew
		End Get
		Set(value As Boolean)
			mIsNew = value
		End Set
	End Property
End Class
