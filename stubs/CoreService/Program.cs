// Stands in for the Core service server: runs CoreServiceHost until Enter is pressed (or, with
// no console input, until the process is ended).
// Usage: CoreService.exe [prefix] [dataFile]
//   prefix   default http://127.0.0.1:8731/core/ (loopback only)
//   dataFile default coredata.json in the current folder; first filled from seed.json beside the exe
using System;
using System.Threading;

namespace CoreService
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            string prefix = args.Length > 0 ? args[0] : CoreServiceHost.DefaultPrefix;
            string dataFile = args.Length > 1 ? args[1] : "coredata.json";
            var host = new CoreServiceHost { Log = Console.Out };
            try
            {
                host.Start(prefix, dataFile);
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine("Core service stand-in could not start on {0}: {1}", prefix, ex.Message);
                return 1;
            }
            Console.WriteLine("Core service stand-in listening on {0}, data in {1}. Press Enter to stop.",
                              host.Prefix, System.IO.Path.GetFullPath(dataFile));
            if (Console.ReadLine() == null)
                Thread.Sleep(Timeout.Infinite);
            host.Stop();
            return 0;
        }
    }
}
