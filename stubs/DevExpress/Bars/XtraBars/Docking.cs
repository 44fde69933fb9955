// Stand-in for DevExpress WinForms (DevExpress.XtraBars.Docking), written from the suite's callers.
// A DockPanel is a captioned panel docked on a side of the form; its ControlContainer holds the content.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraBars.Docking
{
    public enum DockVisibility { Visible = 0, Hidden = 1, AutoHide = 2 }
    public enum DockingStyle { Float = 0, Top = 1, Bottom = 2, Left = 3, Right = 4, Fill = 5 }

    public class DockPanelEventArgs : EventArgs
    {
        public DockPanelEventArgs(DockPanel panel) { Panel = panel; }
        public DockPanel Panel { get; private set; }
    }
    public delegate void DockPanelEventHandler(object sender, DockPanelEventArgs e);
    public class DockPanelCancelEventArgs : DockPanelEventArgs
    {
        public DockPanelCancelEventArgs(DockPanel panel) : base(panel) { }
        public bool Cancel { get; set; }
    }
    public delegate void DockPanelCancelEventHandler(object sender, DockPanelCancelEventArgs e);
    public class VisibilityChangedEventArgs : DockPanelEventArgs
    {
        public VisibilityChangedEventArgs(DockPanel panel, DockVisibility old) : base(panel) { OldVisibility = old; }
        public DockVisibility Visibility { get { return Panel.Visibility; } }
        public DockVisibility OldVisibility { get; private set; }
    }
    public delegate void VisibilityChangedEventHandler(object sender, VisibilityChangedEventArgs e);
    public class ActivePanelChangedEventArgs : DockPanelEventArgs
    {
        public ActivePanelChangedEventArgs(DockPanel panel, DockPanel old) : base(panel) { OldPanel = old; }
        public DockPanel OldPanel { get; private set; }
    }
    public delegate void ActivePanelChangedEventHandler(object sender, ActivePanelChangedEventArgs e);

    public class DockManager : Component, ISupportInitialize
    {
        DockPanel active;
        public DockManager() { Init(); }
        public DockManager(IContainer container) { Init(); container?.Add(this); }
        void Init()
        {
            RootPanels = new DockPanelCollection(this);
            Panels = new DockPanelCollection(this);
            AutoHideContainers = new AutoHideContainerCollection();
            TopZIndexControls = new List<string>();
        }
        public ContainerControl Form { get; set; }
        public DockPanelCollection RootPanels { get; private set; }
        public DockPanelCollection Panels { get; private set; }
        public AutoHideContainerCollection AutoHideContainers { get; private set; }
        public List<string> TopZIndexControls { get; private set; }
        public object Images { get; set; }
        public BarAndDockingController Controller { get; set; }
        public DockPanel ActivePanel
        {
            get { return active; }
            set { if (active == value) return; var old = active; active = value; ActivePanelChanged?.Invoke(this, new ActivePanelChangedEventArgs(value, old)); }
        }
        public event ActivePanelChangedEventHandler ActivePanelChanged;
        public event DockPanelCancelEventHandler ClosingPanel;
        public event DockPanelEventHandler ClosedPanel;
        public event VisibilityChangedEventHandler VisibilityChanged;
        internal bool RaiseClosing(DockPanel p) { var e = new DockPanelCancelEventArgs(p); ClosingPanel?.Invoke(this, e); return !e.Cancel; }
        internal void RaiseClosed(DockPanel p) { ClosedPanel?.Invoke(this, new DockPanelEventArgs(p)); }
        internal void RaiseVisibilityChanged(VisibilityChangedEventArgs e) { VisibilityChanged?.Invoke(this, e); }

        public DockPanel AddPanel(DockingStyle dock)
        {
            var p = new DockPanel { Dock = dock, Text = "Panel" + (Panels.Count + 1) };
            Panels.Add(p); RootPanels.Add(p);
            Form?.Controls.Add(p);
            return p;
        }
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>
        /// BeginUpdate and EndUpdate do nothing in this stub, so layout changes take effect at
        /// once; in DevExpress they bracket a batch of changes so the layout is rebuilt only once,
        /// at EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { }
        public void ForceInitialize() { }
    }

    public class DockPanelCollection : CollectionBase
    {
        readonly DockManager manager;
        internal DockPanelCollection(DockManager manager) { this.manager = manager; }
        public DockPanel this[int index] { get { return (DockPanel)List[index]; } }
        public DockPanel this[string name] { get { foreach (DockPanel p in List) if (p.Name == name || p.Text == name) return p; return null; } }
        public int Add(DockPanel p) { return List.Contains(p) ? List.IndexOf(p) : List.Add(p); }
        public void AddRange(DockPanel[] ps) { foreach (var p in ps) Add(p); }
        public void Remove(DockPanel p) { if (List.Contains(p)) List.Remove(p); }
        protected override void OnInsertComplete(int index, object value) { ((DockPanel)value).DockManager = manager; }
    }

    public class AutoHideContainerCollection : CollectionBase
    {
        public AutoHideContainer this[int index] { get { return (AutoHideContainer)List[index]; } }
        public int Add(AutoHideContainer c) { return List.Add(c); }
        public void AddRange(AutoHideContainer[] cs) { foreach (var c in cs) Add(c); }
    }

    /// <summary>The strip along a form edge that holds auto-hidden panels.</summary>
    [ToolboxItem(false)]
    public class AutoHideContainer : Panel { }

    /// <summary>The client area of a dock panel.</summary>
    [ToolboxItem(false)]
    public class ControlContainer : Panel
    {
        public ControlContainer() { Dock = System.Windows.Forms.DockStyle.Fill; }
    }

    /// <summary>
    /// Nothing in this stub reads these options, so no flag changes how a panel docks or which
    /// caption buttons it shows; in DevExpress they limit the docking targets and decide which
    /// buttons the caption shows.
    /// </summary>
    public class DockPanelOptions
    {
        public bool AllowDockBottom { get; set; } = true;
        public bool AllowDockFill { get; set; } = true;
        public bool AllowDockLeft { get; set; } = true;
        public bool AllowDockRight { get; set; } = true;
        public bool AllowDockTop { get; set; } = true;
        public bool AllowFloating { get; set; } = true;
        public bool FloatOnDblClick { get; set; } = true;
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowMaximizeButton { get; set; } = true;
        public bool ShowAutoHideButton { get; set; } = true;
    }

    /// <summary>A captioned panel docked on a side of the form.</summary>
    [ToolboxItem(false)]
    public class DockPanel : Panel
    {
        const int CaptionHeight = 20;
        DockVisibility visibility = DockVisibility.Visible;
        DockingStyle dock = DockingStyle.Left;

        public DockPanel()
        {
            Options = new DockPanelOptions();
            Appearance = new AppearanceObject();
            Padding = new Padding(0, CaptionHeight, 0, 0);
            ID = Guid.NewGuid();
            base.Dock = System.Windows.Forms.DockStyle.Left;
            SetStyle(ControlStyles.ResizeRedraw, true);
        }
        public DockManager DockManager { get; internal set; }
        public Guid ID { get; set; }
        public DockPanelOptions Options { get; private set; }
        public AppearanceObject Appearance { get; private set; }
        public Size OriginalSize { get; set; }
        public DockingStyle SavedDock { get; set; }
        public int SavedIndex { get; set; }
        public DockPanel SavedParent { get; set; }
        public Point FloatLocation { get; set; }
        public Size FloatSize { get; set; }
        public int Index { get; set; }
        public int ImageIndex { get; set; } = -1;
        public string Hint { get; set; }
        public string TabText { get; set; }
        public DockPanel ParentPanel { get { return Parent as DockPanel; } }

        /// <summary>The client area (made on first use when the designer did not add one).</summary>
        public ControlContainer ControlContainer
        {
            get
            {
                foreach (Control c in Controls) if (c is ControlContainer cc) return cc;
                var n = new ControlContainer();
                Controls.Add(n);
                return n;
            }
        }

        public new DockingStyle Dock
        {
            get { return dock; }
            set
            {
                dock = value;
                switch (value)
                {
                    case DockingStyle.Top: base.Dock = System.Windows.Forms.DockStyle.Top; break;
                    case DockingStyle.Bottom: base.Dock = System.Windows.Forms.DockStyle.Bottom; break;
                    case DockingStyle.Left: base.Dock = System.Windows.Forms.DockStyle.Left; break;
                    case DockingStyle.Right: base.Dock = System.Windows.Forms.DockStyle.Right; break;
                    case DockingStyle.Fill: base.Dock = System.Windows.Forms.DockStyle.Fill; break;
                    default: base.Dock = System.Windows.Forms.DockStyle.None; break;
                }
            }
        }

        public DockVisibility Visibility
        {
            get { return visibility; }
            set
            {
                if (visibility == value) return;
                var old = visibility;
                visibility = value;
                // AutoHide only keeps the panel visible where it is docked; DevExpress instead
                // folds the panel into an auto-hide strip on the form edge and slides it out on
                // demand.
                base.Visible = value != DockVisibility.Hidden;
                var e = new VisibilityChangedEventArgs(this, old);
                VisibilityChanged?.Invoke(this, e);
                DockManager?.RaiseVisibilityChanged(e);
            }
        }
        public event VisibilityChangedEventHandler VisibilityChanged;
        public event DockPanelCancelEventHandler ClosingPanel;
        public event DockPanelEventHandler ClosedPanel;

        public new void Show() { Visibility = DockVisibility.Visible; }
        public new void Hide() { Visibility = DockVisibility.Hidden; }
        public void Close()
        {
            var e = new DockPanelCancelEventArgs(this);
            ClosingPanel?.Invoke(this, e);
            if (e.Cancel || (DockManager != null && !DockManager.RaiseClosing(this))) return;
            Visibility = DockVisibility.Hidden;
            ClosedPanel?.Invoke(this, new DockPanelEventArgs(this));
            DockManager?.RaiseClosed(this);
        }
        public void DockTo(DockingStyle style) { Dock = style; }
        /// <summary>
        /// This only moves the panel into the target's parent and copies its side. In DevExpress,
        /// docking to another panel joins the two in a shared split or tab container.
        /// </summary>
        public void DockTo(DockPanel panel) { if (panel?.Parent != null) { panel.Parent.Controls.Add(this); Dock = panel.Dock; } }
        /// <summary>
        /// Float maps to DockStyle.None, so the panel stays inside its parent at its current
        /// bounds; DevExpress moves the panel into a separate floating window.
        /// </summary>
        public void MakeFloat() { Dock = DockingStyle.Float; }
        public void Restore() { Dock = SavedDock == DockingStyle.Float ? dock : SavedDock; Visibility = DockVisibility.Visible; }

        /// <summary>
        /// Only a flat caption bar with the text is painted, with no buttons; DevExpress paints a
        /// skinned caption with close, maximize and auto-hide buttons.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var r = new Rectangle(0, 0, Width, CaptionHeight);
            using (var b = new SolidBrush(Appearance.BackColor.IsEmpty ? SystemColors.ActiveCaption : Appearance.BackColor))
                e.Graphics.FillRectangle(b, r);
            TextRenderer.DrawText(e.Graphics, Text, Font, r, SystemColors.ActiveCaptionText, TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }
        protected override void OnEnter(EventArgs e) { base.OnEnter(e); if (DockManager != null) DockManager.ActivePanel = this; }
    }
}
