/*
 * Hosts a COM control, identified by a fixed class id, as a Windows Forms control.
 * AttachInterfaces stores the control's IFolderViewOC interface. CreateSink uses that interface to
 * register a multicaster object as a DShellFolderViewEvents receiver, and DetachSink ends that
 * link. Events surface through the public events, which the internal Raise methods invoke. Every
 * hook discards its own exceptions, so a failed step shows up later as a null field rather than an
 * error.
 */
namespace AxShell32 {
using Microsoft.Win32;
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Runtime.Versioning;
using System.Runtime.Serialization.Formatters;
using System.Windows.Forms;

    using Shell32;

    /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC"]/*' />
    [AxHost.ClsidAttribute("{9ba05971-f6a8-11cf-a442-00a0c90a8f39}")]
    [DesignTimeVisible(true)]
    public class AxShellFolderViewOC : AxHost {
      /// <summary>
      /// Stays null until AttachInterfaces succeeds; SetFolderView and CreateSink both rely on it.
      /// </summary>
      private Shell32.IFolderViewOC ocx;
      /// <summary>
      /// Created with this host as its argument and passed to the connection point as the object
      /// that receives the control's events.
      /// </summary>
      private AxShellFolderViewOCEventMulticaster eventMulticaster;
      /// <summary>
      /// Stays null if CreateSink fails, in which case DetachSink's Disconnect call throws and the
      /// exception is discarded.
      /// </summary>
      private AxHost.ConnectionPointCookie cookie;
      /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.AxShellFolderViewOC"]/*' />
      public AxShellFolderViewOC() : base("9ba05971-f6a8-11cf-a442-00a0c90a8f39") {
      }
      
        /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.OnSelectionChanged"]/*' />
        public event EventHandler SelectionChanged;
      
        /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.OnEnumDone"]/*' />
        public event EventHandler EnumDone;
      
        /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.OnVerbInvoked"]/*' />
        public event DShellFolderViewEvents_VerbInvokedEventHandler VerbInvoked;
      
        /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.OnDefaultVerbInvoked"]/*' />
        public event DShellFolderViewEvents_DefaultVerbInvokedEventHandler DefaultVerbInvoked;
      
        /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.OnBeginDrag"]/*' />
        public event DShellFolderViewEvents_BeginDragEventHandler BeginDrag;
      /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.SetFolderView"]/*' />
      public virtual void SetFolderView(object pdisp) {
        // A null interface means the control is not attached or the cast failed, so the call is
        // refused with an ActiveX state error.
        if ((this.ocx == null)) {
          throw new InvalidActiveXStateException("SetFolderView", ActiveXInvokeKind.MethodInvoke);
        }
        this.ocx.SetFolderView(pdisp);
      }
      /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.CreateSink"]/*' />
      protected override void CreateSink() {
        try {
          this.eventMulticaster = new AxShellFolderViewOCEventMulticaster(this);
          // Needs ocx to be set first; with a null or unsupported control the constructor throws,
          // the catch discards it, and no events are ever raised.
          this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(DShellFolderViewEvents));
        }
        catch (Exception ) {
        }
      }
      /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.DetachSink"]/*' />
      protected override void DetachSink() {
        try {
          this.cookie.Disconnect();
        }
        catch (Exception ) {
        }
      }
      /// <include file='doc\AxShell32.uex' path='docs/doc[@for="AxShellFolderViewOC.AttachInterfaces"]/*' />
      protected override void AttachInterfaces() {
        // A failed cast is discarded here and leaves ocx null.
        try {
          this.ocx = ((Shell32.IFolderViewOC)(this.GetOcx()));
        }
        catch (Exception ) {
        }
      }
      internal void RaiseOnSelectionChanged(object sender, EventArgs e) {
        if ((SelectionChanged != null)) {
          SelectionChanged(sender, e);
        }
      }
      internal void RaiseOnEnumDone(object sender, EventArgs e) {
        if ((EnumDone != null)) {
          EnumDone(sender, e);
        }
      }
      internal bool RaiseOnVerbInvoked(object sender, DShellFolderViewEvents_VerbInvokedEvent e) {
        // Returns false when nothing is subscribed; with several handlers the delegate returns
        // only the last handler's result.
        return ((VerbInvoked != null)) ? VerbInvoked(sender, e) : false;
      }
      internal bool RaiseOnDefaultVerbInvoked(object sender, DShellFolderViewEvents_DefaultVerbInvokedEvent e) {
        return ((DefaultVerbInvoked != null)) ? DefaultVerbInvoked(sender, e) : false;
      }
      internal bool RaiseOnBeginDrag(object sender, DShellFolderViewEvents_BeginDragEvent e) {
        return ((BeginDrag != null)) ? BeginDrag(sender, e) : false;
      }
    }
}
