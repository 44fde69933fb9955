using System;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;

namespace AxVSPDFEditorX
{
    /// <summary>
    /// Stands in for System.Windows.Forms.AxHost, which hosts an ActiveX through COM; there is no COM here
    /// (Mono's AxHost throws on show, init and sink). This host is a plain control with the members of
    /// AxHost the wrapper and the forms use. It creates the managed class whose Guid is the wrapper's
    /// CLSID (the VSPDFEditorX stand-in), attaches it and connects the event sink through the object's
    /// connection point, and lets the object paint the client area and hear clicks and keys.
    /// </summary>
    public abstract class AxHostStandIn : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object instance;

        protected AxHostStandIn(string clsid)
        {
            this.clsid = new Guid(clsid);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            instance = CreateInstance();
            AttachInterfaces();
            CreateSink();
            VSPDFEditorX.VSPDFEditClass view = instance as VSPDFEditorX.VSPDFEditClass;
            if (view != null) view.ViewChanged += delegate { Invalidate(); };
        }

        /// <summary>The managed class (not a COM import) whose Guid is the CLSID, from the loaded or referenced assemblies.</summary>
        private object CreateInstance()
        {
            foreach (Assembly a in new[] { typeof(VSPDFEditorX.IVSPDFEdit).Assembly, GetType().Assembly })
                foreach (Type t in a.GetTypes())
                    if (t.IsClass && !t.IsAbstract && !t.IsImport && t.GUID == clsid && t.IsDefined(typeof(GuidAttribute), false))
                        return Activator.CreateInstance(t);
            throw new InvalidOperationException("No class stands in for the control " + clsid.ToString("B") + ".");
        }

        protected object GetOcx() { return instance; }
        protected bool PropsValid() { return instance != null; }
        protected virtual void AttachInterfaces() { }
        protected virtual void CreateSink() { }
        protected virtual void DetachSink() { }

        protected static Color GetColorFromOleColor(uint color) { return ColorTranslator.FromOle((int)color); }
        protected static uint GetOleColorFromColor(Color color) { return (uint)ColorTranslator.ToOle(color); }

        public new virtual bool Enabled { get { return base.Enabled; } set { base.Enabled = value; } }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ContainerControl ContainingControl { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        protected override void OnPaint(PaintEventArgs e)
        {
            VSPDFEditorX.VSPDFEditClass view = instance as VSPDFEditorX.VSPDFEditClass;
            if (view != null) view.PaintView(e.Graphics, ClientRectangle); else base.OnPaint(e);
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            VSPDFEditorX.VSPDFEditClass view = instance as VSPDFEditorX.VSPDFEditClass;
            if (view != null) view.HostClick(e is MouseEventArgs ? ((MouseEventArgs)e).Location : PointToClient(MousePosition));
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            VSPDFEditorX.VSPDFEditClass view = instance as VSPDFEditorX.VSPDFEditClass;
            if (view != null) view.HostDoubleClick();
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            VSPDFEditorX.VSPDFEditClass view = instance as VSPDFEditorX.VSPDFEditClass;
            if (view != null) view.HostKeyPress((short)e.KeyChar);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && instance != null) { DetachSink(); instance = null; }
            base.Dispose(disposing);
        }

        /// <summary>Connects a sink to the object's connection point for an event interface, as AxHost's does.</summary>
        public class ConnectionPointCookie
        {
            private IConnectionPoint point;
            private int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                Guid iid = eventInterface.GUID;
                ((IConnectionPointContainer)source).FindConnectionPoint(ref iid, out point);
                if (point == null) throw new ArgumentException("The object has no connection point for " + eventInterface.Name + ".");
                point.Advise(sink, out cookie);
            }

            public void Disconnect()
            {
                if (point == null) return;
                point.Unadvise(cookie);
                point = null;
            }
        }
    }
}
