// Acts as the controls through the COM stand-in: subscribes to their events the way a program does,
// fires events as the controls would, and prints what the handlers received.
using System;
using ChilkatZip2Lib;
using ComStandIn;
using ScanLibCtl;

internal static class Program
{
    private static void Main()
    {
        Scan();
        Zip();
    }

    private static void Scan()
    {
        var scanner = new StandInControl(typeof(_DImgScanEvents));
        var events = ComEvents.Provider<_DImgScanEvents_Event>(scanner);
        events.ScanStarted += () => Console.WriteLine("scan: started");
        events.PageDone += page => Console.WriteLine("scan: page " + page + " done");
        events.ScanDone += () => Console.WriteLine("scan: done");
        scanner.Fire(typeof(_DImgScanEvents), "ScanStarted");
        scanner.Fire(typeof(_DImgScanEvents), "PageDone", 1);
        scanner.Fire(typeof(_DImgScanEvents), "PageDone", 2);
        scanner.Fire(typeof(_DImgScanEvents), "ScanDone");
    }

    private static void Zip()
    {
        var zip = new StandInControl(typeof(_IChilkatZip2Events));
        var events = ComEvents.Provider<_IChilkatZip2Events_Event>(zip);
        events.WriteZipBegin += () => Console.WriteLine("zip: writing");
        events.WriteZipPercentDone += (int pct, out int abort) =>
        {
            abort = pct >= 50 ? 1 : 0;
            Console.WriteLine("zip: " + pct + "% done" + (abort == 1 ? ", abort" : ""));
        };
        zip.Fire(typeof(_IChilkatZip2Events), "WriteZipBegin");
        foreach (var pct in new[] { 25, 50 })
        {
            var args = new object[] { pct, 0 };
            zip.Fire(typeof(_IChilkatZip2Events), "WriteZipPercentDone", args);
            if ((int)args[1] == 1)
            {
                Console.WriteLine("zip: the handler aborted at " + pct + "%");
                break;
            }
        }
    }
}
