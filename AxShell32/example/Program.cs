// Example host of AxShell32: handles the folder view control's events, plays the folder view's
// part by calling into the event multicaster as the Shell's control does, and calls
// SetFolderView, which needs the ActiveX control attached (not to be had under Mono).
using System;
using System.Windows.Forms;
using AxShell32;

static class Program
{
    [STAThread]
    static void Main()
    {
        var view = new AxShellFolderViewOC();
        view.SelectionChanged += (s, e) => Console.WriteLine("SelectionChanged, sender is the control: " + (s == view));
        view.EnumDone += (s, e) => Console.WriteLine("EnumDone");
        view.VerbInvoked += (s, e) => { Console.WriteLine("VerbInvoked: handler answers true"); return true; };
        view.BeginDrag += (s, e) => { Console.WriteLine("BeginDrag: handler answers false"); return false; };

        // The folder view's part: it calls the sink that the control registered for its events.
        var sink = new AxShellFolderViewOCEventMulticaster(view);
        sink.SelectionChanged();
        sink.EnumDone();
        Console.WriteLine("folder view got " + sink.VerbInvoked() + " for VerbInvoked");
        Console.WriteLine("folder view got " + sink.DefaultVerbInvoked() + " for DefaultVerbInvoked (no handler)");
        Console.WriteLine("folder view got " + sink.BeginDrag() + " for BeginDrag");

        try
        {
            view.SetFolderView(new object());
        }
        catch (AxHost.InvalidActiveXStateException e)
        {
            Console.WriteLine("SetFolderView before the control is attached: " + e.GetType().Name);
        }
    }
}
