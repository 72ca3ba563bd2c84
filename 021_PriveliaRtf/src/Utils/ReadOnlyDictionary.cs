/*
 * Wraps an existing dictionary so it can be read but not changed through this wrapper: lookups,
 * counts, copying and enumeration pass straight to the backing dictionary, while every mutating
 * member throws InvalidOperationException. Changes made directly to the backing dictionary still
 * show through here, because the wrapper keeps a reference to it rather than a copy.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Privelia.Rtf.Utils
{
	internal class ReadOnlyDictionary<TKey, TValue> : IDictionary<TKey, TValue>
	{
		private IDictionary<TKey, TValue> dictionary;

		public ICollection<TKey> Keys { get { return dictionary.Keys; } }
		public ICollection<TValue> Values { get { return dictionary.Values; } }

		public TValue this[TKey key]
		{
			get
			{
				// A missing key raises whatever the backing dictionary raises; use TryGetValue to
				// probe.
				return dictionary[key];
			}
			set
			{
				throw new InvalidOperationException();
			}
		}

		public int Count { get { return dictionary.Count; } }

		/// <summary>
		/// Reports true even when the backing dictionary itself is writable.
		/// </summary>
		public bool IsReadOnly { get { return true; } }

		public ReadOnlyDictionary(IDictionary<TKey, TValue> backingDictionary)
		{
			dictionary = backingDictionary;
		}

		public void Add(TKey key, TValue value)
		{
			throw new InvalidOperationException();
		}

		public bool ContainsKey(TKey key)
		{
			return dictionary.ContainsKey(key);
		}

		public bool Remove(TKey key)
		{
			throw new InvalidOperationException();
		}

		public bool TryGetValue(TKey key, out TValue value)
		{
			return dictionary.TryGetValue(key, out value);
		}

		public void Add(KeyValuePair<TKey, TValue> item)
		{
			throw new InvalidOperationException();
		}

		public void Clear()
		{
			throw new InvalidOperationException();
		}

		public bool Contains(KeyValuePair<TKey, TValue> item)
		{
			return dictionary.Contains(item);
		}

		public void CopyTo(KeyValuePair<TKey, TValue>[] array, int arrayIndex)
		{
			dictionary.CopyTo(array, arrayIndex);
		}

		public bool Remove(KeyValuePair<TKey, TValue> item)
		{
			throw new InvalidOperationException();
		}

		public IEnumerator<KeyValuePair<TKey, TValue>> GetEnumerator()
		{
			return dictionary.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return dictionary.GetEnumerator();
		}
	}
}
