using System;
using System.Collections.Generic;
using System.Linq;
using PostSharp.Aspects;

namespace CacheLibrary
{
    public class CacheMemory : IEqualityComparer<object[]>
    {
        /// <summary>
        /// Keyed by the argument values in their order; GetHash only gives the key's hash code.
        /// </summary>
        public Dictionary<object[], object> cached;

        /// <summary>
        /// Sums argument hash codes, so order is ignored: (1, 2) and (2, 1) give the same hash, as
        /// do null and any value hashing to 0. Equal hashes alone never make a hit.
        /// </summary>
        public long GetHash(Arguments args)
        {
            long hash = 0;
            for (int i = 0; i < args.Count; i++)
            {
                object obj = args.GetArgument(i);
                hash += obj != null ? obj.GetHashCode() : 0;
            }
            return hash;

        }

        /// <summary>
        /// Must match the Arguments overload exactly.
        /// </summary>
        public long GetHash(params object[] args)
        {
            long hash = 0;
            for (int i = 0; i < args.Length; i++)
            {
                object obj = args[i];
                hash += obj != null ? obj.GetHashCode() : 0;
            }
            return hash;
        }

        public void CacheMethod(Arguments args, object data)
        {
            object[] key = args.ToArray();
            // A repeated key replaces the stored result instead of failing.
            if (!cached.ContainsKey(key))
            {
                cached.Add(key, data);
            }
            else
            {
                cached[key] = data;
            }
        }

        /// <summary>
        /// Throws when no result is stored for these arguments.
        /// </summary>
        public object GetCached(Arguments args)
        {
            object[] key = args.ToArray();
            if (cached.ContainsKey(key))
            {
                return cached[key];
            }
            else throw new System.Exception("Specific method call is not cached.");
        }

        public bool IsCached(Arguments args)
        {
            return cached.ContainsKey(args.ToArray());

        }

        public bool IsCached(params object[] args)
        {
            return cached.ContainsKey(args);
        }

        public CacheMemory(Arguments callerArgs, object data)
        {
            // The dictionary exists only after construction, so every instance starts with one
            // stored result.
            cached = new Dictionary<object[], object>(this);
            CacheMethod(callerArgs, data);

        }

        bool IEqualityComparer<object[]>.Equals(object[] x, object[] y)
        {
            return x.SequenceEqual(y);
        }

        int IEqualityComparer<object[]>.GetHashCode(object[] args)
        {
            return GetHash(args).GetHashCode();
        }

    }
}
