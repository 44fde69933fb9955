// Stand-in for DevExpress WinForms (DevExpress.XtraBars bar items and links), written from the suite's callers.
// Each link of an item shows as a WinForms ToolStripItem (menu item, toolbar button, status label ...); a click on
// it raises the item's ItemClick with the item and the link.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraBars.Ribbon;

namespace DevExpress.XtraBars
{
    /// <summary>Where a link is shown: in a menu (main menu, drop-down, popup), a toolbar or a status bar.</summary>
    internal enum BarViewKind { Menu, Toolbar, Status }

    /// <summary>Design-time description of one link (item, group start, user caption/paint style/width).</summary>
    public class LinkPersistInfo
    {
        public LinkPersistInfo() { Visible = true; }
        public LinkPersistInfo(BarItem item) : this() { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) : this(item) { BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption) : this(item)
        { UserDefine = userDefine; UserCaption = caption; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup) : this(userDefine, item, caption)
        { BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) : this(item)
        { UserDefine = userDefine; UserPaintStyle = paintStyle; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool mostRecentlyUsed, bool visible, int width)
            : this(userDefine, item, caption, beginGroup)
        { MostRecentlyUsed = mostRecentlyUsed; Visible = visible; UserWidth = width; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool mostRecentlyUsed, bool visible, int width, Image glyph, BarItemPaintStyle paintStyle)
            : this(userDefine, item, caption, beginGroup, mostRecentlyUsed, visible, width)
        { UserGlyph = glyph; UserPaintStyle = paintStyle; }
        /// <summary>The same with the link's key tips (ribbon keyboard hints, not shown here).</summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool mostRecentlyUsed, bool visible, int width, Image glyph, BarItemPaintStyle paintStyle, string keyTip, string dropDownKeyTip)
            : this(userDefine, item, caption, beginGroup, mostRecentlyUsed, visible, width, glyph, paintStyle) { }

        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        public BarLinkUserDefines UserDefine { get; set; }
        public string UserCaption { get; set; }
        public BarItemPaintStyle UserPaintStyle { get; set; }
        public int UserWidth { get; set; }
        public Image UserGlyph { get; set; }
        public bool Visible { get; set; }
        public bool MostRecentlyUsed { get; set; }
    }

    /// <summary>The LinksPersistInfo list of a bar, sub-item or popup menu: each entry added becomes a link.</summary>
    public class LinksInfo : CollectionBase
    {
        readonly BarItemLinkCollection links;
        internal LinksInfo(BarItemLinkCollection links) { this.links = links; }
        public LinkPersistInfo this[int index] { get { return (LinkPersistInfo)List[index]; } }
        public int Add(LinkPersistInfo info) { return List.Add(info); }
        public void AddRange(LinkPersistInfo[] infos) { foreach (var i in infos) Add(i); }
        protected override void OnInsertComplete(int index, object value)
        {
            var info = (LinkPersistInfo)value;
            if (info.Item != null) links.Add(info);
        }
    }

    /// <summary>One appearance of a BarItem in a bar, sub-menu or popup menu.</summary>
    public class BarItemLink
    {
        bool beginGroup, visible = true;
        string userCaption;
        Image userGlyph;
        internal BarItemLink(BarItem item, BarItemLinkCollection owner) { Item = item; Links = owner; }

