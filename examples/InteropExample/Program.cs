// Acts as the controls through the COM stand-in: subscribes to their events the way a program does,
// fires events as the controls would, and prints what the handlers received.
using System;
using System.Runtime.InteropServices.ComTypes;
using AxThumbnailLibCtl;
using ChilkatZip2Lib;
using ComStandIn;
using ImgeditLibCtl;
using ScanLibCtl;
using ThumbnailLibCtl;

internal static class Program
{
    /// <summary>
    /// Runs the four demonstrations in turn; each builds its own StandInControl, so nothing set up
    /// in one is seen by the next.
    /// </summary>
    private static void Main()
    {
        Scan();
        Zip();
        Imgedit();
        Thumbnail();
    }

    private static void Scan()
    {
        var scanner = new StandInControl(typeof(_DImgScanEvents));
        var events = ComEvents.Provider<_DImgScanEvents_Event>(scanner);
        events.ScanStarted += () => Console.WriteLine("scan: started");
        // PageDone carries one argument, so the two Fire calls below print page 1 and then page 2.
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
        // The handler must assign abort because the delegate's parameter is out. At 25 it sets 0;
        // at 50 it sets 1 and the message gains ", abort".
        events.WriteZipPercentDone += (int pct, out int abort) =>
        {
            abort = pct >= 50 ? 1 : 0;
            Console.WriteLine("zip: " + pct + "% done" + (abort == 1 ? ", abort" : ""));
        };
        zip.Fire(typeof(_IChilkatZip2Events), "WriteZipBegin");
        foreach (var pct in new[] { 25, 50 })
        {
            // Index 1 stands for the by-reference abortFlag and starts at 0, so the loop can read
            // back what the handler set.
            var args = new object[] { pct, 0 };
            zip.Fire(typeof(_IChilkatZip2Events), "WriteZipPercentDone", args);
            // args[1] is read after Fire, so the break depends on the handler's out value being
            // written back into the array. With 25 and then 50, the loop prints its abort line at
            // 50 and stops.
            if ((int)args[1] == 1)
            {
                Console.WriteLine("zip: the handler aborted at " + pct + "%");
                break;
            }
        }
    }

    private static void Imgedit()
    {
        var tool = new StandInControl(typeof(_DImgAnnToolEvents));
        var toolEvents = ComEvents.Provider<_DImgAnnToolEvents_Event>(tool);
        toolEvents.MouseDown += (button, shift, x, y) => Console.WriteLine("annotation tool: mouse " + button + " down at " + x + "," + y);
        // The short casts box the first two arguments as Int16 rather than Int32.
        tool.Fire(typeof(_DImgAnnToolEvents), "MouseDown", (short)1, (short)0, 120, 45);

        var edit = new StandInControl(typeof(_DImgEditEvents));
        var editEvents = ComEvents.Provider<_DImgEditEvents_Event>(edit);
        editEvents.MarkEnd += (left, top, width, height, type, group) =>
            Console.WriteLine("image edit: mark of type " + type + " in " + group + " at " + left + "," + top + " size " + width + "x" + height);
        editEvents.Error += (short number, ref string description, int scode, string source, string helpFile, int helpContext, ref bool cancel) =>
        {
            Console.WriteLine("image edit: error " + number + ": " + description + ", display cancelled");
            // cancel is a ref parameter, so the handler sets the flag through it instead of
            // returning a value.
            cancel = true;
        };
        edit.Fire(typeof(_DImgEditEvents), "MarkEnd", 10, 20, 200, 50, (short)7, "notes");
        edit.Fire(typeof(_DImgEditEvents), "Error", (short)321, "page not found", 0, "edit", "", 0, false);
    }

    private static void Thumbnail()
    {
        var thumbnail = new StandInControl(typeof(_DImgThumbnailEvents));
        var events = ComEvents.Provider<_DImgThumbnailEvents_Event>(thumbnail);
        events.Click += thumb => Console.WriteLine("thumbnail: thumb " + thumb + " clicked");

        // The Windows Forms wrapper: its multicaster advised on the control, as CreateSink connects it.
        var wrapper = new AxImgThumbnail();
        // The event interface's IID selects which connection point to advise on;
        // FindConnectionPoint takes it by ref.
        var iid = typeof(_DImgThumbnailEvents).GUID;
        thumbnail.FindConnectionPoint(ref iid, out IConnectionPoint point);
        // The out cookie is discarded, so this advise is never undone in this method.
        point.Advise(new AxImgThumbnailEventMulticaster(wrapper), out _);
        wrapper.ClickEvent += (sender, e) => Console.WriteLine("AxImgThumbnail: thumb " + e.thumbNumber + " clicked, sender is the wrapper: " + (sender == wrapper));
        wrapper.ThumbDrop += (sender, e) => Console.WriteLine("AxImgThumbnail: " + e.dropCount + " thumbs dropped before " + e.insertBefore);

        // Both the provider handler and the advised multicaster are subscribed on this interface,
        // so this one Click is the input for both printouts.
        thumbnail.Fire(typeof(_DImgThumbnailEvents), "Click", 3);
        thumbnail.Fire(typeof(_DImgThumbnailEvents), "ThumbDrop", 5, 2, (short)0);
    }
}
