// Stand-in for DevExpress WinForms (DevExpress.XtraBars BarManager, Bar, BarDockControl), written from the suite's callers.
// Once the form's designer code is done (EndInit/ForceInitialize, or when the form's handle is made) every bar
// becomes a WinForms strip in the bar dock control of its side: the main menu a MenuStrip, the status bar a
// StatusStrip, other bars ToolStrips.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public class BarManager : Component, ISupportInitialize, IDXMenuManager
    {
        Control form;
        bool initializing, built;
        int updateLock;

        public BarManager() { Init(); }
        public BarManager(IContainer container) { Init(); container?.Add(this); }
        void Init()
        {
            Bars = new Bars(this);
            Items = new BarManagerItems(this);
            DockControls = new BarDockControls(this);
            RepositoryItems = new RepositoryItemCollection(this);
            AllowCustomization = true; AllowQuickCustomization = true; AllowShowToolbarsPopup = true; AllowMoveBarOnToolbar = true;
            ShowFullMenus = false; UseAltKeyForMenu = true; UseF10KeyForMenu = true;
        }

        /// <summary>The form (or container control) whose bars this manager shows.</summary>
        public Control Form
        {
            get { return form; }
            set
            {
                if (form == value) return;
                if (form != null) form.HandleCreated -= OnFormHandleCreated;
                form = value;
                if (form != null) form.HandleCreated += OnFormHandleCreated;
            }
        }
        void OnFormHandleCreated(object sender, EventArgs e) { if (!built && !initializing) Build(); }

        public Bars Bars { get; private set; }
        public BarManagerItems Items { get; private set; }
        public BarDockControls DockControls { get; private set; }
        public RepositoryItemCollection RepositoryItems { get; private set; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public object DisabledImages { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public int MaxItemId { get; set; }
        public object DockManager { get; set; }
        /// <summary>
        /// Only stored in this stub: setting a controller changes nothing on the strips, whereas in
        /// DevExpress the controller's look and feel and paint style apply to the manager's bars.
        /// </summary>
        public BarAndDockingController Controller { get; set; }
        /// <summary>
        /// These customization and menu-key flags are only stored by this stub and change nothing
        /// on the strips; in DevExpress they turn customization, the toolbars popup and the Alt and
        /// F10 menu keys on or off.
        /// </summary>
        public bool AllowCustomization { get; set; }
        public bool AllowQuickCustomization { get; set; }
        public bool AllowShowToolbarsPopup { get; set; }
        public bool AllowMoveBarOnToolbar { get; set; }
        public bool ShowFullMenus { get; set; }
        public bool ShowFullMenusAfterDelay { get; set; }
        public bool UseAltKeyForMenu { get; set; }
        public bool UseF10KeyForMenu { get; set; }
        public bool CloseButtonAffectAllTabs { get; set; }
        public bool ShowScreenTipsInToolbars { get; set; } = true;
        public bool ShowShortcutInScreenTips { get; set; } = true;
        public bool TransparentEditors { get; set; }
        public ToolTipController ToolTipController { get; set; }
        public bool IsDesignMode { get { return DesignMode; } }

        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;
        internal void RaiseItemClick(ItemClickEventArgs e) { ItemClick?.Invoke(this, e); ItemPress?.Invoke(this, e); }

        public int GetNewItemId() { return MaxItemId++; }

        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; Build(); }
        /// <summary>Makes the strips now (the designer code is done).</summary>
        public void ForceInitialize() { Build(); }
        public void BeginUpdate() { updateLock++; }
        public void EndUpdate() { if (updateLock > 0 && --updateLock == 0 && built) Rebuild(); }
        public void CancelUpdate() { if (updateLock > 0) updateLock--; }

        internal bool IsBuilt { get { return built; } }

        void Build()
        {
            if (form == null || initializing || updateLock > 0) return;
            built = true;
            foreach (Bar b in Bars) b.CreateStrip();
            LayoutDockControls();
        }
        void Rebuild() { foreach (Bar b in Bars) b.CreateStrip(); LayoutDockControls(); }

        /// <summary>The dock control of a side: one of DockControls, or one made on the form.</summary>
        internal BarDockControl GetDockControl(BarDockStyle style)
        {
            var dock = style == BarDockStyle.Bottom ? DockStyle.Bottom : style == BarDockStyle.Left ? DockStyle.Left
                : style == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
            foreach (BarDockControl c in DockControls)
                if (!(c is StandaloneBarDockControl) && c.Dock == dock) return c;
            var n = new BarDockControl { Dock = dock };
            DockControls.Add(n);
            if (form != null) { form.Controls.Add(n); }
            return n;
        }

        internal void LayoutDockControls() { foreach (BarDockControl c in DockControls) c.UpdateSize(); }

        public void ShowPopupMenu(DXPopupMenu menu, Control control, Point pos) { menu.ShowPopup(control, pos); }

        /// <summary>The image at index in an ImageCollection or ImageList (null when out of range).</summary>
        internal static Image ImageAt(object images, int index)
        {
            if (index < 0) return null;
            var ic = images as ImageCollection;
            if (ic != null) return index < ic.Images.Count ? ic.Images[index] : null;
            var il = images as ImageList;
            if (il != null) return index < il.Images.Count ? il.Images[index] : null;
            var list = images as IList;
            if (list != null) return index < list.Count ? list[index] as Image : null;
            return null;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { Form = null; }
            base.Dispose(disposing);
        }
    }

    public class Bars : CollectionBase
    {
        readonly BarManager manager;
        internal Bars(BarManager manager) { this.manager = manager; }
        public Bar this[int index] { get { return (Bar)List[index]; } }
        public Bar this[string barName] { get { foreach (Bar b in List) if (b.BarName == barName) return b; return null; } }
        public int Add(Bar bar) { return List.Contains(bar) ? List.IndexOf(bar) : List.Add(bar); }
        public Bar Add(string barName) { return new Bar(manager, barName); }
        public void AddRange(Bar[] bars) { foreach (var b in bars) Add(b); }
        public void Remove(Bar bar) { if (List.Contains(bar)) List.Remove(bar); }
        public int IndexOf(Bar bar) { return List.IndexOf(bar); }
        public bool Contains(Bar bar) { return List.Contains(bar); }
        protected override void OnInsertComplete(int index, object value)
        {
            var b = (Bar)value;
            b.Manager = manager;
            if (manager.IsBuilt) { b.CreateStrip(); manager.LayoutDockControls(); }
        }
        protected override void OnRemoveComplete(int index, object value) { ((Bar)value).RemoveStrip(); }
    }

    public class BarManagerItems : CollectionBase
    {
        readonly BarManager manager;
        internal BarManagerItems(BarManager manager) { this.manager = manager; }
        public BarItem this[int index] { get { return (BarItem)List[index]; } }
        public BarItem this[string name] { get { foreach (BarItem i in List) if (i.Name == name) return i; return null; } }
        public int Add(BarItem item) { return List.Contains(item) ? List.IndexOf(item) : List.Add(item); }
        public void AddRange(BarItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(BarItem item) { if (List.Contains(item)) List.Remove(item); }
        public int IndexOf(BarItem item) { return List.IndexOf(item); }
        public bool Contains(BarItem item) { return List.Contains(item); }
        public BarItem FindById(int id) { foreach (BarItem i in List) if (i.Id == id) return i; return null; }
        protected override void OnInsertComplete(int index, object value)
        {
            var i = (BarItem)value;
            i.Manager = manager;
            if (i.Id >= manager.MaxItemId) manager.MaxItemId = i.Id + 1;
        }
    }

    public class BarDockControls : CollectionBase
    {
        readonly BarManager manager;
        internal BarDockControls(BarManager manager) { this.manager = manager; }
        public BarDockControl this[int index] { get { return (BarDockControl)List[index]; } }
        public BarDockControl this[BarDockStyle style] { get { return manager.GetDockControl(style); } }
        public int Add(BarDockControl c) { return List.Contains(c) ? List.IndexOf(c) : List.Add(c); }
        public void AddRange(BarDockControl[] cs) { foreach (var c in cs) Add(c); }
        public void Remove(BarDockControl c) { if (List.Contains(c)) List.Remove(c); }
        protected override void OnInsertComplete(int index, object value)
        {
            var c = (BarDockControl)value;
            c.Manager = manager;
            // The designer adds the four dock controls in the order top, bottom, left, right without docking
            // them: each takes the first side no other dock control of the manager has.
            if (c.Dock != DockStyle.None || c is StandaloneBarDockControl) return;
            foreach (var side in new[] { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right })
            {
                bool taken = false;
                foreach (BarDockControl o in List) if (o != c && !(o is StandaloneBarDockControl) && o.Dock == side) taken = true;
                if (!taken) { c.Dock = side; c.Size = System.Drawing.Size.Empty; return; }
            }
        }
    }

    /// <summary>Holds the strips of the bars docked on one side of the form.</summary>
    [ToolboxItem(false)]
    public class BarDockControl : Control
    {
        public BarDockControl() { TabStop = false; SetStyle(ControlStyles.Selectable, false); }
        public BarManager Manager { get; set; }
        public bool IsVertical { get { return Dock == DockStyle.Left || Dock == DockStyle.Right; } }

        /// <summary>Sizes the control to the strips of its visible bars (0 when it has none).</summary>
        bool sizing;
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); UpdateSize(); }
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); UpdateSize(); }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); UpdateSize(); }
        internal virtual void UpdateSize()
        {
            if (sizing || Controls.Count == 0 && (IsVertical ? Width : Height) == 0) return;
            sizing = true;
            try { UpdateSizeCore(); } finally { sizing = false; }
        }
        void UpdateSizeCore()
        {
            int total = 0;
            foreach (Control c in Controls)
            {
                var bar = c.Tag as Bar;
                if (bar != null && (!bar.Visible || bar.OptionsBar.Hidden)) continue;
                // Measured at the width (height) of the form side, so that a strip not laid out yet does not wrap.
                var along = Parent != null ? (IsVertical ? Parent.ClientSize.Height : Parent.ClientSize.Width) : 0;
                along = Math.Max(along, IsVertical ? Height : Width);
                if (c is StatusStrip) { total += IsVertical ? c.Width : c.Height; continue; }
                total += IsVertical ? c.GetPreferredSize(new Size(0, Math.Max(along, 1))).Width : c.GetPreferredSize(new Size(Math.Max(along, 1), 0)).Height;
            }
            if (IsVertical) Width = total; else Height = total;
        }
    }

    /// <summary>A dock control placed by the form itself, for bars with DockStyle Standalone.</summary>
    [ToolboxItem(false)]
    public class StandaloneBarDockControl : BarDockControl
    {
        public bool AutoSizeInLayoutControl { get; set; }
        public bool IsVerticalStandalone { get; set; }
        internal override void UpdateSize()
        {
            if (Dock == DockStyle.Fill || Dock == DockStyle.None) return;
            base.UpdateSize();
        }
    }

    /// <summary>
    /// Of these options the stub reads only DrawDragBorder, UseWholeRow, MultiLine and Hidden; the
    /// rest are only stored, while DevExpress uses them when it lays out and draws the bar.
    /// </summary>
    public class BarOptions
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool AllowRename { get; set; }
        public bool AllowDelete { get; set; }
        public bool AllowCollapse { get; set; }
        public bool DisableClose { get; set; }
        public bool DisableCustomization { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool DrawSizeGrip { get; set; }
        public bool Hidden { get; set; }
        public bool MultiLine { get; set; }
        public bool RotateWhenVertical { get; set; } = true;
        public bool UseWholeRow { get; set; }
        public bool DrawBorder { get; set; } = true;
        public bool AutoPopupMode { get; set; }
        public int MinHeight { get; set; }
    }

    /// <summary>A toolbar, main menu or status bar: its links show as a strip in the dock control of its side.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class Bar : Component
    {
        bool visible = true;
        ToolStrip strip;

        public Bar()
        {
            ItemLinks = new BarItemLinkCollection(() => Manager, false);
            ItemLinks.CollectionChanged += (s, e) => { if (strip != null) FillStrip(); };
            LinksPersistInfo = new LinksInfo(ItemLinks);
            OptionsBar = new BarOptions();
            Appearance = new AppearanceObject();
            CanDockStyle = BarCanDockStyle.All;
            DockStyle = BarDockStyle.Top;
        }
        public Bar(BarManager manager) : this() { manager?.Bars.Add(this); }
        public Bar(BarManager manager, string name) : this() { BarName = name; Text = name; manager?.Bars.Add(this); }

        public BarManager Manager { get; internal set; }
        public string BarName { get; set; }
        public string Text { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        /// <summary>
        /// FloatLocation and FloatSize are only stored: CreateStrip docks every bar. Any DockStyle
        /// other than Bottom, Left or Right, and a Standalone bar without its control, lands in the
        /// top dock control, whereas DevExpress shows a floating bar in a window of its own.
        /// </summary>
        public Point FloatLocation { get; set; }
        public Size FloatSize { get; set; }
        public int Offset { get; set; }
        public int BarItemHorzIndent { get; set; }
        public int BarItemVertIndent { get; set; }
        public BarCanDockStyle CanDockStyle { get; set; }
        public BarOptions OptionsBar { get; private set; }
        public AppearanceObject Appearance { get; private set; }
        public StandaloneBarDockControl StandaloneBarDockControl { get; set; }
        public BarItemLinkCollection ItemLinks { get; private set; }
        public LinksInfo LinksPersistInfo { get; private set; }
        public bool IsMainMenu { get { return Manager != null && Manager.MainMenu == this; } }
        public bool IsStatusBar { get { return Manager != null && Manager.StatusBar == this; } }
        /// <summary>The strip showing this bar (null until the manager is initialized).</summary>
        public ToolStrip Strip { get { return strip; } }

        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible == value) return;
                visible = value;
                if (strip != null) { strip.Visible = value; (strip.Parent as BarDockControl)?.UpdateSize(); }
                VisibleChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public event EventHandler VisibleChanged;

        public BarItemLink AddItem(BarItem item) { return ItemLinks.Add(item); }
        public void AddItems(BarItem[] items) { ItemLinks.AddRange(items); }
        public BarItemLink InsertItem(BarItemLink beforeLink, BarItem item) { return ItemLinks.Insert(beforeLink == null ? ItemLinks.Count : ItemLinks.IndexOf(beforeLink), item); }
        public void ClearLinks() { ItemLinks.Clear(); }

        BarViewKind Kind { get { return IsMainMenu ? BarViewKind.Menu : IsStatusBar ? BarViewKind.Status : BarViewKind.Toolbar; } }

        internal void CreateStrip()
        {
            RemoveStrip();
            if (Manager == null || Manager.Form == null) return;
            var kind = Kind;
            strip = kind == BarViewKind.Menu ? new MenuStrip() : kind == BarViewKind.Status ? new StatusStrip() : new ToolStrip();
            strip.Tag = this;
            strip.Text = Text;
            strip.Name = BarName;
            strip.GripStyle = OptionsBar.DrawDragBorder && kind == BarViewKind.Toolbar ? ToolStripGripStyle.Visible : ToolStripGripStyle.Hidden;
            strip.Stretch = OptionsBar.UseWholeRow || kind != BarViewKind.Toolbar;
            strip.CanOverflow = !OptionsBar.MultiLine;
            if (OptionsBar.MultiLine && kind == BarViewKind.Toolbar) strip.LayoutStyle = ToolStripLayoutStyle.Flow;
            // Only the back and fore colors of Appearance reach the strip, which is drawn by the
            // WinForms renderer rather than painted with DevExpress skins.
            if (!Appearance.BackColor.IsEmpty) strip.BackColor = Appearance.BackColor;
            if (!Appearance.ForeColor.IsEmpty) strip.ForeColor = Appearance.ForeColor;
            if (ItemLinks.Cast<BarItemLink>().Any(l => l.Item is BarLargeButtonItem)) strip.ImageScalingSize = new Size(32, 32);
            // A status strip keeps one row: its spring panes would otherwise keep a height from an early, narrow layout.
            if (kind == BarViewKind.Status) { strip.AutoSize = false; strip.Height = Math.Max(22, strip.Font.Height + 10); }
            FillStrip();
            strip.Visible = visible && !OptionsBar.Hidden;

            BarDockControl host = DockStyle == BarDockStyle.Standalone && StandaloneBarDockControl != null
                ? StandaloneBarDockControl : Manager.GetDockControl(DockStyle);
            var vertical = host.IsVertical;
            if (vertical) { strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow; strip.Dock = System.Windows.Forms.DockStyle.Left; }
            else strip.Dock = host.Dock == System.Windows.Forms.DockStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom : System.Windows.Forms.DockStyle.Top;
            host.Controls.Add(strip);
            if (kind == BarViewKind.Menu && Manager.Form is Form f && f.MainMenuStrip == null) f.MainMenuStrip = (MenuStrip)strip;
            // Bars of one dock control stack in DockRow order: row 0 sits at the outer edge (docked last-added first).
            var rows = host.Controls.OfType<ToolStrip>().OrderBy(s => (s.Tag as Bar)?.DockRow ?? 0).ToList();
            if (host.Dock == System.Windows.Forms.DockStyle.Bottom) rows.Reverse();
            foreach (var s in rows) s.BringToFront();
            host.UpdateSize();
        }

        void FillStrip()
        {
            LinkExtensions.Clear(strip.Items);
            LinkExtensions.Fill(strip.Items, ItemLinks, Kind);
            (strip.Parent as BarDockControl)?.UpdateSize();
        }

        internal void RemoveStrip()
        {
            if (strip == null) return;
            var p = strip.Parent as BarDockControl;
            LinkExtensions.Clear(strip.Items);
            strip.Parent?.Controls.Remove(strip);
            strip.Dispose();
            strip = null;
            p?.UpdateSize();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) RemoveStrip();
            base.Dispose(disposing);
        }
        public override string ToString() { return Text ?? BarName ?? base.ToString(); }
    }

    /// <summary>Shared look settings for bars and dock panels (plain: WinForms draws the strips).</summary>
    public class BarAndDockingController : Component
    {
        public BarAndDockingController() { LookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel(this); PropertiesBar = new BarManagerProperties(); }
        public BarAndDockingController(IContainer container) : this() { container?.Add(this); }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; private set; }
        public BarManagerProperties PropertiesBar { get; private set; }
        public string PaintStyleName { get; set; }
    }
    public class BarManagerProperties
    {
        public bool AllowLinkLighting { get; set; } = true;
        public DefaultBoolean ScaleIcons { get; set; }
    }
}