        public BarItem Item { get; private set; }
        public BarItemLinkCollection Links { get; internal set; }
        public BarManager Manager { get { return Item.Manager ?? (Links != null ? Links.Manager : null); } }
        public bool BeginGroup { get { return beginGroup; } set { beginGroup = value; Links?.OnChanged(); } }
        public bool Visible { get { return visible; } set { visible = value; Item.UpdateViews(); } }
        public bool IsLinkInMenu { get { return Links != null && Links.IsMenu; } }
        public BarLinkUserDefines UserDefine { get; set; }
        public string UserCaption { get { return userCaption; } set { userCaption = value; UserDefine |= BarLinkUserDefines.Caption; Item.UpdateViews(); } }
        public Image UserGlyph { get { return userGlyph; } set { userGlyph = value; UserDefine |= BarLinkUserDefines.Glyph; Item.UpdateViews(); } }
        public BarItemPaintStyle UserPaintStyle { get; set; }
        public int UserWidth { get; set; }
        public bool MostRecentlyUsed { get; set; }
        public object Data { get; set; }
        public string Caption
        {
            get { return (UserDefine & BarLinkUserDefines.Caption) != 0 && userCaption != null ? userCaption : Item.Caption; }
            set { UserCaption = value; }
        }
        public Image Glyph { get { return (UserDefine & BarLinkUserDefines.Glyph) != 0 && userGlyph != null ? userGlyph : Item.Glyph; } }
        public BarItemPaintStyle PaintStyle
        {
            get { return (UserDefine & BarLinkUserDefines.PaintStyle) != 0 ? UserPaintStyle : Item.PaintStyle; }
            set { UserPaintStyle = value; UserDefine |= BarLinkUserDefines.PaintStyle; Item.UpdateViews(); }
        }
        public int Width { get { return (UserDefine & BarLinkUserDefines.Width) != 0 ? UserWidth : Item.Width; } set { UserWidth = value; UserDefine |= BarLinkUserDefines.Width; } }
        public bool Enabled { get { return Item.Enabled; } }
        public override string ToString() { return Caption; }
    }

    /// <summary>The links of a bar, sub-item or popup menu.</summary>
    public class BarItemLinkCollection : CollectionBase
    {
        readonly Func<BarManager> manager;
        internal BarItemLinkCollection(Func<BarManager> manager, bool isMenu) { this.manager = manager; IsMenu = isMenu; }
        internal bool IsMenu { get; private set; }
        internal BarManager Manager { get { return manager(); } }
        /// <summary>Raised when links are added, removed or regrouped (the owner rebuilds its strip).</summary>
        public event EventHandler CollectionChanged;
        internal void OnChanged() { CollectionChanged?.Invoke(this, EventArgs.Empty); }

        public BarItemLink this[int index] { get { return (BarItemLink)List[index]; } }
        public BarItemLink this[BarItem item] { get { foreach (BarItemLink l in List) if (l.Item == item) return l; return null; } }
        public BarItemLink Add(BarItem item) { return Insert(Count, item); }
        public BarItemLink Add(BarItem item, bool beginGroup) { var l = Add(item); l.BeginGroup = beginGroup; return l; }
        public BarItemLink Insert(int index, BarItem item)
        {
            var l = new BarItemLink(item, this);
            List.Insert(index, l);
            return l;
        }
        public void AddRange(BarItem[] items) { foreach (var i in items) Add(i); }
        internal BarItemLink Add(LinkPersistInfo info)
        {
            var l = new BarItemLink(info.Item, this)
            {
                UserDefine = info.UserDefine, UserPaintStyle = info.UserPaintStyle, UserWidth = info.UserWidth, MostRecentlyUsed = info.MostRecentlyUsed
            };
            if ((info.UserDefine & BarLinkUserDefines.Caption) != 0) l.UserCaption = info.UserCaption;
            if (info.UserGlyph != null) l.UserGlyph = info.UserGlyph;
            l.Visible = info.Visible;
            List.Add(l);
            l.BeginGroup = info.BeginGroup;
            return l;
        }
        public void Remove(BarItemLink link) { if (List.Contains(link)) List.Remove(link); }
        public int IndexOf(BarItemLink link) { return List.IndexOf(link); }
        public bool Contains(BarItemLink link) { return List.Contains(link); }
        protected override void OnInsertComplete(int index, object value) { ((BarItemLink)value).Item.AddLink((BarItemLink)value); OnChanged(); }
        protected override void OnRemoveComplete(int index, object value) { ((BarItemLink)value).Item.RemoveLink((BarItemLink)value); OnChanged(); }
        protected override void OnClear() { foreach (BarItemLink l in List) l.Item.RemoveLink(l); }
        protected override void OnClearComplete() { OnChanged(); }
    }

