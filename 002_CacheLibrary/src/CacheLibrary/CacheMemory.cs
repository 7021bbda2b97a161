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
            long finalArg = 0;
            for (int i = 0; i < args.Count; i++)
            {
                object obj = args.GetArgument(i);
                finalArg += obj != null ? obj.GetHashCode() : 0;
            }
            return finalArg;

        }

        /// <summary>
        /// Must match the Arguments overload exactly.
        /// </summary>
        public long GetHash(params object[] args)
        {
            long finalArg = 0;
            for (int i = 0; i < args.Length; i++)
            {
                object obj = args[i];
                finalArg += obj != null ? obj.GetHashCode() : 0;
            }
            return finalArg;
        }

        public void CacheMethod(Arguments args, object data)
        {
            object[] finalArg = args.ToArray();
            // A repeated key replaces the stored result instead of failing.
            if (!cached.ContainsKey(finalArg))
            {
                cached.Add(finalArg, data);
            }
            else
            {
                cached[finalArg] = data;
            }
        }

        /// <summary>
        /// Throws when no result is stored for these arguments.
        /// </summary>
        public object GetCached(Arguments args)
        {
            object[] finalArg = args.ToArray();
            if (cached.ContainsKey(finalArg))
            {
                return cached[finalArg];
            }
            else throw new System.Exception("Specific method call is not cached.");
        }

        public bool IsCached(Arguments args)
        {
            object[] finalArg = args.ToArray();
            bool isCached = cached.ContainsKey(finalArg);
            return isCached;

        }

        public bool IsCached(params object[] args)
        {
            bool isCached = cached.ContainsKey(args);
            return isCached;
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
