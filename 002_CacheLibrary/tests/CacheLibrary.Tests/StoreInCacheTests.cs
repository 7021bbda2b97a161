/*
 * Tests StoreInCache as woven into methods: the body runs only for arguments not yet stored, and
 * the result is then served from CacheManager. An entry with expires 0 is stale by the next call,
 * so that call reruns the body and replaces the stored result.
 */
using System.Threading;
using CacheLibrary;
using DataCache;
using Xunit;

namespace CacheLibrary.Tests
{
    [Collection("cache")]
    public class StoreInCacheTests
    {
        /// <summary>
        /// This counts runs of the body and starts at 0 for each test, since xUnit makes a new
        /// instance per test.
        /// </summary>
        private int runs;

        [StoreInCache(unit: CacheTimeUnit.Minutes, expires: 1)]
        public string Twice(string text)
        {
            runs++;
            return text + text;
        }

        [StoreInCache(unit: CacheTimeUnit.Minutes, expires: 0)]
        public int Expiring(int value)
        {
            runs++;
            Thread.Sleep(5);
            // The result grows with runs, so Expiring(5) gives 5 on the first run and 10 on the
            // second. A rerun of the body therefore shows in the value returned.
            return value * runs;
        }

        [Fact]
        public void SeenArgumentsAreServedWithoutRunningTheBody()
        {
            Assert.Equal("abab", Twice("ab"));
            Assert.Equal("abab", Twice("ab"));
            Assert.Equal(1, runs);
            Assert.True(CacheManager.IsCached("Twice", "ab"));

            Assert.Equal("cdcd", Twice("cd"));
            Assert.Equal(2, runs);
        }

        [Fact]
        public void AnExpiredEntryRunsTheBodyAndReplacesTheResult()
        {
            Assert.Equal(5, Expiring(5));
            Thread.Sleep(5);
            Assert.Equal(10, Expiring(5));
            Assert.Equal(2, runs);
            Assert.Equal(10, CacheManager.GetCached(GetType().GetMethod(nameof(Expiring)),
                PostSharp.Aspects.Arguments.Create(new object[] { 5 })));
        }
    }
}
