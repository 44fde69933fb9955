// Stand-in for DevExpress WinForms (DevExpress.XtraBars.PopupMenu, PopupControlContainer), written from the suite's callers.
// ShowPopup builds a WinForms ContextMenuStrip from the menu's links and shows it at a screen point.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    [ToolboxItem(false)]
    public class PopupMenuBase : Component, ISupportInitialize
    {
        ContextMenuStrip menu;
        public PopupMenuBase()
        {
            ItemLinks = new BarItemLinkCollection(() => Manager, true);
            LinksPersistInfo = new LinksInfo(ItemLinks);
        }
        public BarManager Manager { get; set; }
        public string Name { get; set; }
        public BarItemLinkCollection ItemLinks { get; private set; }
        public LinksInfo LinksPersistInfo { get; private set; }
        public bool Visible { get { return menu != null && menu.Visible; } }
        public string MenuCaption { get; set; }
        public bool ShowCaption { get; set; }
        /// <summary>
        /// MenuDrawMode is stored but never read here; in DevExpress it chooses how the menu draws
        /// its item links, for example with large or small images.
        /// </summary>
        public MenuDrawMode MenuDrawMode { get; set; }
        public object Tag { get; set; }
        /// <summary>Raised before the menu opens; setting Cancel keeps it closed.</summary>
        public event CancelEventHandler BeforePopup;
        public event EventHandler Popup;
        public event EventHandler CloseUp;

        public BarItemLink AddItem(BarItem item) { return ItemLinks.Add(item); }
        public void AddItems(BarItem[] items) { ItemLinks.AddRange(items); }
        public BarItemLink InsertItem(BarItemLink beforeLink, BarItem item) { return ItemLinks.Insert(beforeLink == null ? ItemLinks.Count : ItemLinks.IndexOf(beforeLink), item); }
        public void ClearLinks() { ItemLinks.Clear(); }
        /// <summary>
        /// Both calls are empty in this stub.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Shows the menu at a point in screen coordinates.</summary>
        public void ShowPopup(Point screenPoint)
        {
            var ce = new CancelEventArgs();
            BeforePopup?.Invoke(this, ce);
            if (ce.Cancel) return;
            HidePopup();
            menu = new ContextMenuStrip();
            if (ShowCaption && !string.IsNullOrEmpty(MenuCaption))
            {
                menu.Items.Add(new ToolStripLabel(MenuCaption) { Font = new Font(menu.Font, FontStyle.Bold) });
                menu.Items.Add(new ToolStripSeparator());
            }
            Popup?.Invoke(this, EventArgs.Empty);
            LinkExtensions.Fill(menu.Items, ItemLinks, BarViewKind.Menu);
            var shown = menu;
            shown.Closed += (s, e) =>
            {
                CloseUp?.Invoke(this, EventArgs.Empty);
                // Dispose after the click that closed the menu has been handled.
                shown.BeginInvoke((MethodInvoker)(() => { LinkExtensions.Clear(shown.Items); shown.Dispose(); }));
            };
            shown.Show(screenPoint);
        }
        public void ShowPopup(BarManager manager, Point screenPoint) { if (manager != null) Manager = manager; ShowPopup(screenPoint); }
        public void HidePopup() { if (menu != null && !menu.IsDisposed && menu.Visible) menu.Close(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing && menu != null && !menu.IsDisposed) menu.Dispose();
            base.Dispose(disposing);
        }
    }

    /// <summary>A context menu of bar items.</summary>
    public class PopupMenu : PopupMenuBase
    {
        public PopupMenu() { }
        public PopupMenu(IContainer container) { container?.Add(this); }
        public PopupMenu(BarManager manager) { Manager = manager; }
    }

    /// <summary>A panel shown as a drop-down (for buttons with ActAsDropDown).</summary>
    [ToolboxItem(false)]
    public class PopupControlContainer : UserControl
    {
        ToolStripDropDown dropDown;
        public BarManager Manager { get; set; }
        /// <summary>
        /// ShowCloseButton and ShowSizeGrip are never read in this stub; in DevExpress they add a
        /// close button and a sizing grip to the popup.
        /// </summary>
        public bool ShowCloseButton { get; set; }
        public bool ShowSizeGrip { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle2 { get; set; }
        public event EventHandler Popup;
        public event EventHandler CloseUp;
        public void ShowPopup(Point screenPoint)
        {
            HidePopup();
            dropDown = new ToolStripDropDown { Padding = Padding.Empty };
            var host = new ToolStripControlHost(this) { Margin = Padding.Empty, Padding = Padding.Empty, AutoSize = false, Size = Size };
            dropDown.Items.Add(host);
            dropDown.Closed += (s, e) => CloseUp?.Invoke(this, EventArgs.Empty);
            Visible = true;
            Popup?.Invoke(this, EventArgs.Empty);
            dropDown.Show(screenPoint);
        }
        public void ShowPopup(BarManager manager, Point screenPoint) { Manager = manager; ShowPopup(screenPoint); }
        public void HidePopup() { if (dropDown != null && dropDown.Visible) dropDown.Close(); }
    }
}
