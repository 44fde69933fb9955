// Stand-in for DevExpress WinForms (DevExpress.Utils.Menu), written from the suite's callers.
// DXPopupMenu shows as a WinForms ContextMenuStrip.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils.Menu
{
    /// <summary>Something that can show popup menus for editors (BarManager implements it).</summary>
    public interface IDXMenuManager
    {
        void ShowPopupMenu(DXPopupMenu menu, Control control, Point pos);
    }

    public class DXMenuItem
    {
        public DXMenuItem() { Enabled = true; Visible = true; }
        public DXMenuItem(string caption) : this() { Caption = caption; }
        public DXMenuItem(string caption, EventHandler click) : this(caption) { if (click != null) Click += click; }
        public DXMenuItem(string caption, EventHandler click, Image image) : this(caption, click) { Image = image; }
        public string Caption { get; set; }
        public bool Enabled { get; set; }
        public bool Visible { get; set; }
        public bool BeginGroup { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
        public event EventHandler Click;
        public void GenerateClickEvent() { Click?.Invoke(this, EventArgs.Empty); }
        internal virtual ToolStripItem ToToolStripItem()
        {
            var t = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled, Visible = Visible, Tag = this };
            t.Click += (s, e) => GenerateClickEvent();
            return t;
        }
    }
    public class DXMenuCheckItem : DXMenuItem
    {
        public DXMenuCheckItem() { }
        public DXMenuCheckItem(string caption) : base(caption) { }
        public DXMenuCheckItem(string caption, bool check) : base(caption) { Checked = check; }
        public bool Checked { get; set; }
        public event EventHandler CheckedChanged;
        internal override ToolStripItem ToToolStripItem()
        {
            var t = (ToolStripMenuItem)base.ToToolStripItem();
            t.Checked = Checked;
            t.Click += (s, e) => { Checked = !Checked; CheckedChanged?.Invoke(this, EventArgs.Empty); };
            return t;
        }
    }

    public class DXMenuItemCollection : CollectionBase
    {
        public DXMenuItem this[int index] { get { return (DXMenuItem)List[index]; } }
        public int Add(DXMenuItem item) { return List.Add(item); }
        public void Insert(int index, DXMenuItem item) { List.Insert(index, item); }
        public void Remove(DXMenuItem item) { List.Remove(item); }
        public int IndexOf(DXMenuItem item) { return List.IndexOf(item); }
    }

    public class DXSubMenuItem : DXMenuItem
    {
        public DXSubMenuItem() { Items = new DXMenuItemCollection(); }
        public DXSubMenuItem(string caption) : base(caption) { Items = new DXMenuItemCollection(); }
        public DXMenuItemCollection Items { get; private set; }
        internal override ToolStripItem ToToolStripItem()
        {
            var t = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled, Visible = Visible };
            foreach (DXMenuItem i in Items) { if (i.BeginGroup) t.DropDownItems.Add(new ToolStripSeparator()); t.DropDownItems.Add(i.ToToolStripItem()); }
            return t;
        }
    }

    public class DXPopupMenu : DXSubMenuItem
    {
        public DXPopupMenu() { }
        public DXPopupMenu(string caption) : base(caption) { }
        public event EventHandler BeforePopup;
        public event EventHandler CloseUp;
        /// <summary>Shows the items as a context menu at pos (client coordinates of control).</summary>
        public void ShowPopup(Control control, Point pos)
        {
            BeforePopup?.Invoke(this, EventArgs.Empty);
            var cms = new ContextMenuStrip();
            foreach (DXMenuItem i in Items) { if (i.BeginGroup && cms.Items.Count > 0) cms.Items.Add(new ToolStripSeparator()); cms.Items.Add(i.ToToolStripItem()); }
            cms.Closed += (s, e) => CloseUp?.Invoke(this, EventArgs.Empty);
            cms.Show(control, pos);
        }
        public static DXPopupMenu Create(IDXMenuManager manager) { return new DXPopupMenu(); }
    }
}
