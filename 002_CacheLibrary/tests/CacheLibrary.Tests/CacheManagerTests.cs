/*
 * Tests CacheManager's static result store: a result recorded under a MethodBase and an Arguments
 * list can be looked up by that MethodBase or by the method's plain name, with an Arguments object
 * or loose values. The tests also cover overwriting a stored result, clearing the store, and
 * GetCached throwing on a miss. Because the store is static, the constructor empties it before
 * each test. The shared "cache" collection keeps these tests from running in parallel with
 * StoreInCacheTests, which write to the same store.
 */
using System;
using System.Reflection;
using CacheLibrary;
using PostSharp.Aspects;
using Xunit;

namespace CacheLibrary.Tests
{
    /// <summary>
    /// xUnit runs tests of one collection one after another, so StoreInCacheTests cannot add or
    /// clear entries while these tests run.
    /// </summary>
    [Collection("cache")]
    public class CacheManagerTests
    {
        /// <summary>
        /// The key for every entry the tests store; it is the public Compute below, not
        /// Other.Compute.
        /// </summary>
        private static readonly MethodBase Method = typeof(CacheManagerTests).GetMethod(nameof(Compute));

        public static int Compute(int a, int b) => a + b;

        /// <summary>
        /// Same name and parameter types as Compute but another declaring type, so the lookup must
        /// tell methods apart by more than their name.
        /// </summary>
        private static class Other
        {
            public static int Compute(int a, int b) => a * b;
        }

        public CacheManagerTests()
        {
            // xUnit makes a new instance for each test, so this empties the static store before
            // every test.
            CacheManager.ClearCache();
        }

        [Fact]
        public void StoresLooksUpAndClearsResults()
        {
            Assert.False(CacheManager.IsCached(Method, Arguments.Create(new object[] { 1, 2 })));
            CacheManager.UpdateCache(Method, Arguments.Create(new object[] { 1, 2 }), 3);

            Assert.True(CacheManager.IsCached(Method, Arguments.Create(new object[] { 1, 2 })));
            Assert.True(CacheManager.IsCached(Method, 1, 2));
            // A lookup by the plain name finds the entry stored under the MethodBase.
            Assert.True(CacheManager.IsCached("Compute", Arguments.Create(new object[] { 1, 2 })));
            Assert.True(CacheManager.IsCached("Compute", 1, 2));
            Assert.False(CacheManager.IsCached(Method, 1, 5));
            // reordered or hash-colliding arguments and a same-named method of another type miss
            Assert.False(CacheManager.IsCached(Method, 2, 1));
            Assert.False(CacheManager.IsCached(Method, 0, 3));
            Assert.False(CacheManager.IsCached(typeof(Other).GetMethod(nameof(Compute)), 1, 2));
            Assert.Equal(3, CacheManager.GetCached(Method, Arguments.Create(new object[] { 1, 2 })));

            CacheManager.ClearCache();
            Assert.False(CacheManager.IsCached("Compute", 1, 2));
        }

        [Fact]
        public void UpdateOverwritesTheStoredResult()
        {
            CacheManager.UpdateCache(Method, Arguments.Create(new object[] { 4, 4 }), 8);
            // The second update for {4, 4} replaces 8 with 9, and the {5, 5} entry stays separate.
            CacheManager.UpdateCache(Method, Arguments.Create(new object[] { 4, 4 }), 9);
            CacheManager.UpdateCache(Method, Arguments.Create(new object[] { 5, 5 }), 10);

            Assert.Equal(9, CacheManager.GetCached(Method, Arguments.Create(new object[] { 4, 4 })));
            Assert.Equal(10, CacheManager.GetCached(Method, Arguments.Create(new object[] { 5, 5 })));
        }

        [Fact]
        public void GetCachedThrowsForUnknownMethodOrArguments()
        {
            // Assert.Throws matches only the exact type, so both misses must raise Exception
            // itself and not a subclass.
            Assert.Throws<Exception>(() => CacheManager.GetCached(Method, Arguments.Create(new object[] { 1, 2 })));
            CacheManager.UpdateCache(Method, Arguments.Create(new object[] { 1, 2 }), 3);
            // Knowing the method is not enough: arguments never stored for it still throw.
            Assert.Throws<Exception>(() => CacheManager.GetCached(Method, Arguments.Create(new object[] { 7, 7 })));
        }
    }
}
