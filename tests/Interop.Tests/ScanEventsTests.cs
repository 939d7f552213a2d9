/*
 * Tests the scan control's event provider over a StandInControl. Arguments reach handlers, and a
 * handler added twice runs twice and is removed one add at a time. Removing a handler that was
 * never added does nothing. A failed connection point lookup throws from the add and is tried
 * again on the next add.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using ComStandIn;
using ScanLibCtl;
using Xunit;

public class ScanEventsTests
{
    private readonly StandInControl control = new StandInControl(typeof(_DImgScanEvents));
    private readonly _DImgScanEvents_Event events;
    private readonly List<string> seen = new List<string>();

    public ScanEventsTests()
    {
        events = ComEvents.Provider<_DImgScanEvents_Event>(control);
    }

    /// <summary>
    /// These are method-group handlers, so a later -= builds an equal delegate and removes the one
    /// added.
    /// </summary>
    private void OnPage(int page) => seen.Add("page " + page);

    private void OnOtherPage(int page) => seen.Add("other " + page);

    [Fact]
    public void HandlersGetTheScanEvents()
    {
        events.PageDone += OnPage;
        events.ScanDone += () => seen.Add("done");
        control.Fire(typeof(_DImgScanEvents), "PageDone", 7);
        control.Fire(typeof(_DImgScanEvents), "ScanDone");
        Assert.Equal(new[] { "page 7", "done" }, seen);
    }

    [Fact]
    public void HandlerAddedTwiceRunsTwiceAndNeedsTwoRemoves()
    {
        events.PageDone += OnOtherPage;
        events.PageDone += OnPage;
        events.PageDone += OnPage;
        control.Fire(typeof(_DImgScanEvents), "PageDone", 1);
        events.PageDone -= OnPage;
        control.Fire(typeof(_DImgScanEvents), "PageDone", 2);
        events.PageDone -= OnPage;
        control.Fire(typeof(_DImgScanEvents), "PageDone", 3);
        // On fire 1, all three adds run in the order they were added. After one remove, fire 2
        // runs OnOtherPage and the remaining OnPage. After the second remove, fire 3 runs
        // OnOtherPage only.
        Assert.Equal(new[] { "other 1", "page 1", "page 1", "other 2", "page 2", "other 3" }, seen);
    }

    [Fact]
    public void RemovingUnknownHandlerChangesNothing()
    {
        events.PageDone -= OnPage;
        events.PageDone += OnPage;
        events.PageDone -= OnOtherPage;
        control.Fire(typeof(_DImgScanEvents), "PageDone", 4);
        Assert.Equal(new[] { "page 4" }, seen);
    }

    /// <summary>A control that has no scan connection point until its first lookup has failed.</summary>
    private sealed class LateControl : IConnectionPointContainer
    {
        internal readonly StandInControl Inner = new StandInControl(typeof(_DImgScanEvents));
        internal int Lookups;

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            // Throws CONNECT_E_NOCONNECTION on the first lookup only; later lookups go to Inner.
            if (Lookups++ == 0) throw new COMException("no connection point", unchecked((int)0x80040200));
            Inner.FindConnectionPoint(ref riid, out ppCP);
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotImplementedException();
    }

    [Fact]
    public void FailedLookupThrowsAndNextAddTriesAgain()
    {
        var late = new LateControl();
        var lateEvents = ComEvents.Provider<_DImgScanEvents_Event>(late);
        Assert.Throws<COMException>(() => lateEvents.PageDone += OnPage);
        lateEvents.PageDone += OnPage;
        late.Inner.Fire(typeof(_DImgScanEvents), "PageDone", 5);
        // The failed add left nothing advised and the second add looked up again, so there are two
        // lookups and a single handler call.
        Assert.Equal(2, late.Lookups);
        Assert.Equal(new[] { "page 5" }, seen);
    }
}
