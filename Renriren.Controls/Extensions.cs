/*
 * Adds get-or-create lookups to Dictionary: for a missing key, a new value is built with a
 * parameterless constructor, stored under that key and returned, so later calls with the same key
 * get that same instance.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Renriren.Controls
{
    public static class Extensions
    {
        public static TValue GetOrCreate<TKey, TValue>(this Dictionary<TKey, TValue> dict, TKey key)
          where TValue : new()
        {
            TValue val = default(TValue);
            if (dict.ContainsKey(key))
                val = dict[key];
            else
            {
                val = new TValue();
                dict.Add(key, val);
            }
            return val;
        }

        public static TValue GetOrCreate<TKey, TValue, TNewType>(this Dictionary<TKey, TValue> dict, TKey key)
          where TNewType : TValue, new()
        {
            TValue val = default(TValue);
            if (dict.ContainsKey(key))
                val = dict[key];
            else
            {
                // The stored value is a TNewType, so a dictionary typed to a base class or
                // interface can be filled with a concrete subtype.
                val = new TNewType();
                dict.Add(key, val);
            }
            return val;
        }
    }
}