    /// <summary>Base of every bar item: caption, glyph, visibility, shortcut and the ItemClick event.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class BarItem : Component
    {
        string caption = "", hint;
        Image glyph, largeGlyph;
        int imageIndex = -1, largeImageIndex = -1, width;
        bool enabled = true;
        BarItemVisibility visibility = BarItemVisibility.Always;
        BarShortcut shortcut = BarShortcut.Empty;
        BarItemPaintStyle paintStyle;
        readonly List<BarItemLink> links = new List<BarItemLink>();
        readonly List<View> views = new List<View>();

        internal class View
        {
            public ToolStripItem Item; public ToolStripSeparator Separator; public BarItemLink Link; public BarViewKind Kind;
        }

        public BarItem() { Appearance = new AppearanceObject(); AppearanceDisabled = new AppearanceObject(); }

        public BarManager Manager { get; set; }
        public string Name { get; set; }
        public int Id { get; set; }
        public object Tag { get; set; }
        public string Caption { get { return caption; } set { caption = value ?? ""; UpdateViews(); } }
        public string Hint { get { return hint; } set { hint = value; UpdateViews(); } }
        public string Description { get; set; }
        public Image Glyph { get { return glyph; } set { glyph = value; UpdateViews(); } }
        public Image LargeGlyph { get { return largeGlyph; } set { largeGlyph = value; UpdateViews(); } }
        /// <summary>
        /// GlyphDisabled and ImageIndexDisabled are only stored and never drawn. A disabled view
        /// shows its normal image greyed by ToolStrip, unlike DevExpress, which shows these images
        /// when they are set.
        /// </summary>
        public Image GlyphDisabled { get; set; }
        public int ImageIndex { get { return imageIndex; } set { imageIndex = value; UpdateViews(); } }
        public int LargeImageIndex { get { return largeImageIndex; } set { largeImageIndex = value; UpdateViews(); } }
        public int ImageIndexDisabled { get; set; }
        public bool Enabled { get { return enabled; } set { enabled = value; UpdateViews(); } }
        public BarItemVisibility Visibility { get { return visibility; } set { visibility = value; UpdateViews(); } }
        /// <summary>
        /// The shortcut only reaches views shown as menu items, as ShortcutKeys or only as text
        /// when WinForms rejects the keys. Unlike DevExpress, whose BarManager handles an item's
        /// shortcut wherever its links are, a toolbar or status link here never fires on the keys.
        /// </summary>
        public BarShortcut ItemShortcut { get { return shortcut; } set { shortcut = value ?? BarShortcut.Empty; UpdateViews(); } }
        public BarItemPaintStyle PaintStyle { get { return paintStyle; } set { paintStyle = value; UpdateViews(); } }
        public int Width { get { return width; } set { width = value; UpdateViews(); } }
        public AppearanceObject Appearance { get; private set; }
        public AppearanceObject AppearanceDisabled { get; private set; }
        public RibbonItemStyles RibbonStyle { get; set; }
        /// <summary>
        /// SuperTip is only stored: views show the plain Hint as their tooltip, unlike DevExpress,
        /// which shows the super tooltip.
        /// </summary>
        public SuperToolTip SuperTip { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public int SmallWithTextWidth { get; set; }
        public int SmallWithoutTextWidth { get; set; }
        public int LargeWidth { get; set; }
        public HorzAlignment ImageAlignment { get; set; }
        public BorderStyles Border { get; set; }
        public bool AllowRightClickInMenu { get; set; }
        public bool ShowCaptionOnBar { get; set; }
        public Guid CategoryGuid { get; set; }
        public bool IsLargeImageExist { get { return largeGlyph != null || largeImageIndex >= 0; } }

        /// <summary>The links that show this item.</summary>
        public IList<BarItemLink> Links { get { return links.AsReadOnly(); } }

        public event ItemClickEventHandler ItemClick;
        /// <summary>
        /// ItemPress is raised by OnClick just before ItemClick, not on mouse down as in
        /// DevExpress. ItemDoubleClick is never raised in this stub.
        /// </summary>
        public event ItemClickEventHandler ItemPress;
        public event ItemClickEventHandler ItemDoubleClick;

        /// <summary>Clicks the item in code, as a click on its first link would.</summary>
        public void PerformClick() { OnClick(links.Count > 0 ? links[0] : null); }
        public void PerformClick(BarItemLink link) { OnClick(link); }

        protected internal virtual void OnClick(BarItemLink link)
        {
            if (!enabled) return;
            var e = new ItemClickEventArgs(this, link);
            ItemPress?.Invoke(this, e);
            ItemClick?.Invoke(this, e);
            var m = Manager ?? (link != null ? link.Manager : null);
            m?.RaiseItemClick(e);
        }

        internal void AddLink(BarItemLink link) { links.Add(link); }
        internal void RemoveLink(BarItemLink link) { links.Remove(link); }

        /// <summary>The image of the item: Glyph, else ImageIndex in the manager's Images (large variants if asked).</summary>
        internal Image GetImage(BarItemLink link, bool large)
        {
            var m = Manager ?? (link != null ? link.Manager : null);
            if (large)
            {
                if (largeGlyph != null) return largeGlyph;
                if (largeImageIndex >= 0 && m != null) { var li = BarManager.ImageAt(m.LargeImages, largeImageIndex); if (li != null) return li; }
            }
            var g = link != null ? link.Glyph : glyph;
            if (g != null) return g;
            if (imageIndex >= 0 && m != null) return BarManager.ImageAt(m.Images, imageIndex);
            return null;
        }

        internal ToolStripItem CreateView(BarItemLink link, BarViewKind kind, ToolStripItemCollection target)
        {
            var v = new View { Link = link, Kind = kind, Item = CreateToolStripItem(link, kind) };
            if (link.BeginGroup && target.Count > 0)
            {
                v.Separator = new ToolStripSeparator();
                target.Add(v.Separator);
            }
            views.Add(v);
            v.Item.Disposed += (s, e) => views.Remove(v);
            UpdateView(v);
            target.Add(v.Item);
            return v.Item;
        }

        internal virtual ToolStripItem CreateToolStripItem(BarItemLink link, BarViewKind kind)
        {
            ToolStripItem t;
            if (kind == BarViewKind.Menu) t = new ToolStripMenuItem();
            else if (kind == BarViewKind.Status) t = new ToolStripStatusLabel { IsLink = false };
            else t = new ToolStripButton();
            t.Click += (s, e) => OnClick(link);
            return t;
        }

        internal void UpdateViews() { foreach (var v in views.ToArray()) UpdateView(v); }

        internal virtual void UpdateView(View v)
        {
            var t = v.Item;
            var link = v.Link;
            bool large = v.Kind == BarViewKind.Toolbar && this is BarLargeButtonItem;
            var img = GetImage(link, large);
            if (!(t is ToolStripControlHost)) { t.Text = link.Caption; t.Image = img; }
            t.ToolTipText = hint;
            t.Enabled = enabled;
            bool vis = visibility != BarItemVisibility.Never && visibility != BarItemVisibility.OnlyInCustomizing && link.Visible;
            t.Visible = vis;
            if (v.Separator != null) v.Separator.Visible = vis;
            if (v.Kind == BarViewKind.Menu)
            {
                t.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
                var mi = t as ToolStripMenuItem;
                if (mi != null && shortcut.IsExist)
                {
                    try { mi.ShortcutKeys = shortcut.Key; } catch (InvalidEnumArgumentException) { mi.ShortcutKeyDisplayString = shortcut.ToString(); }
                }
            }
            else if (v.Kind == BarViewKind.Toolbar)
            {
                if (large)
                {
                    t.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
                    t.TextImageRelation = TextImageRelation.ImageAboveText;
                    t.ImageScaling = ToolStripItemImageScaling.None;
                }
                else
                {
                    switch (link.PaintStyle)
                    {
                        case BarItemPaintStyle.Caption: t.DisplayStyle = ToolStripItemDisplayStyle.Text; break;
                        case BarItemPaintStyle.CaptionGlyph: t.DisplayStyle = img != null ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Text; break;
                        default: t.DisplayStyle = img != null ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.Text; break;
                    }
                }
            }
            if (link.Width > 0 && v.Kind != BarViewKind.Menu && !(this is BarStaticItem) && !(t is ToolStripControlHost)) { t.AutoSize = false; t.Width = link.Width; }
            if (link.Alignment() == ToolStripItemAlignment.Right) t.Alignment = ToolStripItemAlignment.Right;
            // Only Appearance's ForeColor and BackColor reach the views. AppearanceDisabled is
            // never read, unlike DevExpress, which applies it to disabled links.
            if (!Appearance.ForeColor.IsEmpty) t.ForeColor = Appearance.ForeColor;
            if (!Appearance.BackColor.IsEmpty) t.BackColor = Appearance.BackColor;
            UpdateState(t);
        }

        /// <summary>Checked/down state and other kind-specific state of one view.</summary>
        internal virtual void UpdateState(ToolStripItem t) { }

        protected override void Dispose(bool disposing)
        {
            if (disposing) foreach (var v in views.ToArray()) v.Item.Dispose();
            base.Dispose(disposing);
        }
        public override string ToString() { return caption; }
    }

    internal static class LinkExtensions
    {
        internal static ToolStripItemAlignment Alignment(this BarItemLink link)
        {
            var a = link.Item.Alignment;
            return a == BarItemLinkAlignment.Right || a == BarItemLinkAlignment.Far ? ToolStripItemAlignment.Right : ToolStripItemAlignment.Left;
        }
        /// <summary>Adds a view of each link of links to items.</summary>
        internal static void Fill(ToolStripItemCollection items, BarItemLinkCollection links, BarViewKind kind)
        {
            foreach (BarItemLink l in links) l.Item.CreateView(l, kind, items);
        }
        /// <summary>Disposes the views in items (so that the items forget them) and empties it.</summary>
        internal static void Clear(ToolStripItemCollection items)
        {
            var old = new ToolStripItem[items.Count];
            items.CopyTo(old, 0);
            items.Clear();
            foreach (var i in old) i.Dispose();
        }
    }

    /// <summary>A push button item (menu item, toolbar button); ButtonStyle Check makes it a toggle (Down).</summary>
    public class BarButtonItem : BarItem
    {
        bool down;
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
        public BarButtonItem(BarManager manager, string caption, int imageIndex) : this(manager, caption) { ImageIndex = imageIndex; }
        /// <summary>
        /// ButtonStyle DropDown gives a plain button here, with no drop-down arrow, unlike
        /// DevExpress, which draws a split button. DropDownControl opens only when ActAsDropDown is
        /// set, and CloseSubMenuOnClick, DropDownEnabled and RememberLastCommand are only stored.
        /// </summary>
        public BarButtonStyle ButtonStyle { get; set; }
        public bool Down
        {
            get { return down; }
            set { if (down == value) return; down = value; UpdateViews(); DownChanged?.Invoke(this, new ItemClickEventArgs(this, Links.Count > 0 ? Links[0] : null)); }
        }
        public int GroupIndex { get; set; }
        public bool AllowAllUp { get; set; }
        public bool ActAsDropDown { get; set; }
        public bool CloseSubMenuOnClick { get; set; } = true;
        public bool RememberLastCommand { get; set; }
        public PopupMenu DropDownControl { get; set; }
        public bool DropDownEnabled { get; set; } = true;
        public DialogResult DialogResult { get; set; }
        public event ItemClickEventHandler DownChanged;

        protected internal override void OnClick(BarItemLink link)
        {
            if (!Enabled) return;
            if (ButtonStyle == BarButtonStyle.Check || ButtonStyle == BarButtonStyle.CheckDropDown)
            {
                if (GroupIndex != 0 && Manager != null)
                {
                    if (down && !AllowAllUp) { base.OnClick(link); return; }
                    foreach (BarItem i in Manager.Items)
                        if (i != this && i is BarButtonItem b && b.GroupIndex == GroupIndex) b.Down = false;
                }
                Down = !down;
            }
            if (ActAsDropDown && DropDownControl != null) { DropDownControl.ShowPopup(Control.MousePosition); return; }
            base.OnClick(link);
        }
        internal override void UpdateState(ToolStripItem t)
        {
            if (t is ToolStripMenuItem mi) mi.Checked = down;
            else if (t is ToolStripButton tb) tb.Checked = down;
        }
    }

    /// <summary>A large toolbar button (image above caption).</summary>
    public class BarLargeButtonItem : BarButtonItem
    {
        public BarLargeButtonItem() { }
        public BarLargeButtonItem(BarManager manager, string caption) : base(manager, caption) { }
        public Size MinSize { get; set; }
        public HorzAlignment CaptionAlignment { get; set; }
        /// <summary>
        /// These hot and disabled large images are only stored. A large toolbar view shows
        /// LargeGlyph, LargeImageIndex or the small image whatever its state, unlike DevExpress,
        /// which switches to them on hover or when disabled.
        /// </summary>
        public int LargeImageIndexHot { get; set; } = -1;
        public int LargeImageIndexDisabled { get; set; } = -1;
        public Image LargeGlyphHot { get; set; }
        public Image LargeGlyphDisabled { get; set; }
    }

    /// <summary>A check item: a click toggles Checked and raises CheckedChanged, then ItemClick.</summary>
    public class BarCheckItem : BarItem
    {
        bool isChecked;
        public BarCheckItem() { }
        public BarCheckItem(BarManager manager) { manager?.Items.Add(this); }
        public BarCheckItem(BarManager manager, bool check) : this(manager) { isChecked = check; }
        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                UpdateViews();
                CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, Links.Count > 0 ? Links[0] : null));
            }
        }
        public int GroupIndex { get; set; }
        /// <summary>
        /// CheckBoxVisibility is only stored: views show Checked as the ToolStrip check mark or
        /// pressed button whatever its value. DevExpress instead draws a check box when it is
        /// BeforeText or AfterText.
        /// </summary>
        public CheckBoxVisibility CheckBoxVisibility { get; set; }
        public event ItemClickEventHandler CheckedChanged;
        protected internal override void OnClick(BarItemLink link)
        {
            if (!Enabled) return;
            if (GroupIndex != 0 && Manager != null)
            {
                if (isChecked) { base.OnClick(link); return; }
                foreach (BarItem i in Manager.Items)
                    if (i != this && i is BarCheckItem c && c.GroupIndex == GroupIndex) c.Checked = false;
            }
            Checked = !isChecked;
            base.OnClick(link);
        }
        internal override void UpdateState(ToolStripItem t)
        {
            if (t is ToolStripMenuItem mi) mi.Checked = isChecked;
            else if (t is ToolStripButton tb) tb.Checked = isChecked;
        }
    }
    public enum CheckBoxVisibility { None = 0, BeforeText = 1, AfterText = 2 }

    /// <summary>A text item (status bar panes, labels).</summary>
    public class BarStaticItem : BarItem
    {
        public BarStaticItem() { }
        public BarStaticItemSize AutoSize { get; set; } = BarStaticItemSize.Content;
        public StringAlignment TextAlignment { get; set; }
        public int LeftIndent { get; set; }
        public int RightIndent { get; set; }
        public bool AllowHtmlText { get; set; }
        internal override ToolStripItem CreateToolStripItem(BarItemLink link, BarViewKind kind)
        {
            if (kind == BarViewKind.Menu) return base.CreateToolStripItem(link, kind);
            ToolStripItem t = kind == BarViewKind.Status ? new ToolStripStatusLabel() : new ToolStripLabel();
            t.Click += (s, e) => OnClick(link);
            return t;
        }
        internal override void UpdateState(ToolStripItem t)
        {
            t.DisplayStyle = t.Image != null ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Text;
            t.TextAlign = TextAlignment == StringAlignment.Center ? ContentAlignment.MiddleCenter
                : TextAlignment == StringAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleLeft;
            var sl = t as ToolStripStatusLabel;
            if (sl != null)
            {
                sl.Spring = AutoSize == BarStaticItemSize.Spring;
                sl.BorderSides = Border == BorderStyles.NoBorder ? ToolStripStatusLabelBorderSides.None : ToolStripStatusLabelBorderSides.All;
            }
            if (AutoSize == BarStaticItemSize.None && Width > 0) { t.AutoSize = false; t.Width = Width; }
        }
    }

    /// <summary>An item that opens a sub-menu of its own links; Popup is raised before the menu opens.</summary>
    public class BarSubItem : BarCustomContainerItem
    {
        public BarSubItem() { }
        public BarSubItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
    }

    /// <summary>Base of items holding links of their own (sub-menus, link containers).</summary>
    public class BarCustomContainerItem : BarItem
    {
        public BarCustomContainerItem()
        {
            ItemLinks = new BarItemLinkCollection(() => Manager, true);
            LinksPersistInfo = new LinksInfo(ItemLinks);
        }
        public BarItemLinkCollection ItemLinks { get; private set; }
        public LinksInfo LinksPersistInfo { get; private set; }
        /// <summary>
        /// MenuDrawMode and ShowNavigationHeader are only stored. Sub-menus are plain ToolStrip
        /// drop-downs with small images, unlike DevExpress, where these settings change how the
        /// menu is drawn.
        /// </summary>
        public MenuDrawMode MenuDrawMode { get; set; }
        public bool ShowNavigationHeader { get; set; }
        public event EventHandler Popup;
        public event EventHandler CloseUp;

        public BarItemLink AddItem(BarItem item) { return ItemLinks.Add(item); }
        public void AddItems(BarItem[] items) { ItemLinks.AddRange(items); }
        public BarItemLink InsertItem(BarItemLink beforeLink, BarItem item) { return ItemLinks.Insert(beforeLink == null ? ItemLinks.Count : ItemLinks.IndexOf(beforeLink), item); }
        public void ClearLinks() { ItemLinks.Clear(); }

        internal override ToolStripItem CreateToolStripItem(BarItemLink link, BarViewKind kind)
        {
            ToolStripDropDownItem t = kind == BarViewKind.Menu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
            LinkExtensions.Fill(t.DropDownItems, ItemLinks, BarViewKind.Menu);
            t.DropDownOpening += (s, e) =>
            {
                Popup?.Invoke(this, EventArgs.Empty);
                LinkExtensions.Clear(t.DropDownItems);
                LinkExtensions.Fill(t.DropDownItems, ItemLinks, BarViewKind.Menu);
            };
            t.DropDownClosed += (s, e) => CloseUp?.Invoke(this, EventArgs.Empty);
            t.Click += (s, e) => base.OnClick(link);
            return t;
        }
    }
    public enum MenuDrawMode { Default = 0, LargeImagesText = 1, SmallImagesText = 2 }

    /// <summary>Shows the links of its own list in place (inside the owner's menu/bar).</summary>
    public class BarLinkContainerItem : BarCustomContainerItem
    {
        /// <summary>
        /// Unlike DevExpress, which lists a link container's links inline in the owner's menu or
        /// bar, this stub gives the container its own caption and puts its links one level down.
        /// </summary>
        internal override ToolStripItem CreateToolStripItem(BarItemLink link, BarViewKind kind)
        {
            // A link container is laid out as a sub-menu: its links open from it.
            return base.CreateToolStripItem(link, kind);
        }
    }

    /// <summary>The list of the manager's toolbars, each a check entry showing/hiding the bar.</summary>
    public class BarToolbarsListItem : BarCustomContainerItem
    {
        internal override ToolStripItem CreateToolStripItem(BarItemLink link, BarViewKind kind)
        {
            var t = new ToolStripMenuItem();
            t.DropDownItems.Add(new ToolStripMenuItem("-") { Enabled = false });
            t.DropDownOpening += (s, e) =>
            {
                LinkExtensions.Clear(t.DropDownItems);
                var m = link.Manager;
                if (m == null) return;
                foreach (Bar b in m.Bars)
                {
                    var bar = b;
                    var mi = new ToolStripMenuItem(bar.Text) { Checked = bar.Visible };
                    mi.Click += (s2, e2) => bar.Visible = !bar.Visible;
                    t.DropDownItems.Add(mi);
                }
            };
            return t;
        }
    }

    /// <summary>An item that shows an editor (RepositoryItem in Edit) in the bar; EditValue holds its value.</summary>
    public class BarEditItem : BarItem
    {
        object editValue;
        RepositoryItem edit;
        public BarEditItem() { }
        public BarEditItem(BarManager manager, RepositoryItem edit) { this.edit = edit; manager?.Items.Add(this); }
        public RepositoryItem Edit { get { return edit; } set { edit = value; } }
        public int EditHeight { get; set; }
        public bool AutoHideEdit { get; set; }
        /// <summary>
        /// CanOpenEdit, AutoHideEdit and EditHeight are only stored: each view shows its editor at
        /// all times, and only a ShowingEditor Cancel keeps focus out of it. In DevExpress,
        /// CanOpenEdit false keeps the editor from opening.
        /// </summary>
        public bool CanOpenEdit { get; set; } = true;
        public object EditValue
        {
            get { return editValue; }
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                foreach (var ed in editors.ToArray()) if (!Equals(ed.EditValue, value)) ed.EditValue = value;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public event EventHandler EditValueChanged;
        public event ItemCancelEventHandler ShowingEditor;
        public event ItemClickEventHandler ShownEditor;
        public event ItemClickEventHandler HiddenEditor;

        readonly List<BaseEdit> editors = new List<BaseEdit>();

        internal override ToolStripItem CreateToolStripItem(BarItemLink link, BarViewKind kind)
        {
            BaseEdit ed = edit != null ? edit.CreateEditor() : null;
            if (ed == null) ed = new TextEdit();
            ed.Width = link.Width > 0 ? link.Width : 100;
            ed.EditValue = editValue;
            ed.EditValueChanged += (s, e) => EditValue = ed.EditValue;
            ed.Enter += (s, e) =>
            {
                var ce = new ItemCancelEventArgs(this, link);
                ShowingEditor?.Invoke(this, ce);
                if (ce.Cancel) { ed.Parent?.Focus(); return; }
                ShownEditor?.Invoke(this, new ItemClickEventArgs(this, link));
            };
            ed.Leave += (s, e) => HiddenEditor?.Invoke(this, new ItemClickEventArgs(this, link));
            editors.Add(ed);
            var host = new ToolStripControlHost(ed) { AutoSize = false, Width = ed.Width };
            host.Disposed += (s, e) => editors.Remove(ed);
            return host;
        }
        internal override void UpdateState(ToolStripItem t)
        {
            // The host shows the editor only; the caption goes to the tooltip.
            if (string.IsNullOrEmpty(t.ToolTipText)) t.ToolTipText = Caption;
        }
    }
}
