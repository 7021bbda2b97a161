using System.Diagnostics;
using Xunit;

namespace CacheLibrary.Tests
{
    public class CachingTestProgramTests
    {
        [Fact]
        public void MainPrintsTheThreeCallsAndWaitsForAKey()
        {
            // The key comes two seconds after the three calls (about six seconds) through a pipe of
            // the shell's own: a pipe handed on from this process would be non-blocking under Mono.
            var start = new ProcessStartInfo("sh", "-c \"(sleep 8; printf x) | mono CachingTest.exe\"")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true
            };
            using (var process = Process.Start(start))
            {
                var output = process.StandardOutput.ReadLine() + "\n" + process.StandardOutput.ReadLine()
                    + "\n" + process.StandardOutput.ReadLine();
                Assert.False(process.WaitForExit(1000));
                Assert.True(process.WaitForExit(15000));
                Assert.Equal("First test Foo(6234) == 6234 (3 seconds)\n"
                    + "Second test Foo(10) == 10 (3 seconds)\n"
                    + "Third test Foo(10) == 10 (0 seconds)", output);
            }
        }
    }
}
