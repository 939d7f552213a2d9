/*
 * Tests the thumbnail control's events two ways over one StandInControl. One is through the event
 * provider's _Event interface. The other is through the AxImgThumbnail wrapper, whose
 * AxImgThumbnailEventMulticaster is advised on the control's connection point as a sink. The
 * wrapper tests check that its handlers get the wrapper as sender along with the event's values,
 * and which argument changes go back to the control.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices.ComTypes;
using AxThumbnailLibCtl;
using ComStandIn;
using ThumbnailLibCtl;
using Xunit;

public class ThumbnailEventsTests
{
    private readonly StandInControl thumbnail = new StandInControl(typeof(_DImgThumbnailEvents));
    private readonly List<string> seen = new List<string>();

    private void Fire(string name, params object[] args) => thumbnail.Fire(typeof(_DImgThumbnailEvents), name, args);

    [Fact]
    public void HandlersGetTheThumbnailEventsArguments()
    {
        var events = ComEvents.Provider<_DImgThumbnailEvents_Event>(thumbnail);
        events.Click += thumb => seen.Add("click " + thumb);
        // ThumbDrop's order is InsertBefore, DropCount, Shift, so Fire with 2, 3, 1 gives before 2
        // and count 3.
        events.ThumbDrop += (before, count, shift) => seen.Add($"drop {count} before {before} shift {shift}");
        events.MouseMove += (button, shift, x, y, thumb) => seen.Add($"move {button} {x},{y} on {thumb}");
        Fire("Click", 4);
        Fire("ThumbDrop", 2, 3, (short)1);
        Fire("MouseMove", (short)0, (short)0, 15, 25, 6);
        Assert.Equal(new[] { "click 4", "drop 3 before 2 shift 1", "move 0 15,25 on 6" }, seen);
    }

    /// <summary>The wrapper with its multicaster advised on the control, as CreateSink connects them.</summary>
    private AxImgThumbnail Wrapper()
    {
        var wrapper = new AxImgThumbnail();
        var iid = typeof(_DImgThumbnailEvents).GUID;
        thumbnail.FindConnectionPoint(ref iid, out IConnectionPoint point);
        // The cookie is discarded, so the multicaster stays advised for the rest of the test.
        point.Advise(new AxImgThumbnailEventMulticaster(wrapper), out _);
        return wrapper;
    }

    [Fact]
    public void WrapperHandlersGetTheWrapperAndTheEventsValues()
    {
        var wrapper = Wrapper();
        wrapper.ClickEvent += (sender, e) => seen.Add((sender == wrapper) + " click " + e.thumbNumber);
        wrapper.ThumbDrag += (sender, e) => seen.Add((sender == wrapper) + " drag " + e.dragCount + " shift " + e.shift);
        wrapper.ReadyStateChange += (sender, e) => seen.Add((sender == wrapper) + " ready " + e.readyState);
        Fire("Click", 8);
        Fire("ThumbDrag", 2, (short)4);
        Fire("ReadyStateChange", 4);
        Assert.Equal(new[] { "True click 8", "True drag 2 shift 4", "True ready 4" }, seen);
    }

    [Fact]
    public void WrapperReturnsOnlyDescriptionCancelAndKeyCodeToTheControl()
    {
        var wrapper = Wrapper();
        wrapper.Error += (sender, e) =>
        {
            e.description = "shown: " + e.description;
            e.cancelDisplay = true;
            e.number = 0;
            e.source = "changed";
        };
        wrapper.KeyDownEvent += (sender, e) =>
        {
            e.keyCode = 13;
            e.shift = 5;
        };
        var error = new object[] { (short)9, "no image", 0, "thumbnail", "", 0, false };
        var key = new object[] { (short)65, (short)1 };
        Fire("Error", error);
        Fire("KeyDown", key);
        // The handlers' writes to number and source, and to shift, do not come back. Only
        // description, cancelDisplay and keyCode change in the arrays, while (short)9, "thumbnail"
        // and (short)1 stay as fired.
        Assert.Equal(new object[] { (short)9, "shown: no image", 0, "thumbnail", "", 0, true }, error);
        Assert.Equal(new object[] { (short)13, (short)1 }, key);
    }
}
