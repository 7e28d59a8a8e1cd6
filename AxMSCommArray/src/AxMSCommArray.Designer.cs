using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;

namespace AxMSCommArray
{
	[ProvideProperty("Index", typeof(AxMSCommLib.AxMSComm))]
	public class AxMSCommArray : Microsoft.VisualBasic.Compatibility.VB6.BaseOcxArray, System.ComponentModel.IExtenderProvider
	{

    public delegate void OnCommEventHandler(object sender, EventArgs e);
    private OnCommEventHandler OnCommEvent;

    public event OnCommEventHandler OnComm {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add {
            OnCommEvent = (OnCommEventHandler)Delegate.Combine(OnCommEvent, value);
        }

        [MethodImpl(MethodImplOptions.Synchronized)]
        remove {
            OnCommEvent = (OnCommEventHandler)Delegate.Remove(OnCommEvent, value);
        }
    }

		public AxMSCommArray()
		{
		}

		public AxMSCommArray(IContainer Container) : base(Container)
		{
		}

	#region "Extender Support"

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool CanExtend(object target)
		{
			if (target is AxMSCommLib.AxMSComm) {
				return base.BaseCanExtend(target);
			}
			return false;
		}

		public short GetIndex(AxMSCommLib.AxMSComm o)
		{
			return this.BaseGetIndex(o);
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public void SetIndex(AxMSCommLib.AxMSComm o, short Index)
		{
			this.BaseSetIndex(o, Index, false);
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeIndex(AxMSCommLib.AxMSComm o)
		{
			return this.BaseShouldSerializeIndex(o);
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public void ResetIndex(AxMSCommLib.AxMSComm o)
		{
			this.BaseResetIndex(o);
		}
	#endregion
	

		public AxMSCommLib.AxMSComm this[short Index] {
			get {
				return (AxMSCommLib.AxMSComm)this.BaseGetItem(Index);
			}
		}

		protected override Type GetControlInstanceType()
		{
			return typeof(AxMSCommLib.AxMSComm);
		}

		protected override void HookUpControlEvents(object o)
		{
			AxMSCommLib.AxMSComm ctl = (AxMSCommLib.AxMSComm)o;
			base.HookUpControlEvents(o);
			if (OnCommEvent != null) {
				ctl.OnComm += HandleOnComm;
			}
		}

		private void HandleOnComm(object sender, EventArgs e)
		{
			OnCommEventHandler evt = OnCommEvent;
			if (evt != null) {
				evt(sender, e);
			}
		}
	}
}
