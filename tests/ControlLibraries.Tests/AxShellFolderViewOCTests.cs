/*
 * Checks the Shell folder view wrapper by calling its event multicaster directly, as the folder
 * view would: events must reach the control's handlers with the control as sender, the bool events
 * must return the handler's answer or false when no handler is attached, and SetFolderView must
 * throw while unattached.
 */
using System;
using System.Windows.Forms;
using AxShell32;
using Xunit;

public class AxShellFolderViewOCTests
{
    [Fact]
    public void FolderViewEventsReachTheControlsHandlers()
    {
        var view = new AxShellFolderViewOC();
        var sink = new AxShellFolderViewOCEventMulticaster(view);
        // Each handler appends to seen, and the two void events add ? when the sender is not the
        // control, so the one string assert checks call order and sender together.
        var seen = "";
        view.SelectionChanged += (s, e) => seen += s == view ? "selection " : "?";
        view.EnumDone += (s, e) => seen += s == view ? "enum " : "?";
        view.VerbInvoked += (s, e) => { seen += "verb "; return true; };
        view.DefaultVerbInvoked += (s, e) => { seen += "default "; return false; };
        view.BeginDrag += (s, e) => { seen += "drag"; return true; };
        sink.SelectionChanged();
        sink.EnumDone();
        Assert.True(sink.VerbInvoked());
        Assert.False(sink.DefaultVerbInvoked());
        Assert.True(sink.BeginDrag());
        Assert.Equal("selection enum verb default drag", seen);
    }

    [Fact]
    public void WithoutHandlersTheFolderViewIsAnsweredFalse()
    {
        var sink = new AxShellFolderViewOCEventMulticaster(new AxShellFolderViewOC());
        sink.SelectionChanged();
        Assert.False(sink.VerbInvoked());
        Assert.False(sink.DefaultVerbInvoked());
        Assert.False(sink.BeginDrag());
    }

    [Fact]
    public void SetFolderViewBeforeTheControlIsAttachedThrows()
    {
        Assert.Throws<AxHost.InvalidActiveXStateException>(() => new AxShellFolderViewOC().SetFolderView(new object()));
    }
}
