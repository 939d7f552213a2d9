// Acts as the controls through the COM stand-in: subscribes to their events the way a program does,
// fires events as the controls would, and prints what the handlers received.
using System;
using ComStandIn;
using ScanLibCtl;

internal static class Program
{
    private static void Main()
    {
        Scan();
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
}
