/*
 * Times three calls to Foo, which sleeps three seconds and returns its argument, and prints each
 * result with the whole seconds it took. The second and third calls both pass 10, so their timings
 * can be compared.
 */
using System;
using DataCache;
using System.Threading;

namespace CachingTest
{
    class Program
    {   
        /// <summary>
        /// Asks the DataCache library to store results with a one-minute setting; the timings
        /// printed by Main show whether repeat calls still pay the sleep.
        /// </summary>
        [StoreInCache(unit: CacheTimeUnit.Minutes, expires: 1)]
        public static int Foo(int bar)
        {
            Thread.Sleep(3000);
            return bar;
        }

        static void Main(string[] args)
        {
            var datetime = DateTime.Now;
            Console.Write("First test Foo(6234)");

            var result = Foo(6234);
            // The cast drops the fraction, so a call taking 3.9 seconds prints 3.
            var seconds = (int)DateTime.Now.Subtract(datetime).TotalSeconds;
            Console.WriteLine(" == " + result + " (" + seconds + " seconds)");

            datetime = DateTime.Now;
            Console.Write("Second test Foo(10)");

            var result1 = Foo(10);
            seconds = (int)DateTime.Now.Subtract(datetime).TotalSeconds;
            Console.WriteLine(" == " + result1 + " (" + seconds + " seconds)");

            datetime = DateTime.Now;
            Console.Write("Third test Foo(10)");

            var result2 = Foo(10);
            seconds = (int)DateTime.Now.Subtract(datetime).TotalSeconds;
            Console.WriteLine(" == " + result2 + " (" + seconds + " seconds)");
            // Waits for a key so the console stays open.
            Console.ReadKey();
        }
    }
}
