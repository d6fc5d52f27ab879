/*
 * Groups items of any type by string key, creating each key's list on its first Add. Lists returns
 * the live dictionary, so changes made through it change the grouping. KeyedEntry ties a
 * StructureInfo owner to a name and detail text.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using System.Diagnostics.CodeAnalysis;

internal class KeyedLists<T>
{
  private System.Collections.Generic.Dictionary<System.String, System.Collections.Generic.List<T>> _lists = new System.Collections.Generic.Dictionary<System.String, System.Collections.Generic.List<T>>();

  internal void Clear()
  {
    _lists.Clear();
  }


  /// <summary>
  /// Counts distinct keys, not the items stored across their lists.
  /// </summary>
  internal System.Int32 Count
  {
    get
    {
      return _lists.Count;
    }
  }


  internal System.Collections.Generic.Dictionary<System.String, System.Collections.Generic.List<T>> Lists
  {
    get
    {
      return _lists;
    }
  }


  internal void Add(T item, System.String keyName)
  {
    System.String key = keyName;
    // A key's first Add creates its list, so items added under the same key keep their insertion
    // order.
    if (!(_lists.ContainsKey(key)))
    {
      _lists.Add(key, new System.Collections.Generic.List<T>());
    }
    _lists[key].Add(item);
  }


  internal System.Collections.Generic.List<T> Get(System.String key)
  {
    if (_lists.ContainsKey(key)) return _lists[key];
    // An unknown key gives null rather than an empty list, so callers must check for it.
    return null;
  }
}


internal class KeyedEntry
{
  internal StructureInfo Owner;

  internal System.String Name;

  internal System.String Detail;

  internal KeyedEntry(StructureInfo owner, System.String name, System.String detail)
  {
    Owner = owner;
    Name = name;
    Detail = detail;
  }
}
