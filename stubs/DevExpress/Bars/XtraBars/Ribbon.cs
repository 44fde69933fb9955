// Stand-in for DevExpress WinForms (DevExpress.XtraBars.Ribbon), written from the suite's callers.
// A RibbonControl shows its pages as tabs; each page group is a ToolStrip of its item links.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Ribbon
{
    [Flags]
    public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2, SmallWithoutText = 4, All = 7 }
    public enum ShowPageHeadersMode { Default = 0, Show = 1, Hide = 2, ShowOnMultiplePages = 3 }
    public enum RibbonQuickAccessToolbarLocation { Default = 0, Above = 1, Below = 2, Hidden = 3 }

    public class RibbonPageGroupEventArgs : EventArgs
    {
        public RibbonPageGroupEventArgs(RibbonPageGroup group) { PageGroup = group; }
        public RibbonPageGroup PageGroup { get; private set; }
    }
    public delegate void RibbonPageGroupEventHandler(object sender, RibbonPageGroupEventArgs e);

    [ToolboxItem(false)]
    public class RibbonControl : Control, ISupportInitialize
    {
        readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        readonly BarManager manager = new BarManager();
        bool initializing;
        RibbonPage selected;

        public RibbonControl()
        {
            Dock = DockStyle.Top;
            Height = 120;
            Pages = new RibbonPageCollection(this);
            Controls.Add(tabs);
            tabs.SelectedIndexChanged += (s, e) =>
            {
                selected = tabs.SelectedTab != null ? tabs.SelectedTab.Tag as RibbonPage : null;
                SelectedPageChanged?.Invoke(this, EventArgs.Empty);
            };
        }
        public RibbonPageCollection Pages { get; private set; }
        public BarManagerItems Items { get { return manager.Items; } }
        public object Images { get { return manager.Images; } set { manager.Images = value; } }
        public object LargeImages { get { return manager.LargeImages; } set { manager.LargeImages = value; } }
        public int MaxItemId { get { return manager.MaxItemId; } set { manager.MaxItemId = value; } }
        public Image ApplicationIcon { get; set; }
        public object ApplicationButtonDropDownControl { get; set; }
        /// <summary>
        /// Stored only: page tabs always show, whereas DevExpress hides the page headers when this
        /// is Hide.
        /// </summary>
        public ShowPageHeadersMode ShowPageHeadersMode { get; set; }
        public RibbonQuickAccessToolbarLocation ToolbarLocation { get; set; }
        public RibbonStatusBar StatusBar { get; set; }
        public bool ShowToolbarCustomizeItem { get; set; }
        /// <summary>
        /// Stored only: every page's groups stay shown, while in DevExpress a minimized ribbon
        /// shows just the page headers until one is clicked.
        /// </summary>
        public bool Minimized { get; set; }
        public BarManager Manager { get { return manager; } }
        public RibbonPage SelectedPage
        {
            get { return selected; }
            set { selected = value; if (value != null && value.Tab.Parent == tabs) tabs.SelectedTab = value.Tab; }
        }
        public event EventHandler SelectedPageChanged;

        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; Rebuild(); }
        public void ForceInitialize() { Rebuild(); }

        internal void Rebuild()
        {
            if (initializing) return;
            tabs.TabPages.Clear();
            foreach (RibbonPage p in Pages) { p.Build(manager); if (p.Visible) tabs.TabPages.Add(p.Tab); }
            if (selected != null && selected.Tab.Parent == tabs) tabs.SelectedTab = selected.Tab;
        }
    }

    public class RibbonPageCollection : CollectionBase
    {
        readonly RibbonControl owner;
        internal RibbonPageCollection(RibbonControl owner) { this.owner = owner; }
        public RibbonPage this[int index] { get { return (RibbonPage)List[index]; } }
        public int Add(RibbonPage page) { return List.Add(page); }
        public void AddRange(RibbonPage[] pages) { foreach (var p in pages) Add(p); }
        public void Remove(RibbonPage page) { List.Remove(page); }
        protected override void OnInsertComplete(int index, object value) { ((RibbonPage)value).Ribbon = owner; owner.Rebuild(); }
        protected override void OnRemoveComplete(int index, object value) { owner.Rebuild(); }
    }

    [ToolboxItem(false), DesignTimeVisible(false)]
    public class RibbonPage : Component
    {
        internal readonly TabPage Tab = new TabPage();
        public RibbonPage() { Groups = new RibbonPageGroupCollection(this); Tab.Tag = this; Visible = true; }
        public RibbonPage(string text) : this() { Text = text; }
        public string Name { get; set; }
        public string Text { get { return Tab.Text; } set { Tab.Text = value; } }
        /// <summary>
        /// Setting this does not rebuild the ribbon, so the change shows only at the next Rebuild
        /// (a page added or removed, EndInit, ForceInitialize); DevExpress shows or hides the page
        /// at once.
        /// </summary>
        public bool Visible { get; set; }
        public object Tag { get; set; }
        public RibbonControl Ribbon { get; internal set; }
        public RibbonPageGroupCollection Groups { get; private set; }

        internal void Build(BarManager manager)
        {
            Tab.Controls.Clear();
            var flow = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false };
            foreach (RibbonPageGroup g in Groups) { g.Manager = manager; flow.Controls.Add(g.CreateView()); }
            Tab.Controls.Add(flow);
        }
    }

    public class RibbonPageGroupCollection : CollectionBase
    {
        readonly RibbonPage page;
        internal RibbonPageGroupCollection(RibbonPage page) { this.page = page; }
        public RibbonPageGroup this[int index] { get { return (RibbonPageGroup)List[index]; } }
        public int Add(RibbonPageGroup group) { return List.Add(group); }
        public void AddRange(RibbonPageGroup[] groups) { foreach (var g in groups) Add(g); }
        public void Remove(RibbonPageGroup group) { List.Remove(group); }
        /// <summary>
        /// Unlike the page collection, adding or removing a group here does not rebuild, so a group
        /// added to a page already shown appears only at the ribbon's next Rebuild; DevExpress
        /// shows it at once.
        /// </summary>
        protected override void OnInsertComplete(int index, object value) { ((RibbonPageGroup)value).Page = page; }
    }

    [ToolboxItem(false), DesignTimeVisible(false)]
    public class RibbonPageGroup : Component
    {
        bool visible = true;
        GroupBox view;
        public RibbonPageGroup()
        {
            ItemLinks = new BarItemLinkCollection(() => Manager, false);
            ItemLinks.CollectionChanged += (s, e) => { if (view != null) FillView(); };
        }
        public RibbonPageGroup(string text) : this() { Text = text; }
        internal BarManager Manager { get; set; }
        public RibbonPage Page { get; internal set; }
        public string Name { get; set; }
        public string Text { get; set; }
        public int ImageIndex { get; set; } = -1;
        public bool AllowMinimize { get; set; } = true;
        public bool AllowTextClipping { get; set; } = true;
        public bool ShowCaptionButton { get; set; } = true;
        public object Tag { get; set; }
        public bool Visible { get { return visible; } set { visible = value; if (view != null) view.Visible = value; } }
        public BarItemLinkCollection ItemLinks { get; private set; }
        /// <summary>
        /// Never raised in this stub, since the group box has no caption button; DevExpress raises
        /// it when the group's caption button is clicked.
        /// </summary>
        public event RibbonPageGroupEventHandler CaptionButtonClick;

        internal Control CreateView()
        {
            view = new GroupBox { Text = Text, AutoSize = true, Visible = visible };
            FillView();
            return view;
        }
        void FillView()
        {
            view.Controls.Clear();
            var strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden, ImageScalingSize = new Size(32, 32) };
            LinkExtensions.Fill(strip.Items, ItemLinks, BarViewKind.Toolbar);
            view.Controls.Add(strip);
        }
    }

    /// <summary>The ribbon's status bar: a StatusStrip of its item links.</summary>
    [ToolboxItem(false)]
    public class RibbonStatusBar : Control
    {
        readonly StatusStrip strip = new StatusStrip { Dock = DockStyle.Fill };
        public RibbonStatusBar()
        {
            Dock = DockStyle.Bottom; Height = 24;
            ItemLinks = new BarItemLinkCollection(() => Ribbon != null ? Ribbon.Manager : null, false);
            ItemLinks.CollectionChanged += (s, e) => { LinkExtensions.Clear(strip.Items); LinkExtensions.Fill(strip.Items, ItemLinks, BarViewKind.Status); };
            Controls.Add(strip);
        }
        public RibbonControl Ribbon { get; set; }
        public BarItemLinkCollection ItemLinks { get; private set; }
    }
}
