// Stand-in for DevExpress WinForms (DevExpress.XtraTab, .ViewInfo), written from the suite's callers.
// XtraTabControl is a WinForms TabControl: TabPages holds every page (hidden ones too), the shown ones are the
// TabControl's pages; a close button drawn on the page header raises CloseButtonClick.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraTab.ViewInfo;

namespace DevExpress.XtraTab
{
    [Flags]
    public enum TabButtons { None = 0, Prev = 1, Next = 2, Close = 4, Default = 8 }
    public enum TabButtonShowMode { Default = 0, Always = 1, WhenNeeded = 2, Never = 3 }
    public enum ClosePageButtonShowMode { Default = 0, InActiveTabPageHeader = 1, InAllTabPageHeaders = 2, InActiveTabPageAndTabControlHeader = 3, InAllTabPagesAndTabControlHeader = 4, InTabControlHeader = 5, InActiveTabPageHeaderAndOnMouseHover = 6 }
    public enum TabHeaderLocation { Top = 0, Bottom = 1, Left = 2, Right = 3 }
    public enum TabOrientation { Default = 0, Horizontal = 1, Vertical = 2 }
    public enum TabPageImagePosition { Near = 0, Far = 1, Center = 2, None = 3 }

    public interface IXtraTab
    {
        Control OwnerControl { get; }
    }

    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; private set; }
        public XtraTabPage Page { get; private set; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
    public class TabPageChangingEventArgs : TabPageChangedEventArgs
    {
        public TabPageChangingEventArgs(XtraTabPage prevPage, XtraTabPage page) : base(prevPage, page) { }
        public bool Cancel { get; set; }
    }
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);
    public class ClosePageButtonEventArgs : EventArgs
    {
        public ClosePageButtonEventArgs(XtraTabPage page) { Page = page; PrevPage = page; }
        public XtraTabPage Page { get; private set; }
        public XtraTabPage PrevPage { get; private set; }
    }
    public class TabPageCancelEventArgs : CancelEventArgs
    {
        public TabPageCancelEventArgs(XtraTabPage page) { Page = page; }
        public XtraTabPage Page { get; private set; }
    }
    public delegate void TabPageCancelEventHandler(object sender, TabPageCancelEventArgs e);

    public class PageAppearance
    {
        public AppearanceObject Header { get; private set; } = new AppearanceObject();
        public AppearanceObject HeaderActive { get; private set; } = new AppearanceObject();
        public AppearanceObject HeaderDisabled { get; private set; } = new AppearanceObject();
        public AppearanceObject HeaderHotTracked { get; private set; } = new AppearanceObject();
        public AppearanceObject PageClient { get; private set; } = new AppearanceObject();
    }

    /// <summary>All pages of a tab control, shown or hidden (PageVisible).</summary>
    public class XtraTabPageCollection : CollectionBase
    {
        readonly XtraTabControl owner;
        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }
        public XtraTabPage this[int index] { get { return (XtraTabPage)List[index]; } }
        public XtraTabPage Add(string text) { var p = new XtraTabPage { Text = text }; Add(p); return p; }
        public XtraTabPage Add() { var p = new XtraTabPage(); Add(p); return p; }
        public int Add(XtraTabPage page) { return List.Contains(page) ? List.IndexOf(page) : List.Add(page); }
        public void AddRange(XtraTabPage[] pages) { foreach (var p in pages) Add(p); }
        public void Insert(int index, XtraTabPage page) { List.Insert(index, page); }
        public void Remove(XtraTabPage page) { if (List.Contains(page)) List.Remove(page); }
        public int IndexOf(XtraTabPage page) { return List.IndexOf(page); }
        public bool Contains(XtraTabPage page) { return List.Contains(page); }
        internal bool Has(object page) { return List.Contains(page); }
        internal void AddSilently(XtraTabPage page) { InnerList.Add(page); }
        protected override void OnInsertComplete(int index, object value) { owner.SyncPages(); }
        protected override void OnRemoveComplete(int index, object value) { owner.SyncPages(); }
        protected override void OnClearComplete() { owner.SyncPages(); }
    }

    [ToolboxItem(false)]
    public class XtraTabControl : TabControl, ISupportInitialize, IXtraTab
    {
        const int CloseSize = 12;
        readonly XtraTabPageCollection pages;
        XtraTabPage lastSelected;
        int syncing;
        TabButtons headerButtons = TabButtons.Default;
        ClosePageButtonShowMode closeMode;
        DefaultBoolean showTabHeader = DefaultBoolean.Default;
        object images;

        public XtraTabControl()
        {
            pages = new XtraTabPageCollection(this);
            Appearance = new AppearanceObject();
            AppearancePage = new PageAppearance();
            LookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel(this);
        }

        Control IXtraTab.OwnerControl { get { return this; } }
        public new XtraTabPageCollection TabPages { get { return pages; } }
        /// <summary>
        /// Appearance, AppearancePage and LookAndFeel are never read when drawing: header text is
        /// always painted in SystemColors.ControlText with the control's Font. DevExpress paints
        /// headers from these appearances and the skin.
        /// </summary>
        public new AppearanceObject Appearance { get; private set; }
        public PageAppearance AppearancePage { get; private set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; private set; }
        /// <summary>
        /// BorderStyle, BorderStylePage, Padding, HeaderAutoFill, HeaderOrientation,
        /// HeaderButtonsShowMode, PaintStyleName and PageImagePosition are only stored here, and
        /// nothing in this stub reads them back. DevExpress uses these settings for layout and
        /// painting.
        /// </summary>
        public BorderStyles BorderStyle { get; set; }
        public BorderStyles BorderStylePage { get; set; }
        public new System.Windows.Forms.Padding Padding { get; set; }
        public DefaultBoolean HeaderAutoFill { get; set; }
        public TabHeaderLocation HeaderLocation
        {
            get { return Alignment == TabAlignment.Bottom ? TabHeaderLocation.Bottom : Alignment == TabAlignment.Left ? TabHeaderLocation.Left : Alignment == TabAlignment.Right ? TabHeaderLocation.Right : TabHeaderLocation.Top; }
            set { Alignment = value == TabHeaderLocation.Bottom ? TabAlignment.Bottom : value == TabHeaderLocation.Left ? TabAlignment.Left : value == TabHeaderLocation.Right ? TabAlignment.Right : TabAlignment.Top; }
        }
        public TabOrientation HeaderOrientation { get; set; }
        public TabButtonShowMode HeaderButtonsShowMode { get; set; }
        /// <summary>
        /// Whatever is assigned, ShowToolTips and Multiline read back only as True or Default.
        /// Assigning False reads back as Default, whereas DevExpress returns the DefaultBoolean
        /// value that was set.
        /// </summary>
        public new DefaultBoolean ShowToolTips { get { return base.ShowToolTips ? DefaultBoolean.True : DefaultBoolean.Default; } set { base.ShowToolTips = value == DefaultBoolean.True; } }
        public new DefaultBoolean Multiline { get { return base.Multiline ? DefaultBoolean.True : DefaultBoolean.Default; } set { base.Multiline = value == DefaultBoolean.True; } }
        public string PaintStyleName { get; set; }
        public TabPageImagePosition PageImagePosition { get; set; }
        /// <summary>A fixed width of the page headers (0: each header as wide as its text).</summary>
        public int TabPageWidth
        {
            get { return SizeMode == TabSizeMode.Fixed ? ItemSize.Width : 0; }
            set { SizeMode = value > 0 ? TabSizeMode.Fixed : TabSizeMode.Normal; if (value > 0) ItemSize = new Size(value, ItemSize.Height > 0 ? ItemSize.Height : 18); }
        }

        public DefaultBoolean ShowTabHeader
        {
            get { return showTabHeader; }
            set
            {
                showTabHeader = value;
                if (value == DefaultBoolean.False) { base.Appearance = TabAppearance.FlatButtons; ItemSize = new Size(0, 1); SizeMode = TabSizeMode.Fixed; }
                else { base.Appearance = TabAppearance.Normal; SizeMode = TabSizeMode.Normal; }
            }
        }
        public TabButtons HeaderButtons { get { return headerButtons; } set { headerButtons = value; UpdateDrawMode(); } }
        public ClosePageButtonShowMode ClosePageButtonShowMode { get { return closeMode; } set { closeMode = value; UpdateDrawMode(); } }

        /// <summary>An ImageCollection or ImageList whose images the page headers show (ImageIndex).</summary>
        public object Images
        {
            get { return images; }
            set
            {
                images = value;
                var ic = value as ImageCollection;
                ImageList = ic != null ? ic.ToImageList() : value as ImageList;
            }
        }

        public XtraTabPage SelectedTabPage
        {
            get { return SelectedTab as XtraTabPage; }
            set
            {
                // The designer may name the selected page before it adds the pages: it is selected once added.
                pending = value;
                if (value != null && base.TabPages.Contains(value)) { SelectedTab = value; pending = null; }
            }
        }
        XtraTabPage pending;
        public int SelectedTabPageIndex
        {
            get { return pages.IndexOf(SelectedTabPage); }
            set { if (value >= 0 && value < pages.Count) SelectedTabPage = pages[value]; }
        }

        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;
        public event EventHandler CloseButtonClick;

        bool initializing;
        /// <summary>While the designer code runs, page changes raise no events.</summary>
        public void BeginInit() { initializing = true; }
        public void EndInit() { SyncPages(); initializing = false; lastSelected = SelectedTabPage; }
        public void MakePageVisible(XtraTabPage page) { if (page != null) { page.PageVisible = true; SelectedTabPage = page; } }

        /// <summary>Makes the TabControl's pages the visible pages of TabPages, in order.</summary>
        internal void SyncPages()
        {
            syncing++;
            try
            {
                var sel = SelectedTabPage;
                int i = 0;
                foreach (XtraTabPage p in pages)
                {
                    if (!p.PageVisible) { if (base.TabPages.Contains(p)) base.TabPages.Remove(p); continue; }
                    if (i < base.TabPages.Count && base.TabPages[i] == p) { i++; continue; }
                    if (base.TabPages.Contains(p)) base.TabPages.Remove(p);
                    base.TabPages.Insert(i, p);
                    if (p.Image != null) p.ApplyImage();
                    i++;
                }
                for (int k = base.TabPages.Count - 1; k >= 0; k--)
                    if (!pages.Has(base.TabPages[k])) base.TabPages.RemoveAt(k);
                if (pending != null && base.TabPages.Contains(pending)) { sel = pending; pending = null; }
                if (sel != null && base.TabPages.Contains(sel) && SelectedTab != sel) SelectedTab = sel;
                // Mono's TabControl keeps the selected index, not the page, when pages go or move, and leaves the
                // page that comes to that index hidden: the selected page is shown and the others hidden.
                foreach (TabPage p in base.TabPages) if (p == SelectedTab) { if (!p.Visible) p.Show(); } else if (p.Visible) p.Hide();
            }
            finally { syncing--; }
            CheckSelectionChanged();
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            // A page added straight to Controls joins TabPages too.
            if (syncing == 0 && e.Control is XtraTabPage p && !pages.Has(p)) pages.AddSilently(p);
        }
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            if (syncing == 0 && e.Control is XtraTabPage p && pages.Has(p)) pages.Remove(p);
        }

        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            if (syncing > 0 || initializing) return;
            var ce = new TabPageChangingEventArgs(lastSelected, e.TabPage as XtraTabPage);
            SelectedPageChanging?.Invoke(this, ce);
            if (ce.Cancel) e.Cancel = true;
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            CheckSelectionChanged();
        }
        void CheckSelectionChanged()
        {
            var cur = SelectedTabPage;
            if (cur == lastSelected) return;
            var prev = lastSelected;
            lastSelected = cur;
            if (initializing) return;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, cur));
        }

        /// <summary>
        /// With HeaderButtons including Close, this stub draws the close button on the active
        /// page's header only. DevExpress instead puts that button among the header buttons of the
        /// tab control. Hover-only display is not imitated either:
        /// InActiveTabPageHeaderAndOnMouseHover acts like InActiveTabPageHeader.
        /// </summary>
        bool ShowsCloseOn(int index)
        {
            if ((headerButtons & TabButtons.Close) != 0) return index == SelectedIndex;
            switch (closeMode)
            {
                case ClosePageButtonShowMode.InAllTabPageHeaders:
                case ClosePageButtonShowMode.InAllTabPagesAndTabControlHeader: return true;
                case ClosePageButtonShowMode.InActiveTabPageHeader:
                case ClosePageButtonShowMode.InActiveTabPageAndTabControlHeader:
                case ClosePageButtonShowMode.InActiveTabPageHeaderAndOnMouseHover: return index == SelectedIndex;
                default: return false;
            }
        }
        /// <summary>
        /// ClosePageButtonShowMode.InTabControlHeader and the two "...AndTabControlHeader" modes
        /// draw no button in the tab control header here. So InTabControlHeader shows no close
        /// button at all.
        /// </summary>
        bool HasClose { get { return (headerButtons & TabButtons.Close) != 0 || (closeMode != ClosePageButtonShowMode.Default && closeMode != ClosePageButtonShowMode.InTabControlHeader); } }
        void UpdateDrawMode()
        {
            DrawMode = HasClose ? TabDrawMode.OwnerDrawFixed : TabDrawMode.Normal;
            base.Padding = HasClose ? new Point(6 + CloseSize, 3) : new Point(6, 3);
        }
        Rectangle CloseRect(int index)
        {
            var r = GetTabRect(index);
            return new Rectangle(r.Right - CloseSize - 4, r.Top + (r.Height - CloseSize) / 2, CloseSize, CloseSize);
        }
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            base.OnDrawItem(e);
            if (e.Index < 0 || e.Index >= base.TabPages.Count) return;
            var page = base.TabPages[e.Index];
            var r = e.Bounds;
            int x = r.Left + 4;
            if (ImageList != null && page.ImageIndex >= 0 && page.ImageIndex < ImageList.Images.Count)
            {
                var img = ImageList.Images[page.ImageIndex];
                e.Graphics.DrawImage(img, x, r.Top + (r.Height - img.Height) / 2, img.Width, img.Height);
                x += img.Width + 2;
            }
            var textRect = new Rectangle(x, r.Top, r.Right - x - (ShowsCloseOn(e.Index) ? CloseSize + 4 : 0), r.Height);
            TextRenderer.DrawText(e.Graphics, page.Text, Font, textRect, SystemColors.ControlText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            if (ShowsCloseOn(e.Index))
            {
                var c = CloseRect(e.Index);
                using (var pen = new Pen(SystemColors.ControlDarkDark, 2))
                {
                    e.Graphics.DrawLine(pen, c.Left + 2, c.Top + 2, c.Right - 2, c.Bottom - 2);
                    e.Graphics.DrawLine(pen, c.Right - 2, c.Top + 2, c.Left + 2, c.Bottom - 2);
                }
            }
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!HasClose || e.Button != MouseButtons.Left) return;
            for (int i = 0; i < base.TabPages.Count; i++)
            {
                if (!CloseRect(i).Contains(e.Location)) continue;
                if (i != SelectedIndex) { if (!ShowsCloseOn(i) && (headerButtons & TabButtons.Close) == 0) continue; SelectedIndex = i; }
                if (ShowsCloseOn(i) || (headerButtons & TabButtons.Close) != 0) OnCloseButtonClick(base.TabPages[i] as XtraTabPage);
                return;
            }
        }
        protected virtual void OnCloseButtonClick(XtraTabPage page) { CloseButtonClick?.Invoke(this, new ClosePageButtonEventArgs(page)); }

        /// <summary>What lies at a point (client coordinates): a page header or the page client area.</summary>
        public XtraTabHitInfo CalcHitInfo(Point point)
        {
            // Only PageHeader, PageClient or None can come out of this method, never
            // PageHeaderButtons, even over a drawn close button. DevExpress reports its header
            // buttons as PageHeaderButtons.
            var hi = new XtraTabHitInfo { HitPoint = point };
            for (int i = 0; i < base.TabPages.Count; i++)
            {
                if (!GetTabRect(i).Contains(point)) continue;
                hi.HitTest = XtraTabHitTest.PageHeader;
                hi.Page = base.TabPages[i] as XtraTabPage;
                return hi;
            }
            if (DisplayRectangle.Contains(point)) { hi.HitTest = XtraTabHitTest.PageClient; hi.Page = SelectedTabPage; }
            return hi;
        }
    }

    [ToolboxItem(false)]
    public class XtraTabPage : TabPage
    {
        bool pageVisible = true;
        Image image;
        public XtraTabPage() { Appearance = new PageAppearance(); UseVisualStyleBackColor = true; }
        public XtraTabPage(string text) : this() { Text = text; }
        public PageAppearance Appearance { get; private set; }
        public XtraTabControl TabControl { get { return Parent as XtraTabControl; } }
        public string Tooltip { get { return ToolTipText; } set { ToolTipText = value; } }
        /// <summary>
        /// TooltipIconType, TooltipTitle and SuperTip are only stored; only Tooltip reaches the
        /// page's ToolTipText. DevExpress shows the title, icon and super tip in the header
        /// tooltip.
        /// </summary>
        public ToolTipIconType TooltipIconType { get; set; }
        public string TooltipTitle { get; set; }
        public SuperToolTip SuperTip { get; set; }
        /// <summary>
        /// This maps to TabPage.Enabled, which in WinForms does not stop the header from being
        /// selected. In DevExpress a page with PageEnabled false cannot be activated.
        /// </summary>
        public bool PageEnabled { get { return Enabled; } set { Enabled = value; } }
        /// <summary>
        /// ShowCloseButton is ignored; close buttons follow only the control's HeaderButtons and
        /// ClosePageButtonShowMode. DevExpress lets each page override that setting.
        /// </summary>
        public DefaultBoolean ShowCloseButton { get; set; }
        /// <summary>
        /// A page's own TabPageWidth is ignored; only the control's TabPageWidth sizes the headers.
        /// </summary>
        public int TabPageWidth { get; set; }
        public bool PageVisible
        {
            get { return pageVisible; }
            set
            {
                if (pageVisible == value) return;
                pageVisible = value;
                (owner ?? TabControl)?.SyncPages();
            }
        }
        XtraTabControl owner;
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); if (Parent is XtraTabControl t) owner = t; }

        /// <summary>The header image (added to the tab control's image list).</summary>
        public Image Image { get { return image; } set { image = value; ApplyImage(); } }
        internal void ApplyImage()
        {
            var tc = TabControl;
            if (image == null || tc == null) return;
            if (tc.ImageList == null) tc.ImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit, ImageSize = new Size(16, 16) };
            int i = tc.ImageList.Images.IndexOf(image);
            if (i < 0) { tc.ImageList.Images.Add(image); i = tc.ImageList.Images.Count - 1; }
            ImageIndex = i;
        }
        protected override void OnPaintBackground(PaintEventArgs e)
        {
            if (!Appearance.PageClient.BackColor.IsEmpty) { using (var b = new SolidBrush(Appearance.PageClient.BackColor)) e.Graphics.FillRectangle(b, ClientRectangle); return; }
            base.OnPaintBackground(e);
        }
    }
}

namespace DevExpress.XtraTab.ViewInfo
{
    public enum XtraTabHitTest { None = 0, PageHeader = 1, PageClient = 2, PageHeaderButtons = 3 }
    public class XtraTabHitInfo
    {
        public XtraTabHitTest HitTest { get; set; }
        public XtraTabPage Page { get; set; }
        public Point HitPoint { get; set; }
    }
    public class BaseTabControlViewInfo
    {
        public BaseTabControlViewInfo(IXtraTab tabControl) { TabControl = tabControl; }
        public IXtraTab TabControl { get; private set; }
        public XtraTabHitInfo CalcHitInfo(Point point) { return (TabControl.OwnerControl as XtraTabControl)?.CalcHitInfo(point) ?? new XtraTabHitInfo(); }
    }
}

namespace DevExpress.XtraTab.Helpers
{
    /// <summary>Handles a tab control's page headers' mouse keys (plain: WinForms handles the headers).</summary>
    public static class TabControlHelper
    {
        public static XtraTabPage PageAt(XtraTabControl control, Point point) { return control.CalcHitInfo(point).Page; }
    }
}
