/*
 * Buckets items under a short key cut from a term: its first keyLength characters in Normal order,
 * or its last ones in Reverse order, so lookups can skip buckets whose key cannot match. Items are
 * matched by their ToString value, not by the term given to Add. The contains and find methods
 * scan every key. The ending-with lookups compute one key, read a single bucket, and return
 * nothing for a Normal index.
 */
using System;
using System.Collections.Generic;

internal class SearchTermIndex<T>
{
	private KeyOrder direction;
	private int keyLength;
	private Dictionary<string, List<T>> buckets = new Dictionary<string, List<T>>();

	internal SearchTermIndex(KeyOrder indexDirection, int indexKeyLength)
	{
		this.direction = indexDirection;
		this.keyLength = indexKeyLength;
	}

	internal void Add(T item, string term)
	{
		string key;
		// With keyLength 3 in Reverse order, Console is filed under ole, while a term of three or
		// fewer characters, such as Do, is its own key.
		if (term.Length > this.keyLength)
		{
			if (this.direction == KeyOrder.Normal)
			{
				key = term.Substring(0, this.keyLength);
			}
			else
			{
				key = term.Substring(term.Length - this.keyLength, this.keyLength);
			}
		}
		else
		{
			key = term;
		}
		if (!this.buckets.ContainsKey(key))
		{
			this.buckets.Add(key, new List<T>());
		}
		this.buckets[key].Add(item);
	}

	internal bool Contains(string text)
	{
		foreach (string key in this.buckets.Keys)
		{
			// The key test only filters buckets; an item still needs exact equality between its
			// text and the searched text.
			if ((this.direction == KeyOrder.Normal && text.StartsWith(key)) || (this.direction == KeyOrder.Reverse && text.EndsWith(key)))
			{
				foreach (T item in this.buckets[key])
				{
					if (text == item.ToString())
					{
						return true;
					}
				}
			}
		}
		return false;
	}

	internal bool ContainsMatch(string text, StringContainsFunction containsFunction, MangledTermFunction mangleFunction)
	{
		foreach (string key in this.buckets.Keys)
		{
			// The mangled key acts as a cheap filter before each item in that bucket is mangled
			// and tested in full.
			if (containsFunction(text, mangleFunction(key)))
			{
				foreach (T item in this.buckets[key])
				{
					if (containsFunction(text, mangleFunction(item.ToString())))
					{
						return true;
					}
				}
			}
		}
		return false;
	}

	internal IEnumerable<T> FindMatches(string text, StringContainsFunction containsFunction, MangledTermFunction mangleFunction)
	{
		foreach (string key in this.buckets.Keys)
		{
			if (containsFunction(text, mangleFunction(key)))
			{
				foreach (T item in this.buckets[key])
				{
					if (containsFunction(text, mangleFunction(item.ToString())))
					{
						yield return item;
					}
				}
			}
		}
	}

	internal IEnumerable<T> FindMatches(string text, StringContainsFunction containsFunction)
	{
		foreach (string key in this.buckets.Keys)
		{
			if (containsFunction(text, key))
			{
				foreach (T item in this.buckets[key])
				{
					if (containsFunction(text, item.ToString()))
					{
						yield return item;
					}
				}
			}
		}
	}

	internal IEnumerable<T> FindEndingWith(string text, StringEndingWithFunction endingWithFunction)
	{
		if (this.direction == KeyOrder.Normal)
		{
			yield break;
		}
		string key;
		// The key comes from the tail of the searched text, cut the same way Add cuts it in
		// Reverse order, so only one bucket is read.
		if (text.Length > this.keyLength)
		{
			key = text.Substring(text.Length - this.keyLength, this.keyLength);
		}
		else
		{
			key = text;
		}
		if (!this.buckets.ContainsKey(key))
		{
			yield break;
		}
		foreach (T item in this.buckets[key])
		{
			// The item's text is passed first and the searched text second.
			if (endingWithFunction(item.ToString(), text))
			{
				yield return item;
			}
		}
	}

	internal bool ContainsEndingWith(string text, StringEndingWithFunction endingWithFunction)
	{
		if (this.direction == KeyOrder.Normal)
		{
			return false;
		}
		string key;
		if (text.Length > this.keyLength)
		{
			key = text.Substring(text.Length - this.keyLength, this.keyLength);
		}
		else
		{
			key = text;
		}
		if (this.buckets.ContainsKey(key))
		{
			foreach (T item in this.buckets[key])
			{
				if (endingWithFunction(item.ToString(), text))
				{
					return true;
				}
			}
		}
		return false;
	}
}
