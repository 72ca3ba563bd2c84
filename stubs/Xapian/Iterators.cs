// Stand-in for Xapian's iterators (TermIterator, PostingIterator, PositionIterator), written for
// this project: each walks a list; two iterators are equal at the same place or both at the end.
using System.Collections;
using System.Collections.Generic;

namespace Xapian
{
    public abstract class ListIterator
    {
        internal IList items;
        internal int index;

        internal ListIterator(IList items, int index)
        {
            this.items = items;
            this.index = index;
        }

        internal bool AtEnd
        {
            get { return index >= items.Count; }
        }

        public override bool Equals(object obj)
        {
            ListIterator other = obj as ListIterator;
            if (other == null)
                return false;
            if (AtEnd || other.AtEnd)
                return AtEnd && other.AtEnd;
            return ReferenceEquals(items, other.items) && index == other.index;
        }

        public override int GetHashCode()
        {
            return AtEnd ? -1 : index;
        }

        public static bool operator ==(ListIterator a, ListIterator b)
        {
            return ReferenceEquals(a, null) ? ReferenceEquals(b, null) : a.Equals(b);
        }

        public static bool operator !=(ListIterator a, ListIterator b)
        {
            return !(a == b);
        }
    }

    public sealed class TermIterator : ListIterator
    {
        internal TermIterator(List<string> terms, int index) : base(terms, index)
        {
        }

        public string GetTerm()
        {
            return (string)items[index];
        }

        public static TermIterator operator ++(TermIterator it)
        {
            return new TermIterator((List<string>)it.items, it.index + 1);
        }
    }

    public sealed class PositionIterator : ListIterator
    {
        internal PositionIterator(List<uint> positions, int index) : base(positions, index)
        {
        }

        public uint GetTermPos()
        {
            return (uint)items[index];
        }

        public static PositionIterator operator ++(PositionIterator it)
        {
            return new PositionIterator((List<uint>)it.items, it.index + 1);
        }
    }

    /// <summary>The documents holding one term, in id order.</summary>
    public sealed class PostingIterator : ListIterator
    {
        readonly string term;

        internal PostingIterator(List<Document> documents, string term, int index) : base(documents, index)
        {
            this.term = term;
        }

        /// <summary>Moves to the first document whose id is docid or above.</summary>
        public void SkipTo(uint docid)
        {
            while (!AtEnd && ((Document)items[index]).DocId < docid)
                index++;
        }

        public uint GetDocId()
        {
            return ((Document)items[index]).DocId;
        }

        public PositionIterator PositionListBegin()
        {
            return new PositionIterator(((Document)items[index]).Positions(term), 0);
        }

        public PositionIterator PositionListEnd()
        {
            return new PositionIterator(new List<uint>(), 0);
        }
    }
}
