/*
 * Checks, on StandInControl objects for the annotation tool and the image edit control, that the
 * event providers deliver fired arguments to handlers. It also checks that they send back what
 * handlers write to ref parameters and keep the other handlers when one is removed. xUnit builds a
 * new instance for each test, so each test starts with new controls, new providers and an empty
 * seen list. The seen list records handler calls in firing order.
 */
using System.Collections.Generic;
using ComStandIn;
using ImgeditLibCtl;
using Xunit;

public class ImgeditEventsTests
{
    private readonly StandInControl annTool = new StandInControl(typeof(_DImgAnnToolEvents));
    private readonly StandInControl edit = new StandInControl(typeof(_DImgEditEvents));
    private readonly _DImgAnnToolEvents_Event annEvents;
    private readonly _DImgEditEvents_Event editEvents;
    private readonly List<string> seen = new List<string>();

    public ImgeditEventsTests()
    {
        annEvents = ComEvents.Provider<_DImgAnnToolEvents_Event>(annTool);
        editEvents = ComEvents.Provider<_DImgEditEvents_Event>(edit);
    }

    [Fact]
    public void HandlersGetTheirEventsArguments()
    {
        annEvents.MouseDown += (button, shift, x, y) => seen.Add($"tool down {button} {shift} {x},{y}");
        editEvents.MarkEnd += (left, top, width, height, type, group) => seen.Add($"mark {left},{top} {width}x{height} {type} {group}");
        editEvents.ReadyStateChange += state => seen.Add("ready " + state);
        // Fire passes its arguments through reflection, which does not narrow an int to short, so
        // the short parameters must be cast.
        annTool.Fire(typeof(_DImgAnnToolEvents), "MouseDown", (short)1, (short)2, 30, 40);
        edit.Fire(typeof(_DImgEditEvents), "MarkEnd", 5, 6, 70, 80, (short)3, "notes");
        edit.Fire(typeof(_DImgEditEvents), "ReadyStateChange", 4);
        Assert.Equal(new[] { "tool down 1 2 30,40", "mark 5,6 70x80 3 notes", "ready 4" }, seen);
    }

    [Fact]
    public void KeyCodeChangedByTheHandlerReachesTheControl()
    {
        annEvents.KeyDown += (ref short key, short shift) => key = 0;
        editEvents.KeyDown += (ref short key, short shift) => key = (short)(key + shift);
        // The arrays are passed whole, so Fire's params array is this same array and the ref
        // values written back by Invoke can be read from it afterwards. The key goes from 65 to 0
        // for the tool and to 65 + 1 = 66 for the edit control.
        var toolArgs = new object[] { (short)65, (short)0 };
        var editArgs = new object[] { (short)65, (short)1 };
        annTool.Fire(typeof(_DImgAnnToolEvents), "KeyDown", toolArgs);
        edit.Fire(typeof(_DImgEditEvents), "KeyDown", editArgs);
        Assert.Equal((short)0, toolArgs[0]);
        Assert.Equal((short)66, editArgs[0]);
    }

    [Fact]
    public void ErrorHandlersDescriptionAndCancelReachTheControl()
    {
        editEvents.Error += (short number, ref string description, int scode, string source, string helpFile, int helpContext, ref bool cancel) =>
        {
            description = number + ": " + description + " in " + source;
            cancel = true;
        };
        var args = new object[] { (short)7, "page missing", 0, "edit", "", 0, false };
        edit.Fire(typeof(_DImgEditEvents), "Error", args);
        Assert.Equal("7: page missing in edit", args[1]);
        Assert.Equal(true, args[6]);
    }

    private void OnClick() => seen.Add("click");

    [Fact]
    public void EventsShareOneConnectionPointAndRemovingOneKeepsTheOthers()
    {
        editEvents.Click += OnClick;
        editEvents.DblClick += () => seen.Add("double");
        editEvents.HyperlinkGoToPage += page => seen.Add("page " + page);
        // Only OnClick goes, so the Click fired below reaches nothing and the other two handlers
        // still run.
        editEvents.Click -= OnClick;
        edit.Fire(typeof(_DImgEditEvents), "Click");
        edit.Fire(typeof(_DImgEditEvents), "DblClick");
        edit.Fire(typeof(_DImgEditEvents), "HyperlinkGoToPage", 3);
        Assert.Equal(new[] { "double", "page 3" }, seen);
    }
}
