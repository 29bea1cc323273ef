// The C# tests' entry point: xunit's console runner, then a short wait so that the runner's exit
// watchdog (a Task.Delay on the thread pool) is waiting before the process ends; under Mono, ending
// while it starts its timer aborts the process after all tests have passed.
static class TestMain
{
    public static int Main(string[] args)
    {
        int result = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult();
        System.Threading.Thread.Sleep(500);
        return result;
    }
}
