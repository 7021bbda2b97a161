using System;
using System.Collections.Generic;
using PostSharp.Aspects;

namespace CacheLibrary
{
    public class CacheMemory
    {
        public Dictionary<long, object> cached;

        /// <summary>
        /// Sums argument hash codes, so order is ignored: (1, 2) and (2, 1) give the same key, as
        /// do null and any value hashing to 0.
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
        /// Must match the Arguments overload exactly, or IsCached with plain values would miss
        /// stored entries.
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
            long finalArg = GetHash(args);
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
            long finalArg = GetHash(args);
            if (cached.ContainsKey(finalArg))
            {
                return cached[finalArg];
            }
            else throw new System.Exception("Specific method call is not cached.");
        }

        public bool IsCached(Arguments args)
        {
            long finalArg = GetHash(args);
            bool isCached = cached.ContainsKey(finalArg);
            return isCached;

        }

        public bool IsCached(params object[] args)
        {
            long finalArg = GetHash(args);
            bool isCached = cached.ContainsKey(finalArg);
            return isCached;
        }

        public CacheMemory(Arguments callerArgs, object data)
        {
            // The dictionary exists only after construction, so every instance starts with one
            // stored result.
            cached = new Dictionary<long, object>();
            CacheMethod(callerArgs, data);

        }

    }
}
