/*
 * Empty method marker attribute; repeatable per method, not inherited by overrides.
 */
using System;

namespace CacheLibrary
{
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true, Inherited = false)]
    internal sealed class CacheAttribute : Attribute
    {
        public CacheAttribute()
        {
        }
    }
}
