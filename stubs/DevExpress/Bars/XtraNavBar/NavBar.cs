// Stand-in for DevExpress WinForms (DevExpress.XtraNavBar, .ViewInfo), written from the suite's callers.
// NavBarControl draws its groups and their links (image and caption) as a list; a click on a link raises
// LinkClicked on the item and on the control, and CalcHitInfo tells which link lies at a point.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraNavBar
{
    public enum NavBarViewKind { Default = 0, ExplorerBar = 1, NavigationPane = 2, SideBar = 3 }
    public enum NavBarGroupStyle { Default = 0, LargeIconsText = 1, SmallIconsText = 2, LargeIconsList = 3, SmallIconsList = 4, ControlContainer = 5 }
    public enum NavBarHitTest { None = 0, Link = 1, LinkCaption = 2, LinkImage = 3, GroupCaption = 4, GroupClient = 5, GroupCaptionButton = 6 }

    public class NavBarLinkEventArgs : EventArgs
    {
        public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
        public NavBarItemLink Link { get; private set; }
    }
    public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);
    public class NavBarGroupEventArgs : EventArgs
    {
        public NavBarGroupEventArgs(NavBarGroup group) { Group = group; }
        public NavBarGroup Group { get; private set; }
    }
    public delegate void NavBarGroupEventHandler(object sender, NavBarGroupEventArgs e);

    public class NavBarHitInfo
    {
        public NavBarHitTest HitTest { get; internal set; }
        public NavBarItemLink Link { get; internal set; }
        public NavBarGroup Group { get; internal set; }
        public Point HitPoint { get; internal set; }
        public bool InLink { get { return Link != null; } }
        public bool InGroup { get { return Group != null; } }
    }

    public class NavPaneOptions
    {
        public int ExpandedWidth { get; set; }
        public bool ShowExpandButton { get; set; } = true;
        public bool ShowOverflowButton { get; set; } = true;
        public bool ShowOverflowPanel { get; set; } = true;
    }

    public class NavBarItem : Component
    {
        string caption = "";
        int largeImageIndex = -1, smallImageIndex = -1;
        public NavBarItem() { Enabled = true; Visible = true; Appearance = new AppearanceObject(); }
        public NavBarItem(string caption) : this() { this.caption = caption; }
        public NavBarControl NavBar { get; internal set; }
        public string Name { get; set; }
        public object Tag { get; set; }
        public string Caption { get { return caption; } set { caption = value ?? ""; NavBar?.Invalidate(); } }
        public string Hint { get; set; }
        public bool Enabled { get; set; }
        /// <summary>
        /// Setting this, like Enabled here and the group's Visible, neither lays out nor repaints,
        /// so the change shows only after the next Relayout; DevExpress updates the control at
        /// once.
        /// </summary>
        public bool Visible { get; set; }
        public int LargeImageIndex { get { return largeImageIndex; } set { largeImageIndex = value; NavBar?.Invalidate(); } }
        public int SmallImageIndex { get { return smallImageIndex; } set { smallImageIndex = value; NavBar?.Invalidate(); } }
        public Image LargeImage { get; set; }
        public Image SmallImage { get; set; }
        public AppearanceObject Appearance { get; private set; }
        /// <summary>
        /// Stored only: hovering shows the plain Hint, never this rich tooltip, unlike DevExpress.
        /// </summary>
        public SuperToolTip SuperTip { get; set; }
        public event NavBarLinkEventHandler LinkClicked;
        public event NavBarLinkEventHandler LinkPressed;
        /// <summary>
        /// Both events fire together on a left click, LinkPressed first; in DevExpress LinkPressed
        /// comes when the mouse button goes down on the link, ahead of the click.
        /// </summary>
        internal void RaiseLinkClicked(NavBarItemLink link) { var e = new NavBarLinkEventArgs(link); LinkPressed?.Invoke(this, e); LinkClicked?.Invoke(this, e); }
        protected override void Dispose(bool disposing)
        {
            if (disposing && NavBar != null)
            {
                foreach (NavBarGroup g in NavBar.Groups)
                    for (int i = g.ItemLinks.Count - 1; i >= 0; i--) if (g.ItemLinks[i].Item == this) g.ItemLinks.RemoveAt(i);
                NavBar.Items.Remove(this);
            }
            base.Dispose(disposing);
        }
        public override string ToString() { return caption; }
    }

    public class NavBarItemLink
    {
        public NavBarItemLink(NavBarItem item) { Item = item; }
        public NavBarItem Item { get; private set; }
        public NavBarGroup Group { get; internal set; }
        public NavBarControl NavBar { get { return Group != null ? Group.NavBar : Item.NavBar; } }
        public string Caption { get { return Item.Caption; } }
        public bool Visible { get { return Item.Visible; } }
        public bool Enabled { get { return Item.Enabled; } }
        internal Rectangle Bounds;
        public override string ToString() { return Item.Caption; }
    }

    public class NavLinkCollection : CollectionBase
    {
        readonly NavBarGroup group;
        internal NavLinkCollection(NavBarGroup group) { this.group = group; }
        public NavBarItemLink this[int index] { get { return (NavBarItemLink)List[index]; } }
        public NavBarItemLink Add(NavBarItem item) { var l = new NavBarItemLink(item); Add(l); return l; }
        public int Add(NavBarItemLink link) { return List.Add(link); }
        public void AddRange(NavBarItemLink[] links) { foreach (var l in links) Add(l); }
        public NavBarItemLink Insert(int index, NavBarItem item) { var l = new NavBarItemLink(item); List.Insert(index, l); return l; }
        public void Remove(NavBarItemLink link) { if (List.Contains(link)) List.Remove(link); }
        public int IndexOf(NavBarItemLink link) { return List.IndexOf(link); }
        protected override void OnInsertComplete(int index, object value)
        {
            var l = (NavBarItemLink)value;
            l.Group = group;
            var nb = group.NavBar;
            if (nb != null && l.Item.NavBar == null) nb.Items.Add(l.Item);
            nb?.Relayout();
        }
        protected override void OnRemoveComplete(int index, object value)
        {
            if (group.SelectedLink == value) group.SelectedLink = null;
            group.NavBar?.Relayout();
        }
        protected override void OnClearComplete() { group.SelectedLink = null; group.NavBar?.Relayout(); }
    }

    public class NavBarGroup : Component
    {
        string caption = "";
        bool expanded = true;
        NavBarItemLink selected;
        public NavBarGroup() { ItemLinks = new NavLinkCollection(this); Visible = true; }
        public NavBarGroup(string caption) : this() { this.caption = caption; }
        public NavBarControl NavBar { get; internal set; }
        public string Name { get; set; }
        public object Tag { get; set; }
        public string Caption { get { return caption; } set { caption = value ?? ""; NavBar?.Relayout(); } }
        public bool Expanded { get { return expanded; } set { expanded = value; NavBar?.Relayout(); } }
        public bool Visible { get; set; }
        /// <summary>
        /// Only the large versus small split matters here (see LargeIcons); list styles draw as the
        /// text styles do, and ControlContainer shows no hosted control as it does in DevExpress.
        /// </summary>
        public NavBarGroupStyle GroupStyle { get; set; }
        public int LargeImageIndex { get; set; } = -1;
        public int SmallImageIndex { get; set; } = -1;
        public string Hint { get; set; }
        public NavLinkCollection ItemLinks { get; private set; }
        public NavBarItemLink SelectedLink { get { return selected; } set { selected = value; NavBar?.Invalidate(); } }
        public int SelectedLinkIndex { get { return selected == null ? -1 : ItemLinks.IndexOf(selected); } set { SelectedLink = value >= 0 && value < ItemLinks.Count ? ItemLinks[value] : null; } }
        public NavBarItemLink AddItem() { var i = NavBar != null ? NavBar.Items.Add() : new NavBarItem(); return ItemLinks.Add(i); }
        internal Rectangle CaptionBounds;
        internal bool LargeIcons
        {
            get
            {
                return GroupStyle == NavBarGroupStyle.LargeIconsText || GroupStyle == NavBarGroupStyle.LargeIconsList
                    || (GroupStyle == NavBarGroupStyle.Default && NavBar != null && NavBar.LargeImages != null && NavBar.SmallImages == null);
            }
        }
        public override string ToString() { return caption; }
    }

    public class NavItemCollection : CollectionBase
    {
        readonly NavBarControl owner;
        internal NavItemCollection(NavBarControl owner) { this.owner = owner; }
        public NavBarItem this[int index] { get { return (NavBarItem)List[index]; } }
        /// <summary>Makes a new item of the control and returns it.</summary>
        public NavBarItem Add() { var i = new NavBarItem(); Add(i); return i; }
        public NavBarItem Add(string caption) { var i = new NavBarItem(caption); Add(i); return i; }
        public int Add(NavBarItem item) { return List.Contains(item) ? List.IndexOf(item) : List.Add(item); }
        public void AddRange(NavBarItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(NavBarItem item) { if (List.Contains(item)) List.Remove(item); }
        public int IndexOf(NavBarItem item) { return List.IndexOf(item); }
        protected override void OnInsertComplete(int index, object value) { ((NavBarItem)value).NavBar = owner; }
    }

    public class NavGroupCollection : CollectionBase
    {
        readonly NavBarControl owner;
        internal NavGroupCollection(NavBarControl owner) { this.owner = owner; }
        public NavBarGroup this[int index] { get { return (NavBarGroup)List[index]; } }
        public NavBarGroup Add() { var g = new NavBarGroup(); Add(g); return g; }
        public int Add(NavBarGroup group) { return List.Add(group); }
        public void AddRange(NavBarGroup[] groups) { foreach (var g in groups) Add(g); }
        public void Remove(NavBarGroup group) { if (List.Contains(group)) List.Remove(group); }
        protected override void OnInsertComplete(int index, object value)
        {
            var g = (NavBarGroup)value;
            g.NavBar = owner;
            foreach (NavBarItemLink l in g.ItemLinks) if (l.Item.NavBar == null) owner.Items.Add(l.Item);
            if (owner.ActiveGroup == null) owner.ActiveGroup = g;
            owner.Relayout();
        }
        protected override void OnRemoveComplete(int index, object value) { if (owner.ActiveGroup == value) owner.ActiveGroup = Count > 0 ? this[0] : null; owner.Relayout(); }
    }

    [ToolboxItem(false)]
    public class NavBarControl : ScrollableControl, ISupportInitialize
    {
        const int GroupCaptionHeight = 22;
        NavBarGroup activeGroup;
        NavBarItemLink hot;
        readonly ToolTip tip = new ToolTip();

        public NavBarControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.Selectable, true);
            Groups = new NavGroupCollection(this);
            Items = new NavItemCollection(this);
            OptionsNavPane = new NavPaneOptions();
            LookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel(this);
            Appearance = new NavBarAppearances();
            AutoScroll = true;
            BackColor = SystemColors.Window;
        }
        public NavGroupCollection Groups { get; private set; }
        public NavItemCollection Items { get; private set; }
        /// <summary>
        /// None of these options is read here; the stub draws no expand or overflow buttons.
        /// </summary>
        public NavPaneOptions OptionsNavPane { get; private set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; private set; }
        /// <summary>
        /// These appearances, the items' Appearance and LookAndFeel are never read: painting uses
        /// system colors and the control's Font, whereas DevExpress draws with them.
        /// </summary>
        public NavBarAppearances Appearance { get; private set; }
        public object LargeImages { get; set; }
        public object SmallImages { get; set; }
        /// <summary>
        /// Stored only: no border is drawn in this stub.
        /// </summary>
        public BorderStyles BorderStyle { get; set; }
        public bool HideGroupCaptions { get { return hideCaptions; } set { hideCaptions = value; Relayout(); } }
        bool hideCaptions;
        public string ContentButtonHint { get; set; }
        /// <summary>
        /// PaintStyleKind, PaintStyleName and View change nothing here: every group is listed with
        /// its links in one look, whereas a DevExpress navigation pane, for one, shows only the
        /// active group's links.
        /// </summary>
        public NavBarViewKind PaintStyleKind { get; set; }
        public string PaintStyleName { get; set; }
        public ViewInfo.BaseViewInfoRegistrator View { get; set; }
        /// <summary>
        /// No group hint is ever shown in this stub; only link hints are, through ShowLinkHint.
        /// </summary>
        public bool ShowGroupHint { get; set; } = true;
        public bool ShowLinkHint { get; set; } = true;
        /// <summary>
        /// Ignored: a clicked link always becomes its group's SelectedLink and is drawn
        /// highlighted, while DevExpress shows the selection only when AllowSelectedLink is true.
        /// </summary>
        public bool AllowSelectedLink { get; set; }
        public int LinkSelectionMode { get; set; }
        public bool StoreDefaultPaintStyleName { get; set; }

        public NavBarGroup ActiveGroup
        {
            get { return activeGroup; }
            set { if (activeGroup == value) return; activeGroup = value; ActiveGroupChanged?.Invoke(this, new NavBarGroupEventArgs(value)); Relayout(); }
        }
        public NavBarItemLink SelectedLink { get { return activeGroup?.SelectedLink; } set { if (activeGroup != null) activeGroup.SelectedLink = value; } }

        public event NavBarLinkEventHandler LinkClicked;
        public event NavBarLinkEventHandler LinkPressed;
        public event NavBarGroupEventHandler ActiveGroupChanged;
        public event NavBarGroupEventHandler GroupExpanded;
        public event NavBarGroupEventHandler GroupCollapsed;

        /// <summary>
        /// BeginUpdate and BeginInit do nothing, so every change before EndUpdate or EndInit still
        /// lays out and repaints; DevExpress holds those back until the matching end call.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { Relayout(); }
        public void BeginUpdate() { }
        public void EndUpdate() { Relayout(); }

        Image ImageOf(NavBarItem item, bool large)
        {
            if (large)
            {
                if (item.LargeImage != null) return item.LargeImage;
                var img = DevExpress.XtraBars.BarManager.ImageAt(LargeImages, item.LargeImageIndex);
                if (img != null) return img;
            }
            if (item.SmallImage != null) return item.SmallImage;
            return DevExpress.XtraBars.BarManager.ImageAt(SmallImages, item.SmallImageIndex);
        }

        /// <summary>Places group captions and links one below the other.</summary>
        internal void Relayout()
        {
            int y = 0, w = Math.Max(ClientSize.Width, 10);
            foreach (NavBarGroup g in Groups)
            {
                if (!g.Visible) continue;
                if (!hideCaptions) { g.CaptionBounds = new Rectangle(0, y, w, GroupCaptionHeight); y += GroupCaptionHeight; }
                else g.CaptionBounds = Rectangle.Empty;
                if (!g.Expanded && !hideCaptions) continue;
                bool large = g.LargeIcons;
                foreach (NavBarItemLink l in g.ItemLinks)
                {
                    if (!l.Visible) { l.Bounds = Rectangle.Empty; continue; }
                    int h = large ? LinkImageSize(l, true).Height + Font.Height + 12 : Math.Max(LinkImageSize(l, false).Height, Font.Height) + 8;
                    l.Bounds = new Rectangle(0, y, w, h);
                    y += h;
                }
            }
            AutoScrollMinSize = new Size(0, y);
            Invalidate();
        }
        Size LinkImageSize(NavBarItemLink l, bool large)
        {
            var img = ImageOf(l.Item, large);
            return img != null ? img.Size : (large ? new Size(32, 32) : new Size(16, 16));
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); Relayout(); }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); Relayout(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var gr = e.Graphics;
            gr.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y);
            foreach (NavBarGroup g in Groups)
            {
                if (!g.Visible) continue;
                if (!g.CaptionBounds.IsEmpty)
                {
                    gr.FillRectangle(SystemBrushes.ControlDark, g.CaptionBounds);
                    TextRenderer.DrawText(gr, g.Caption, new Font(Font, FontStyle.Bold), Rectangle.Inflate(g.CaptionBounds, -4, 0), SystemColors.ControlLightLight, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
                }
                if (!g.Expanded && !hideCaptions) continue;
                bool large = g.LargeIcons;
                foreach (NavBarItemLink l in g.ItemLinks)
                {
                    if (l.Bounds.IsEmpty) continue;
                    var r = l.Bounds;
                    if (l == g.SelectedLink || l == hot) gr.FillRectangle(l == hot ? SystemBrushes.ControlLight : SystemBrushes.Control, Rectangle.Inflate(r, -2, -1));
                    var img = ImageOf(l.Item, large);
                    var color = l.Enabled ? (l == hot ? SystemColors.HotTrack : ForeColor) : SystemColors.GrayText;
                    if (large)
                    {
                        if (img != null) gr.DrawImage(img, r.Left + (r.Width - img.Width) / 2, r.Top + 4, img.Width, img.Height);
                        var tr = new Rectangle(r.Left, r.Bottom - Font.Height - 6, r.Width, Font.Height + 4);
                        TextRenderer.DrawText(gr, l.Caption, Font, tr, color, TextFormatFlags.HorizontalCenter | TextFormatFlags.EndEllipsis);
                    }
                    else
                    {
                        int x = r.Left + 4;
                        if (img != null) { gr.DrawImage(img, x, r.Top + (r.Height - img.Height) / 2, img.Width, img.Height); x += img.Width + 4; }
                        TextRenderer.DrawText(gr, l.Caption, Font, new Rectangle(x, r.Top, r.Right - x, r.Height), color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
                    }
                }
            }
        }

        /// <summary>What lies at a point in client coordinates.</summary>
        public NavBarHitInfo CalcHitInfo(Point point)
        {
            var p = new Point(point.X - AutoScrollPosition.X, point.Y - AutoScrollPosition.Y);
            var hi = new NavBarHitInfo { HitPoint = point };
            foreach (NavBarGroup g in Groups)
            {
                if (!g.Visible) continue;
                if (g.CaptionBounds.Contains(p)) { hi.HitTest = NavBarHitTest.GroupCaption; hi.Group = g; return hi; }
                foreach (NavBarItemLink l in g.ItemLinks)
                {
                    if (!l.Bounds.Contains(p)) continue;
                    hi.Group = g; hi.Link = l;
                    var imgSize = LinkImageSize(l, g.LargeIcons);
                    var imgRect = g.LargeIcons ? new Rectangle(l.Bounds.Left + (l.Bounds.Width - imgSize.Width) / 2, l.Bounds.Top + 4, imgSize.Width, imgSize.Height)
                        : new Rectangle(l.Bounds.Left + 4, l.Bounds.Top + (l.Bounds.Height - imgSize.Height) / 2, imgSize.Width, imgSize.Height);
                    hi.HitTest = imgRect.Contains(p) ? NavBarHitTest.LinkImage : NavBarHitTest.LinkCaption;
                    return hi;
                }
            }
            // A point off every caption and link gives HitTest None with no group, where
            // DevExpress can still report the group's client area as GroupClient.
            return hi;
        }
        public NavBarHitInfo CalcHitInfo(int x, int y) { return CalcHitInfo(new Point(x, y)); }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var l = CalcHitInfo(e.Location).Link;
            if (l == hot) return;
            hot = l;
            Cursor = l != null ? Cursors.Hand : Cursors.Default;
            tip.SetToolTip(this, l != null && ShowLinkHint ? l.Item.Hint : null);
            Invalidate();
        }
        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); if (hot != null) { hot = null; Invalidate(); } }
        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); Focus(); }
        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Button != MouseButtons.Left) return;
            var hi = CalcHitInfo(e.Location);
            if (hi.HitTest == NavBarHitTest.GroupCaption)
            {
                hi.Group.Expanded = !hi.Group.Expanded;
                var ge = new NavBarGroupEventArgs(hi.Group);
                if (hi.Group.Expanded) GroupExpanded?.Invoke(this, ge); else GroupCollapsed?.Invoke(this, ge);
                return;
            }
            if (hi.Link == null || !hi.Link.Enabled) return;
            hi.Group.SelectedLink = hi.Link;
            var args = new NavBarLinkEventArgs(hi.Link);
            hi.Link.Item.RaiseLinkClicked(hi.Link);
            LinkPressed?.Invoke(this, args);
            LinkClicked?.Invoke(this, args);
        }
    }

    public class NavBarAppearances
    {
        public AppearanceObject Background { get; private set; } = new AppearanceObject();
        public AppearanceObject GroupHeader { get; private set; } = new AppearanceObject();
        public AppearanceObject Item { get; private set; } = new AppearanceObject();
        public AppearanceObject ItemHotTracked { get; private set; } = new AppearanceObject();
        public AppearanceObject ItemPressed { get; private set; } = new AppearanceObject();
    }
}

namespace DevExpress.XtraNavBar.ViewInfo
{
    /// <summary>Names the look of a NavBarControl (plain: one look is drawn).</summary>
    public class BaseViewInfoRegistrator
    {
        public virtual string ViewName { get { return GetType().Name.Replace("ViewInfoRegistrator", ""); } }
    }
    public class Office3ViewInfoRegistrator : BaseViewInfoRegistrator { }
    public class ExplorerBarViewInfoRegistrator : BaseViewInfoRegistrator { }
    public class NavigationPaneViewInfoRegistrator : BaseViewInfoRegistrator { }
    public class SkinNavigationPaneViewInfoRegistrator : BaseViewInfoRegistrator { }
    public class SkinExplorerBarViewInfoRegistrator : BaseViewInfoRegistrator { }
}
