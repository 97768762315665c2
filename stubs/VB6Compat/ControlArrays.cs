// Stand-in for the Visual Basic 6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6):
// the upgrade-wizard control arrays RadioButtonArray and PictureBoxArray.
// Written from the members the forms call: each control gets an index, the array raises the
// controls' events with the control as sender.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>Index-to-control map shared by the typed control arrays.</summary>
    public abstract class BaseControlArray : Component, ISupportInitialize
    {
        private readonly SortedDictionary<short, Control> controls = new SortedDictionary<short, Control>();
        private readonly Dictionary<Control, short> indexes = new Dictionary<Control, short>();

        protected BaseControlArray(IContainer container)
        {
            if (container != null) container.Add(this);
        }

        protected void BaseSetIndex(Control control, short index)
        {
            if (control == null) throw new ArgumentNullException("control");
            Control old;
            if (indexes.ContainsKey(control)) controls.Remove(indexes[control]);
            if (controls.TryGetValue(index, out old) && old != control) indexes.Remove(old);
            bool hooked = indexes.ContainsKey(control);
            controls[index] = control;
            indexes[control] = index;
            if (!hooked) HookUpControlEvents(control);
        }

        protected short BaseGetIndex(Control control)
        {
            short index;
            if (control != null && indexes.TryGetValue(control, out index)) return index;
            return -1;
        }

        protected Control BaseGetItem(short index)
        {
            Control c;
            controls.TryGetValue(index, out c);
            return c;
        }

        /// <summary>Connects the control's events to the array's events.</summary>
        protected abstract void HookUpControlEvents(Control control);

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }

    public class RadioButtonArray : BaseControlArray
    {
        public RadioButtonArray(IContainer container) : base(container)
        {
        }

        /// <summary>
        /// Only MouseDown is forwarded here; the library's RadioButtonArray also raises the other
        /// RadioButton events, such as Click and CheckedChanged.
        /// </summary>
        public event MouseEventHandler MouseDown;

        public void SetIndex(RadioButton o, short index)
        {
            BaseSetIndex(o, index);
        }

        public short GetIndex(RadioButton o)
        {
            return BaseGetIndex(o);
        }

        public RadioButton this[short index]
        {
            get { return (RadioButton)BaseGetItem(index); }
        }

        protected override void HookUpControlEvents(Control control)
        {
            control.MouseDown += (s, e) => MouseDown?.Invoke(s, e);
        }
    }

    public class PictureBoxArray : BaseControlArray
    {
        public PictureBoxArray(IContainer container) : base(container)
        {
        }

        /// <summary>
        /// Only Click and DoubleClick are forwarded here; the library's PictureBoxArray also raises
        /// the other PictureBox events, such as MouseDown and Paint.
        /// </summary>
        public event EventHandler Click;
        public event EventHandler DoubleClick;

        public void SetIndex(PictureBox o, short index)
        {
            BaseSetIndex(o, index);
        }

        public short GetIndex(PictureBox o)
        {
            return BaseGetIndex(o);
        }

        public PictureBox this[short index]
        {
            get { return (PictureBox)BaseGetItem(index); }
        }

        protected override void HookUpControlEvents(Control control)
        {
            control.Click += (s, e) => Click?.Invoke(s, e);
            control.DoubleClick += (s, e) => DoubleClick?.Invoke(s, e);
        }
    }
}
