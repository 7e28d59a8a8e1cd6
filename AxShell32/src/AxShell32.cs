namespace AxShell32
{
    using System;
using System.Runtime.InteropServices;

    /// <summary>This delegate represents the method that handles the
    /// VerbInvoked event for the Shell32.DShellFolderViewEvents interface.</summary>
    public delegate bool DShellFolderViewEvents_VerbInvokedEventHandler(object sender, DShellFolderViewEvents_VerbInvokedEvent e);

    /// <summary>This delegate represents the method that handles the
    /// DefaultVerbInvoked event for the Shell32.DShellFolderViewEvents interface.</summary>
    public delegate bool DShellFolderViewEvents_DefaultVerbInvokedEventHandler(object sender, DShellFolderViewEvents_DefaultVerbInvokedEvent e);

    /// <summary>This delegate represents the method that handles the
    /// BeginDrag event for the Shell32.DShellFolderViewEvents interface.</summary>
    public delegate bool DShellFolderViewEvents_BeginDragEventHandler(object sender, DShellFolderViewEvents_BeginDragEvent e);

    /// <summary>This class allows you to handle the VerbInvoked event.</summary>
    public class DShellFolderViewEvents_VerbInvokedEvent
    {
    }

    /// <summary>This class allows you to handle the DefaultVerbInvoked event.</summary>
    public class DShellFolderViewEvents_DefaultVerbInvokedEvent
    {
    }

    /// <summary>This class allows you to handle the BeginDrag event.</summary>
    public class DShellFolderViewEvents_BeginDragEvent
    {
    }

    /// <summary>Handles Shell32.DShellFolderViewEvents events and
    /// translate them into Axhost.OCX events.</summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxShellFolderViewOCEventMulticaster : Shell32.DShellFolderViewEvents
    {
        /// <summary>
        /// Set once by the constructor; every event is forwarded to this control, so it must not be
        /// null when the folder view starts firing events.
        /// </summary>
        private AxShellFolderViewOC parent;

        /// <summary>
        /// Registered as the sink for the folder view's events, so each interface method below runs
        /// when the control raises that event.
        /// </summary>
        public AxShellFolderViewOCEventMulticaster(AxShellFolderViewOC parent)
        {
            this.parent = parent;
        }

        public virtual void SelectionChanged()
        {
            System.EventArgs e = new System.EventArgs();
            // The parent control is passed as sender rather than this multicaster, so handlers see
            // the control they subscribed to.
            parent.RaiseOnSelectionChanged(parent, e);
        }


        public virtual void EnumDone()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnEnumDone(parent, e);
        }


        public virtual bool VerbInvoked()
        {
            DShellFolderViewEvents_VerbInvokedEvent e = new DShellFolderViewEvents_VerbInvokedEvent();
            // The handler's answer goes straight back to the folder view, which uses it to decide
            // whether to go on with the command.
            return parent.RaiseOnVerbInvoked(parent, e);
        }


        public virtual bool DefaultVerbInvoked()
        {
            DShellFolderViewEvents_DefaultVerbInvokedEvent e = new DShellFolderViewEvents_DefaultVerbInvokedEvent();
            return parent.RaiseOnDefaultVerbInvoked(parent, e);
        }


        /// <summary>
        /// Whatever the drag handler returns is handed back to the folder view, so it alone decides
        /// whether the drag continues.
        /// </summary>
        public virtual bool BeginDrag()
        {
            DShellFolderViewEvents_BeginDragEvent e = new DShellFolderViewEvents_BeginDragEvent();
            return parent.RaiseOnBeginDrag(parent, e);
        }
    }
}
