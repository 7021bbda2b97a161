using System;
using System.Collections.Generic;
using System.Reflection;
using PostSharp.Aspects;

namespace CacheLibrary
{
    public static class CacheManager
    {
        /// <summary>
        /// Keyed by method name alone, so overloads and same-named methods on different types share
        /// one entry.
        /// </summary>
        private static Dictionary<string, CacheMemory> cache = new Dictionary<string, CacheMemory>();

        //Updates the cache with a new key-value pair (method name and args), with the returned data.
        public static void UpdateCache(MethodBase method, Arguments args, object data)
        {
            // First call for a method creates its per-argument store; later calls add to or
            // overwrite it.
            if (!cache.ContainsKey((method.Name)))
            {
                cache.Add(method.Name, new CacheMemory(args, data));
            }
            else
            {
                cache[method.Name].CacheMethod(args, data);
            }
        }

        /// <summary>
        /// Returns false when the method name has no entry, and never throws for unknown methods.
        /// </summary>
        public static bool IsCached(MethodBase method, Arguments args)
        {
            if (cache.ContainsKey(method.Name))
            {
                return cache[method.Name].IsCached(args);

            }
            return false;

        }

        public static bool IsCached(MethodBase method, params object[] args)
        {
            if (cache.ContainsKey(method.Name))
            {
                return cache[method.Name].IsCached(args);
            }
            return false;

        }

        public static bool IsCached(string methodName, Arguments args)
        {
            if (cache.ContainsKey(methodName))
            {
                return cache[methodName].IsCached(args);
            }
            return false;
        }

        public static bool IsCached(string methodName, params object[] args)
        {
            if (cache.ContainsKey(methodName))
            {
                return cache[methodName].IsCached(args);
            }
            return false;
        }

        public static void ClearCache()
        {
            cache.Clear();
        }

        /// <summary>
        /// Throws when the method name is unknown; callers check IsCached first.
        /// </summary>
        public static object GetCached(MethodBase method, Arguments args)
        {
            if (cache.ContainsKey(method.Name))
            {
                return cache[method.Name].GetCached(args);
            }
            else throw new System.Exception("Specific method call is not cached.");

        }
    }
}
