// Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, which is
// not to be had here): only the members that this repository's code calls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>A module, so that VB code reaches its members as VB6.Format and so on.</summary>
    [StandardModule]
    public static class Support
    {
        // Twips per pixel at the 96 dots per inch of the screen.
        const double TwipsPerPixel = 1440.0 / 96.0;

        public static string Format(object expression, string style = "") =>
            Strings.Format(expression, style);

        public static double PixelsToTwipsX(double x) => x * TwipsPerPixel;
        public static double PixelsToTwipsY(double y) => y * TwipsPerPixel;
        public static double TwipsToPixelsX(double x) => x / TwipsPerPixel;
        public static double TwipsToPixelsY(double y) => y / TwipsPerPixel;

        /// <summary>Modal 1 shows the form as a dialog of its owner; 0 shows it modeless.</summary>
        public static void ShowForm(Form form, int modal, Form owner)
        {
            if (modal != 1) { form.Show(owner); return; }
            var enabled = new List<Form>();
            foreach (Form open in Application.OpenForms) if (open.Enabled) enabled.Add(open);
            form.ShowDialog(owner);
            // Mono leaves the other forms disabled when a dialog ends by hiding itself.
            foreach (var open in enabled) open.Enabled = true;
        }
    }

    /// <summary>A control array: controls kept by index, as VB6 control arrays were.</summary>
    public class BaseControlArray : Component, ISupportInitialize
    {
        readonly Dictionary<Control, short> indexes = new Dictionary<Control, short>();
        readonly SortedDictionary<short, Control> controls = new SortedDictionary<short, Control>();

        public BaseControlArray() { }
        public BaseControlArray(IContainer container) { container?.Add(this); }

        public void SetIndex(Control control, short index)
        {
            if (indexes.ContainsKey(control)) controls.Remove(indexes[control]);
            else HookUpControl(control);
            indexes[control] = index;
            controls[index] = control;
        }

        public short GetIndex(Control control) => indexes[control];

        protected Control GetItem(short index) => controls[index];
        protected bool Contains(Control control) => indexes.ContainsKey(control);

        protected void Remove(Control control)
        {
            if (indexes.TryGetValue(control, out short index)) controls.Remove(index);
            indexes.Remove(control);
        }

        /// <summary>Called once for each control that the array takes in.</summary>
        protected virtual void HookUpControl(Control control) { }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public class LabelArray : BaseControlArray
    {
        public LabelArray() { }
        public LabelArray(IContainer container) : base(container) { }
        public Label this[short index] => (Label)GetItem(index);
    }

    /// <summary>Raises TextChanged and KeyPress for each of its text boxes, sender the text box.</summary>
    public class TextBoxArray : BaseControlArray
    {
        public event EventHandler TextChanged;
        public event KeyPressEventHandler KeyPress;

        public TextBoxArray() { }
        public TextBoxArray(IContainer container) : base(container) { }
        public TextBox this[short index] => (TextBox)GetItem(index);

        protected override void HookUpControl(Control control)
        {
            control.TextChanged += (s, e) => TextChanged?.Invoke(s, e);
            control.KeyPress += (s, e) => KeyPress?.Invoke(s, e);
        }
    }

    /// <summary>An array of ActiveX controls, taken in by index.</summary>
    public abstract class BaseOcxArray : BaseControlArray
    {
        protected BaseOcxArray() { }
        protected BaseOcxArray(IContainer container) : base(container) { }

        protected bool BaseCanExtend(object target) => GetControlInstanceType().IsInstanceOfType(target);
        protected short BaseGetIndex(object o) => GetIndex((Control)o);
        protected void BaseSetIndex(object o, short index, bool fIsIndexOf) => SetIndex((Control)o, index);
        protected bool BaseShouldSerializeIndex(object o) => Contains((Control)o);
        protected void BaseResetIndex(object o) => Remove((Control)o);
        protected object BaseGetItem(short index) => GetItem(index);

        protected abstract Type GetControlInstanceType();
        protected virtual void HookUpControlEvents(object o) { }
        protected override void HookUpControl(Control control) => HookUpControlEvents(control);
    }
}
