// Stand-in for AxMSCommLib.AxMSComm, the .NET wrapper of the MSComm serial ActiveX control, which
// is not to be had here: what the forms' designers set and the OnComm event. It is a plain
// Control, not an AxHost (under Mono a form holding an AxHost can't be shown), and like the
// control it stands for it shows nothing at run time.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxMSCommLib
{
    public class AxMSComm : Control, ISupportInitialize
    {
        public AxMSComm() { Visible = false; }

        /// <summary>The control's saved state, as the designer hands it in.</summary>
        public AxHost.State OcxState { get; set; }

        public event EventHandler OnComm;

        /// <summary>The host side's way in: raises OnComm, as the control's event sink does.</summary>
        public void RaiseOnComm(EventArgs e) => OnComm?.Invoke(this, e);

        public void BeginInit() { }
        public void EndInit() { }
    }
}
