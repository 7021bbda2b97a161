using System;
using PostSharp.Aspects;
using CacheLibrary;

namespace DataCache
{
    [Serializable]
    public class StoreInCache : OnMethodBoundaryAspect
    {
        private readonly TimeSpan lifetime;

        /// <summary>
        /// When each argument set's result was stored, keyed as CacheManager keys the results.
        /// </summary>
        [NonSerialized]
        private CacheMemory storedAt;

        public StoreInCache(CacheTimeUnit unit, int expires)
        {
            switch (unit)
            {
                case CacheTimeUnit.Minutes:
                    lifetime = TimeSpan.FromMinutes(expires);
                    break;
            }
        }

        private bool IsExpired(Arguments args)
        {
            return storedAt == null || !storedAt.IsCached(args)
                || DateTime.Now - (DateTime)storedAt.GetCached(args) > lifetime;
        }

        /// <summary>
        /// On a hit that has not expired the body is skipped and the stored value returned.
        /// </summary>
        public override void OnEntry(MethodExecutionArgs e)
        {
            if (CacheManager.IsCached(e.Method, e.Arguments) && !IsExpired(e.Arguments))
            {
                e.ReturnValue = CacheManager.GetCached(e.Method, e.Arguments);
                e.FlowBehavior = FlowBehavior.Return;
            }

        }

        /// <summary>
        /// Runs after a skipped body too, rewriting the same value. A body that threw stores nothing.
        /// </summary>
        public override void OnExit(MethodExecutionArgs e)
        {
            if (e.Exception != null)
            {
                return;
            }
            CacheManager.UpdateCache(e.Method, e.Arguments, e.ReturnValue);
            if (e.FlowBehavior != FlowBehavior.Return)
            {
                // The body ran: its result starts a new lifetime.
                if (storedAt == null)
                {
                    storedAt = new CacheMemory(e.Arguments, DateTime.Now);
                }
                else
                {
                    storedAt.CacheMethod(e.Arguments, DateTime.Now);
                }
            }

        }
    }
}
