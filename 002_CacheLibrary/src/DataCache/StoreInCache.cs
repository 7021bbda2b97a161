using System;
using PostSharp.Aspects;
using CacheLibrary;

namespace DataCache
{
    [Serializable]
    public class StoreInCache : OnMethodBoundaryAspect
    {
        /// <summary>
        /// On a hit the body is skipped and the stored value returned.
        /// </summary>
        public override void OnEntry(MethodExecutionArgs e)
        {
            if (CacheManager.IsCached(e.Method, e.Arguments))
            {
                e.ReturnValue = CacheManager.GetCached(e.Method, e.Arguments);
                e.FlowBehavior = FlowBehavior.Return;
            }

        }

        /// <summary>
        /// Runs after a skipped body too, rewriting the same value.
        /// </summary>
        public override void OnExit(MethodExecutionArgs e)
        {
            CacheManager.UpdateCache(e.Method, e.Arguments, e.ReturnValue);

        }
    }
}
