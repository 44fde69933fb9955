// Stand-in for DevExpress WinForms (DevExpress.XtraGrid.GridControl and its level tree), written from the suite's
// callers. The control hosts the display of its main view (a DataGridView or ListView built by the view).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraGrid
{
    public class GridControl : UserControl, ISupportInitialize, DevExpress.XtraPrinting.IPrintable
    {
        public const int InvalidRowHandle = int.MinValue;
        public const int NewItemRowHandle = int.MinValue + 1;
        public const int AutoFilterRowHandle = int.MinValue + 2;

        BaseView mainView;
        object dataSource;
        string dataMember = "";
        Control display;
        internal int updateCount;

        public GridControl()
        {
            ViewCollection = new ViewRepositoryCollection(this);
            LevelTree = new GridLevelTree(this);
            RepositoryItems = new RepositoryItemCollection();
            EmbeddedNavigator = new GridControlNavigator();
            LookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel(this);
            Size = new Size(400, 200);
        }

        public ViewRepositoryCollection ViewCollection { get; private set; }
        public GridLevelTree LevelTree { get; private set; }
        public RepositoryItemCollection RepositoryItems { get; private set; }
        public GridControlNavigator EmbeddedNavigator { get; private set; }
        public bool UseEmbeddedNavigator { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; private set; }
        public DevExpress.Utils.ToolTipController ToolTipController { get; set; }
        public DevExpress.Utils.Menu.IDXMenuManager MenuManager { get; set; }
        public bool ShowOnlyPredefinedDetails { get; set; }

        public event ViewOperationEventHandler ViewRegistered;
        public event KeyEventHandler ProcessGridKey;

        public BaseView MainView
        {
            get { return mainView; }
            set
            {
                if (mainView == value) return;
                mainView = value;
                if (value != null)
                {
                    if (!ViewCollection.Contains(value)) ViewCollection.Add(value);
                    value.SetGridControl(this);
                    value.OnDataSourceChanged();
                }
                RebuildDisplay();
            }
        }

        public BaseView DefaultView { get { return mainView; } }

        /// <summary>The view that has focus: the main view (detail views are reached through GetDetailView).</summary>
        public BaseView FocusedView { get { return mainView; } set { } }

        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; if (mainView != null) mainView.OnDataSourceChanged(); }
        }

        public string DataMember
        {
            get { return dataMember; }
            set { dataMember = value ?? ""; if (mainView != null) mainView.OnDataSourceChanged(); }
        }

        public void RefreshDataSource() { if (mainView != null) mainView.OnDataSourceChanged(); }
        public void ForceInitialize() { if (mainView != null) mainView.EnsureDisplay(); }

        public void BeginUpdate() { updateCount++; }
        public void EndUpdate() { if (--updateCount <= 0) { updateCount = 0; if (mainView != null) mainView.LayoutChanged(); } }

        /// <summary>
        /// Returns the main view wherever the point lies, even outside the control. DevExpress
        /// returns the view under the point instead, which can be a detail view open there.
        /// </summary>
        public BaseView GetViewAt(Point p) { return mainView; }

        public void BeginInit() { }
        public void EndInit() { if (mainView != null) mainView.EnsureDisplay(); }

        internal void RaiseViewRegistered(BaseView v)
        {
            ViewRegistered?.Invoke(this, new ViewOperationEventArgs(v));
        }

        internal void RebuildDisplay()
        {
            Control next = mainView != null ? mainView.GetDisplay() : null;
            if (next == display) return;
            if (display != null) Controls.Remove(display);
            display = next;
            if (display != null)
            {
                display.Dock = DockStyle.Fill;
                Controls.Add(display);
            }
        }

        internal Control Display { get { return display; } }

        /// <summary>Prints the main view's rows as a table: a header line, then one line per row.</summary>
        void DevExpress.XtraPrinting.IPrintable.CreateArea(string areaName, DevExpress.XtraPrinting.BrickGraphics graph)
        {
            var view = mainView as ColumnView;
            if (view == null) return;
            var cols = view.visibleColumns.ToArray();
            if (cols.Length == 0) return;
            float total = 0; foreach (var c in cols) total += Math.Max(c.Width, 20);
            float k = graph.ClientPageSize.Width / total, y = 0, h = Font.Height + 6;
            float x = 0;
            foreach (var c in cols)
            {
                float w = Math.Max(c.Width, 20) * k;
                graph.DrawRect(new RectangleF(x, y, w, h), DevExpress.XtraPrinting.BorderSide.All, Color.Gainsboro, Color.Gray);
                graph.DrawString(c.Caption, Color.Black, new RectangleF(x + 2, y, w - 4, h), DevExpress.XtraPrinting.BorderSide.None);
                x += w;
            }
            y += h;
            for (int r = 0; r < view.RowCount; r++)
            {
                x = 0;
                foreach (var c in cols)
                {
                    float w = Math.Max(c.Width, 20) * k;
                    graph.DrawString(view.GetRowCellDisplayText(r, c), Color.Black, new RectangleF(x, y, w, h), DevExpress.XtraPrinting.BorderSide.All);
                    x += w;
                }
                y += h;
            }
        }

        /// <summary>Mouse and key events of a view's display (and of the parts inside it) are raised by the grid
        /// and by that view, with the mouse position in the grid's coordinates.</summary>
        internal void HookDisplay(Control c, BaseView owner)
        {
            Func<MouseEventArgs, MouseEventArgs> tr = e =>
            {
                if (c.Parent == this && c.Location == Point.Empty) return e;
                Point p = PointToClient(c.PointToScreen(e.Location));
                return new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
            };
            c.MouseDown += (s, e) => { var g = tr(e); OnMouseDown(g); owner.RaiseMouseDown(g); };
            c.MouseUp += (s, e) => { var g = tr(e); OnMouseUp(g); owner.RaiseMouseUp(g); };
            c.MouseMove += (s, e) => { var g = tr(e); OnMouseMove(g); owner.RaiseMouseMove(g); };
            c.MouseWheel += (s, e) => { var g = tr(e); OnMouseWheel(g); owner.RaiseMouseWheel(g); };
            c.Click += (s, e) => { OnClick(e); owner.RaiseClick(e); };
            c.DoubleClick += (s, e) => { OnDoubleClick(e); owner.RaiseDoubleClick(e); };
            c.KeyDown += (s, e) => { ProcessGridKey?.Invoke(this, e); if (e.Handled) return; OnKeyDown(e); owner.RaiseKeyDown(e); };
            c.KeyUp += (s, e) => { OnKeyUp(e); owner.RaiseKeyUp(e); };
            c.KeyPress += (s, e) => { OnKeyPress(e); owner.RaiseKeyPress(e); };
            c.GotFocus += (s, e) => { OnGotFocus(e); owner.RaiseGotFocus(e); };
            c.LostFocus += (s, e) => { OnLostFocus(e); owner.RaiseLostFocus(e); };
            c.MouseHover += (s, e) => { OnMouseHover(e); };
            c.MouseEnter += (s, e) => { OnMouseEnter(e); };
            c.MouseLeave += (s, e) => { OnMouseLeave(e); };
            c.DragEnter += (s, e) => { OnDragEnter(e); };
            c.DragOver += (s, e) => { OnDragOver(e); };
            c.DragDrop += (s, e) => { OnDragDrop(e); };
            c.DragLeave += (s, e) => { OnDragLeave(e); };
            c.GiveFeedback += (s, e) => { OnGiveFeedback(e); };
            c.AllowDrop = AllowDrop;
            hooked.Add(c);
            foreach (Control child in c.Controls) if (!(child is IViewDisplayRoot)) HookDisplay(child, owner);
            c.ControlAdded += (s, e) => { if (!(e.Control is IViewDisplayRoot) && !hooked.Contains(e.Control)) HookDisplay(e.Control, owner); };
        }
        readonly HashSet<Control> hooked = new HashSet<Control>();

        public override bool AllowDrop
        {
            get { return base.AllowDrop; }
            set { base.AllowDrop = value; foreach (var c in hooked) c.AllowDrop = value; }
        }

        protected override void OnEnter(EventArgs e) { base.OnEnter(e); if (display != null && !display.Focused) display.Focus(); }
    }

    /// <summary>The top control of a view's display (its events belong to that view).</summary>
    internal interface IViewDisplayRoot { }

    /// <summary>The views a grid holds (main view and level templates).</summary>
    public class ViewRepositoryCollection : CollectionBase
    {
        readonly GridControl owner;
        internal ViewRepositoryCollection(GridControl owner) { this.owner = owner; }
        public BaseView this[int index] { get { return (BaseView)List[index]; } }
        public int Add(BaseView v) { return List.Add(v); }
        public void AddRange(BaseView[] views) { foreach (var v in views) if (!Contains(v)) Add(v); }
        public bool Contains(BaseView v) { return List.Contains(v); }
        public void Remove(BaseView v) { if (List.Contains(v)) List.Remove(v); }
        protected override void OnInsertComplete(int index, object value)
        {
            ((BaseView)value).SetGridControl(owner);
        }
    }

    /// <summary>The embedded navigator: kept as settings only (the navigator is not shown).</summary>
    public class GridControlNavigator
    {
        public string Name { get; set; }
        public Padding Margin { get; set; }
        public bool Visible { get; set; }
        public bool Enabled { get; set; } = true;
    }

    public class GridLevelTree : GridLevelNode
    {
        internal GridLevelTree(GridControl grid) { Grid = grid; }
        public GridControl Grid { get; private set; }
    }

    /// <summary>A detail level: the relation that leads to it and the view that shows its rows.</summary>
    public class GridLevelNode
    {
        public GridLevelNode() { Nodes = new GridLevelNodeCollection(this); }
        public string RelationName { get; set; }
        public BaseView LevelTemplate { get; set; }
        public GridLevelNodeCollection Nodes { get; private set; }
        public GridLevelNode Parent { get; internal set; }
        public bool HasChildren { get { return Nodes.Count > 0; } }
    }

    public class GridLevelNodeCollection : CollectionBase
    {
        readonly GridLevelNode owner;
        internal GridLevelNodeCollection(GridLevelNode owner) { this.owner = owner; }
        public GridLevelNode this[int index] { get { return (GridLevelNode)List[index]; } }
        public GridLevelNode this[string relationName]
        {
            get { foreach (GridLevelNode n in List) if (string.Equals(n.RelationName, relationName, StringComparison.OrdinalIgnoreCase)) return n; return null; }
        }
        public GridLevelNode Add(string relationName, BaseView template)
        {
            var n = new GridLevelNode { RelationName = relationName, LevelTemplate = template };
            Add(n); return n;
        }
        public int Add(GridLevelNode n) { n.Parent = owner; return List.Add(n); }
        public void AddRange(GridLevelNode[] nodes) { foreach (var n in nodes) Add(n); }
    }

    public class ViewOperationEventArgs : EventArgs
    {
        public ViewOperationEventArgs(BaseView view) { View = view; }
        public BaseView View { get; private set; }
    }
    public delegate void ViewOperationEventHandler(object sender, ViewOperationEventArgs e);

    public enum ColumnSortMode { Default = 0, Value = 1, DisplayText = 2, Custom = 3 }

    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }

    public class GridGroupSummaryItem
    {
        public GridGroupSummaryItem() { }
        public GridGroupSummaryItem(SummaryItemType type, string fieldName, Columns.GridColumn showInColumn, string displayFormat)
        { SummaryType = type; FieldName = fieldName; ShowInGroupColumnFooter = showInColumn; DisplayFormat = displayFormat; }
        public SummaryItemType SummaryType { get; set; }
        public string FieldName { get; set; }
        public Columns.GridColumn ShowInGroupColumnFooter { get; set; }
        public string DisplayFormat { get; set; }
    }
}
