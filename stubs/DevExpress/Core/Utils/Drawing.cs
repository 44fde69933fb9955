// Stand-in for DevExpress WinForms (DevExpress.Utils.Drawing / .Paint painting helpers), written from the suite's callers.
// Painting hands on to System.Drawing and ControlPaint; no skin rendering.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils.Drawing
{
    public enum ObjectState { Normal = 0, Hot = 1, Pressed = 2, Disabled = 4, Selected = 8 }

    public class DXPaintEventArgs : PaintEventArgs
    {
        public DXPaintEventArgs(Graphics graphics, Rectangle clipRect) : base(graphics, clipRect) { }
        public DXPaintEventArgs(PaintEventArgs e) : base(e.Graphics, e.ClipRectangle) { }
    }

    /// <summary>Wraps a Graphics with brush/pen helpers.</summary>
    public class GraphicsCache : IDisposable
    {
        public GraphicsCache(Graphics g) { Graphics = g; }
        public GraphicsCache(PaintEventArgs e) { Graphics = e.Graphics; PaintArgs = e; }
        public GraphicsCache(DXPaintEventArgs e) { Graphics = e.Graphics; PaintArgs = e; }
        public Graphics Graphics { get; private set; }
        public PaintEventArgs PaintArgs { get; private set; }
        /// <summary>
        /// This stub keeps nothing: each GetSolidBrush, GetPen and GetFont call creates a new
        /// object, and Dispose below frees none of them. In DevExpress, GraphicsCache hands out
        /// cached brushes, pens and fonts that it owns and releases itself.
        /// </summary>
        public Brush GetSolidBrush(Color c) { return new SolidBrush(c); }
        public Pen GetPen(Color c) { return new Pen(c); }
        public Pen GetPen(Color c, int width) { return new Pen(c, width); }
        public Font GetFont(Font font, FontStyle style) { return new Font(font, style); }
        public void FillRectangle(Brush b, Rectangle r) { Graphics.FillRectangle(b, r); }
        public void FillRectangle(Color c, Rectangle r) { using (var b = new SolidBrush(c)) Graphics.FillRectangle(b, r); }
        public void DrawRectangle(Pen p, Rectangle r) { Graphics.DrawRectangle(p, r); }
        public void DrawString(string s, Font f, Brush b, Rectangle r, StringFormat sf) { Graphics.DrawString(s, f, b, r, sf); }
        public void DrawImage(Image i, Rectangle r) { Graphics.DrawImage(i, r); }
        public void Dispose() { }
    }

    /// <summary>What a painter draws: bounds, state, the cache it draws into.</summary>
    public class ObjectInfoArgs
    {
        public ObjectInfoArgs() { }
        public ObjectInfoArgs(GraphicsCache cache) { Cache = cache; }
        public ObjectInfoArgs(GraphicsCache cache, Rectangle bounds, ObjectState state) { Cache = cache; Bounds = bounds; State = state; }
        public virtual GraphicsCache Cache { get; set; }
        public Graphics Graphics { get { return Cache?.Graphics; } }
        public virtual Rectangle Bounds { get; set; }
        public ObjectState State { get; set; }
    }
    public class StyleObjectInfoArgs : ObjectInfoArgs
    {
        public StyleObjectInfoArgs() { Appearance = new AppearanceObject(); }
        public StyleObjectInfoArgs(GraphicsCache cache) : base(cache) { Appearance = new AppearanceObject(); }
        public StyleObjectInfoArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance) : base(cache) { Bounds = bounds; Appearance = appearance ?? new AppearanceObject(); }
        public AppearanceObject Appearance { get; set; }
        public AppearanceObject BackAppearance { get { return Appearance; } }
    }
    public class GraphicsInfoArgs : ObjectInfoArgs
    {
        public GraphicsInfoArgs() { }
        public GraphicsInfoArgs(GraphicsCache cache) : base(cache) { }
    }

    public enum PainterKind { Panel, Border, Button }

    /// <summary>Draws an element plainly with ControlPaint.</summary>
    public class ObjectPainter
    {
        readonly PainterKind kind;
        public ObjectPainter() { kind = PainterKind.Panel; }
        public ObjectPainter(PainterKind kind) { this.kind = kind; }
        public virtual void DrawObject(ObjectInfoArgs e)
        {
            var g = e?.Graphics; if (g == null) return;
            var r = e.Bounds;
            if (r.Width <= 0 || r.Height <= 0) return;
            var se = e as StyleObjectInfoArgs;
            switch (kind)
            {
                case PainterKind.Panel:
                    var back = se != null && !se.Appearance.BackColor.IsEmpty ? se.Appearance.BackColor : SystemColors.Control;
                    using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
                    break;
                case PainterKind.Border:
                    ControlPaint.DrawBorder(g, r, SystemColors.ControlDark, ButtonBorderStyle.Solid);
                    break;
                case PainterKind.Button:
                    ControlPaint.DrawButton(g, r, (e.State & ObjectState.Pressed) != 0 ? ButtonState.Pushed : ButtonState.Normal);
                    break;
            }
        }
        public virtual Rectangle GetObjectClientRectangle(ObjectInfoArgs e) { return e.Bounds; }
    }

    /// <summary>An off-screen buffer over a Graphics (hands on to BufferedGraphics).</summary>
    public class XtraBufferedGraphics : IDisposable
    {
        readonly BufferedGraphics inner;
        internal XtraBufferedGraphics(BufferedGraphics inner) { this.inner = inner; }
        public Graphics Graphics { get { return inner.Graphics; } }
        public void Render() { inner.Render(); }
        public void Render(Graphics target) { inner.Render(target); }
        public void Dispose() { inner.Dispose(); }
    }
    public class XtraBufferedGraphicsManager
    {
        static readonly XtraBufferedGraphicsManager current = new XtraBufferedGraphicsManager();
        public static XtraBufferedGraphicsManager Current { get { return current; } }
        public XtraBufferedGraphics Allocate(Graphics target, Rectangle bounds)
        {
            return new XtraBufferedGraphics(BufferedGraphicsManager.Current.Allocate(target, bounds));
        }
    }
}

namespace DevExpress.Utils.Paint
{
    /// <summary>Plain painting helpers.</summary>
    public class XPaint
    {
        static readonly XPaint graphics = new XPaint();
        public static XPaint Graphics { get { return graphics; } }
        public virtual void DrawFocusRectangle(System.Drawing.Graphics g, Rectangle r, Color foreColor, Color backColor)
        {
            ControlPaint.DrawFocusRectangle(g, r, foreColor, backColor);
        }
    }
}
