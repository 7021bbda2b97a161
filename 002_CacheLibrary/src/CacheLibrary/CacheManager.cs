using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using PostSharp.Aspects;

namespace CacheLibrary
{
    public static class CacheManager
    {
        /// <summary>
        /// Keyed by the method itself, so overloads and same-named methods on different types each
        /// have their own store; the lookups by name search every method of that name.
        /// </summary>
        private static Dictionary<MethodBase, CacheMemory> cache = new Dictionary<MethodBase, CacheMemory>();

        //Updates the cache with a new key-value pair (method and args), with the returned data.
        public static void UpdateCache(MethodBase method, Arguments args, object data)
        {
            // First call for a method creates its per-argument store; later calls add to or
            // overwrite it.
            if (!cache.ContainsKey(method))
            {
                cache.Add(method, new CacheMemory(args, data));
            }
            else
            {
                cache[method].CacheMethod(args, data);
            }
        }

        /// <summary>
        /// Returns false when the method has no entry, and never throws for unknown methods.
        /// </summary>
        public static bool IsCached(MethodBase method, Arguments args)
        {
            if (cache.ContainsKey(method))
            {
                return cache[method].IsCached(args);

            }
            return false;

        }

        public static bool IsCached(MethodBase method, params object[] args)
        {
            if (cache.ContainsKey(method))
            {
                return cache[method].IsCached(args);
            }
            return false;

        }

        public static bool IsCached(string methodName, Arguments args)
        {
            return cache.Any(entry => entry.Key.Name == methodName && entry.Value.IsCached(args));
        }

        public static bool IsCached(string methodName, params object[] args)
        {
            return cache.Any(entry => entry.Key.Name == methodName && entry.Value.IsCached(args));
        }

        public static void ClearCache()
        {
            cache.Clear();
        }

        /// <summary>
        /// Throws when the method is unknown; callers check IsCached first.
        /// </summary>
        public static object GetCached(MethodBase method, Arguments args)
        {
            if (cache.ContainsKey(method))
            {
                return cache[method].GetCached(args);
            }
            else throw new System.Exception("Specific method call is not cached.");

        }
    }
}
