// Stand-in for the Windows Shell's COM types (Shell32) that AxShell32 wraps: the shapes it calls.
namespace Shell32
{
    public interface IFolderViewOC
    {
        void SetFolderView(object pdisp);
    }

    public interface DShellFolderViewEvents
    {
        void SelectionChanged();
        void EnumDone();
        bool VerbInvoked();
        bool DefaultVerbInvoked();
        bool BeginDrag();
    }
}
