using System.Collections.Generic;
using ChilkatZip2Lib;
using ComStandIn;
using Xunit;

public class ZipEventsTests
{
    private readonly StandInControl zip = new StandInControl(typeof(_IChilkatZip2Events));
    private readonly _IChilkatZip2Events_Event events;
    private readonly List<string> seen = new List<string>();

    public ZipEventsTests()
    {
        // xUnit builds a new instance for each test, so every test gets a fresh control, event
        // wrapper and seen list.
        events = ComEvents.Provider<_IChilkatZip2Events_Event>(zip);
    }

    [Fact]
    public void ProgressHandlerGetsPercentageAndItsAbortReachesTheControl()
    {
        // With the 50 threshold, 10 yields abort 0 and 60 yields abort 1.
        events.WriteZipPercentDone += (int pct, out int abort) => { seen.Add(pct + "%"); abort = pct >= 50 ? 1 : 0; };
        var early = new object[] { 10, 0 };
        var late = new object[] { 60, 0 };
        zip.Fire(typeof(_IChilkatZip2Events), "WriteZipPercentDone", early);
        zip.Fire(typeof(_IChilkatZip2Events), "WriteZipPercentDone", late);
        Assert.Equal(new[] { "10%", "60%" }, seen);
        // Index 1 holds the out value copied back from the handler.
        Assert.Equal(0, early[1]);
        Assert.Equal(1, late[1]);
    }

    [Fact]
    public void SkipFlagReachesTheControlOnlyFromAHandler()
    {
        events.FileAdded += (string name, int size, out int abort) => abort = 0;
        // Only FileAdded has a handler here, so the preset skip value of 1 is expected to stay
        // unchanged.
        var unhandled = new object[] { "a.txt", 3, 1 };
        zip.Fire(typeof(_IChilkatZip2Events), "ToBeAdded", unhandled);
        Assert.Equal(1, unhandled[2]);

        events.ToBeAdded += (string name, int size, out int skip) => { seen.Add(name + " " + size); skip = name.EndsWith(".tmp") ? 1 : 0; };
        var skipped = new object[] { "b.tmp", 4, 0 };
        // This starts at 1, so reading 0 afterwards shows that the handler's value replaced it.
        var kept = new object[] { "c.txt", 5, 1 };
        zip.Fire(typeof(_IChilkatZip2Events), "ToBeAdded", skipped);
        zip.Fire(typeof(_IChilkatZip2Events), "ToBeAdded", kept);
        Assert.Equal(new[] { "b.tmp 4", "c.txt 5" }, seen);
        Assert.Equal(1, skipped[2]);
        Assert.Equal(0, kept[2]);
    }

    [Fact]
    public void BeginAndEndEventsReachTheirHandlers()
    {
        events.WriteZipBegin += () => seen.Add("begin");
        events.WriteZipEnd += () => seen.Add("end");
        // UnzipEnd is never fired, so this handler must not add to seen.
        events.UnzipEnd += () => seen.Add("unzip end");
        zip.Fire(typeof(_IChilkatZip2Events), "WriteZipBegin");
        zip.Fire(typeof(_IChilkatZip2Events), "WriteZipEnd");
        Assert.Equal(new[] { "begin", "end" }, seen);
    }
}
