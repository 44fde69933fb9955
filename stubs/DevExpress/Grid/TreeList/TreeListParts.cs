// Stand-in for DevExpress WinForms (DevExpress.XtraTreeList columns, event arguments, options, hit and view info),
// written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumn : Component
    {
        internal TreeList tree;
        int visibleIndex = -1;
        ColumnSortOrder sortOrder;
        string caption;
        public TreeListColumn()
        {
            OptionsColumn = new TreeListOptionsColumn();
            OptionsFilter = new TreeListOptionsColumnFilter();
            AppearanceCell = new AppearanceObject();
            AppearanceHeader = new AppearanceObject();
            Format = new FormatInfo();
            FieldName = ""; Name = "";
            Width = 75;
        }
        public TreeList TreeList { get { return tree; } }
        public string FieldName { get; set; }
        public string Name { get; set; }
        public string Caption { get { return string.IsNullOrEmpty(caption) ? FieldName : caption; } set { caption = value; } }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public int Width { get; set; }
        public int MinWidth { get; set; } = 20;
        public int VisibleWidth { get { return Visible ? Width : 0; } }
        public int AbsoluteIndex { get { return tree == null ? -1 : tree.Columns.IndexOf(this); } }
        public TreeListOptionsColumn OptionsColumn { get; private set; }
        public TreeListOptionsColumnFilter OptionsFilter { get; private set; }
        public AppearanceObject AppearanceCell { get; private set; }
        public AppearanceObject AppearanceHeader { get; private set; }
        public FormatInfo Format { get; private set; }
        public DevExpress.XtraEditors.Repository.RepositoryItem ColumnEdit { get; set; }
        public SummaryItemType SummaryFooter { get; set; }
        public string SummaryFooterStrFormat { get; set; }
        public bool RowFooterSummary { get; set; }
        public Type ColumnType { get; set; }

        public int VisibleIndex
        {
            get { return visibleIndex; }
            set { visibleIndex = value < 0 ? -1 : value; tree?.RefreshTexts(); }
        }
        public bool Visible
        {
            get { return visibleIndex >= 0; }
            set
            {
                if (value == Visible) return;
                if (!value) VisibleIndex = -1;
                else VisibleIndex = tree == null ? 0 : tree.Columns.Where(c => c != this).Select(c => c.visibleIndex).DefaultIfEmpty(-1).Max() + 1;
            }
        }
        public ColumnSortOrder SortOrder { get { return sortOrder; } set { sortOrder = value; tree?.SortChanged(); } }
        public int SortIndex { get { return sortOrder == ColumnSortOrder.None ? -1 : 0; } set { if (value < 0) SortOrder = ColumnSortOrder.None; else if (sortOrder == ColumnSortOrder.None) SortOrder = ColumnSortOrder.Ascending; } }
        public void BestFit() { if (tree != null && tree.DisplayColumn == this) Width = Math.Max(MinWidth, tree.tv.Width); }
        public override string ToString() { return Caption; }
    }

    public class TreeListColumnCollection : IEnumerable<TreeListColumn>
    {
        readonly TreeList tree;
        readonly List<TreeListColumn> items = new List<TreeListColumn>();
        internal TreeListColumnCollection(TreeList tree) { this.tree = tree; }
        public TreeList TreeList { get { return tree; } }
        public int Count { get { return items.Count; } }
        public TreeListColumn this[int index] { get { return index >= 0 && index < items.Count ? items[index] : null; } }
        public TreeListColumn this[string fieldName] { get { return ColumnByFieldName(fieldName) ?? ColumnByName(fieldName); } }
        public TreeListColumn ColumnByFieldName(string fieldName)
        {
            return items.FirstOrDefault(c => c.FieldName == fieldName) ?? items.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        }
        public TreeListColumn ColumnByName(string name)
        {
            return items.FirstOrDefault(c => c.Name == name) ?? items.FirstOrDefault(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
        }
        public TreeListColumn Add() { var c = new TreeListColumn(); Add(c); return c; }
        public void Add(TreeListColumn column) { if (items.Contains(column)) return; items.Add(column); column.tree = tree; tree.RefreshTexts(); }
        public void AddRange(TreeListColumn[] columns) { foreach (var c in columns) Add(c); }
        public TreeListColumn AddField(string fieldName) { var c = new TreeListColumn { FieldName = fieldName, Caption = fieldName, Name = "col" + fieldName }; Add(c); return c; }
        public TreeListColumn AddVisible(string fieldName) { var c = AddField(fieldName); c.Visible = true; return c; }
        public void Remove(TreeListColumn column) { if (items.Remove(column)) { column.tree = null; tree.RefreshTexts(); } }
        public void RemoveAt(int index) { Remove(this[index]); }
        public void Clear() { foreach (var c in items) c.tree = null; items.Clear(); }
        public int IndexOf(TreeListColumn column) { return items.IndexOf(column); }
        public bool Contains(TreeListColumn column) { return items.Contains(column); }
        public IEnumerator<TreeListColumn> GetEnumerator() { return items.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class TreeListOptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowMoveToCustomizationForm { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool FixedWidth { get; set; }
        public bool ReadOnly { get; set; }
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool ShowCaption { get; set; } = true;
    }

    public class TreeListOptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
    }
}

namespace DevExpress.XtraTreeList
{
    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(TreeListNode node) { Node = node; }
        public TreeListNode Node { get; private set; }
    }

    public class FocusedNodeChangedEventArgs : NodeEventArgs
    {
        public FocusedNodeChangedEventArgs(TreeListNode oldNode, TreeListNode node) : base(node) { OldNode = oldNode; }
        public TreeListNode OldNode { get; private set; }
    }

    public class BeforeFocusNodeEventArgs : FocusedNodeChangedEventArgs
    {
        public BeforeFocusNodeEventArgs(TreeListNode node, TreeListNode oldNode) : base(oldNode, node) { CanFocus = true; }
        public bool CanFocus { get; set; }
    }

    public class BeforeExpandEventArgs : NodeEventArgs
    {
        public BeforeExpandEventArgs(TreeListNode node) : base(node) { CanExpand = true; }
        public bool CanExpand { get; set; }
    }

    public class BeforeCollapseEventArgs : NodeEventArgs
    {
        public BeforeCollapseEventArgs(TreeListNode node) : base(node) { CanCollapse = true; }
        public bool CanCollapse { get; set; }
    }

    public class CheckNodeEventArgs : NodeEventArgs
    {
        public CheckNodeEventArgs(TreeListNode node, CheckState prevState, CheckState state) : base(node) { PrevState = prevState; State = state; CanCheck = true; }
        public CheckState PrevState { get; private set; }
        public CheckState State { get; set; }
        public bool CanCheck { get; set; }
    }

    public class CellValueChangedEventArgs : NodeEventArgs
    {
        public CellValueChangedEventArgs(TreeListColumn column, TreeListNode node, object value) : base(node) { Column = column; Value = value; }
        public TreeListColumn Column { get; private set; }
        public object Value { get; private set; }
        public bool ChangedByUser { get { return true; } }
    }

    public class CustomDrawNodeCellEventArgs : EventArgs
    {
        public CustomDrawNodeCellEventArgs(DevExpress.Utils.Drawing.GraphicsCache cache, Rectangle bounds, AppearanceObject appearance, TreeListNode node, TreeListColumn column, string cellText)
        { Cache = cache; Bounds = bounds; Appearance = appearance; Node = node; Column = column; CellText = cellText; }
        public DevExpress.Utils.Drawing.GraphicsCache Cache { get; private set; }
        public Graphics Graphics { get { return Cache.Graphics; } }
        public Rectangle Bounds { get; private set; }
        public Rectangle EditViewInfoBounds { get { return Bounds; } }
        public AppearanceObject Appearance { get; private set; }
        public TreeListNode Node { get; private set; }
        public TreeListColumn Column { get; private set; }
        public string CellText { get; set; }
        public object CellValue { get { return Node?.GetValue(Column); } }
        public bool Handled { get; set; }
    }

    public class GetCustomNodeCellStyleEventArgs : NodeEventArgs
    {
        public GetCustomNodeCellStyleEventArgs(TreeListNode node, TreeListColumn column, AppearanceObject appearance) : base(node) { Column = column; Appearance = appearance; }
        public TreeListColumn Column { get; private set; }
        public AppearanceObject Appearance { get; private set; }
    }

    public class CompareNodeValuesEventArgs : EventArgs
    {
        public CompareNodeValuesEventArgs(TreeListNode node1, TreeListNode node2, object value1, object value2, TreeListColumn column, ColumnSortOrder sortOrder)
        { Node1 = node1; Node2 = node2; NodeValue1 = value1; NodeValue2 = value2; Column = column; SortOrder = sortOrder; }
        public TreeListNode Node1 { get; private set; }
        public TreeListNode Node2 { get; private set; }
        public object NodeValue1 { get; private set; }
        public object NodeValue2 { get; private set; }
        public TreeListColumn Column { get; private set; }
        public ColumnSortOrder SortOrder { get; private set; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }

    public class TreeListHitInfo
    {
        public TreeListNode Node { get; set; }
        public TreeListColumn Column { get; set; }
        public HitInfoType HitInfoType { get; set; }
        public Point MousePoint { get; set; }
        public Rectangle Bounds { get; set; }
        public bool InRow { get { return Node != null; } }
        public bool InRowCell { get { return HitInfoType == HitInfoType.Cell; } }
        public bool InColumn { get { return HitInfoType == HitInfoType.Column; } }
        public override string ToString() { return HitInfoType.ToString(); }
    }

    /// <summary>The selected nodes of a tree.</summary>
    public class TreeListMultiSelection : IEnumerable<TreeListNode>
    {
        readonly TreeList tree;
        readonly List<TreeListNode> items;
        internal TreeListMultiSelection(TreeList tree, List<TreeListNode> items) { this.tree = tree; this.items = items; }
        public int Count { get { return items.Count; } }
        public TreeListNode this[int index] { get { return items[index]; } }
        public void Add(TreeListNode node) { tree.SetSelected(node, true); }
        public void Remove(TreeListNode node) { tree.SetSelected(node, false); }
        public void Clear() { tree.ClearSelection(); }
        public void Set(TreeListNode node) { tree.ClearSelection(); tree.SetSelected(node, true); }
        public bool Contains(TreeListNode node) { return items.Contains(node); }
        public IEnumerator<TreeListNode> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }

    public class TreeListAppearanceCollection
    {
        readonly Dictionary<string, AppearanceObject> map = new Dictionary<string, AppearanceObject>();
        AppearanceObject Get(string n) { AppearanceObject a; if (!map.TryGetValue(n, out a)) map[n] = a = new AppearanceObject { Name = n }; return a; }
        public AppearanceObject Row { get { return Get("Row"); } }
        public AppearanceObject EvenRow { get { return Get("EvenRow"); } }
        public AppearanceObject OddRow { get { return Get("OddRow"); } }
        public AppearanceObject FocusedRow { get { return Get("FocusedRow"); } }
        public AppearanceObject FocusedCell { get { return Get("FocusedCell"); } }
        public AppearanceObject SelectedRow { get { return Get("SelectedRow"); } }
        public AppearanceObject HideSelectionRow { get { return Get("HideSelectionRow"); } }
        public AppearanceObject HeaderPanel { get { return Get("HeaderPanel"); } }
        public AppearanceObject Empty { get { return Get("Empty"); } }
        public AppearanceObject TreeLine { get { return Get("TreeLine"); } }
        public AppearanceObject FooterPanel { get { return Get("FooterPanel"); } }
        public AppearanceObject HorzLine { get { return Get("HorzLine"); } }
        public AppearanceObject VertLine { get { return Get("VertLine"); } }
    }

    public class TreeListOptionsView
    {
        bool showButtons = true, showCheckBoxes, showRoot = true;
        internal Action Changed;
        public bool AutoWidth { get; set; } = true;
        public bool ShowButtons { get { return showButtons; } set { showButtons = value; Changed?.Invoke(); } }
        public bool ShowCheckBoxes { get { return showCheckBoxes; } set { showCheckBoxes = value; Changed?.Invoke(); } }
        public bool ShowRoot { get { return showRoot; } set { showRoot = value; Changed?.Invoke(); } }
        public bool ShowColumns { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowIndentAsRowStyle { get; set; }
        public bool ShowFocusedFrame { get; set; } = true;
        public bool ShowSummaryFooter { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public bool ShowPreview { get; set; }
        public bool ShowHorzScrollBar { get; set; } = true;
    }

    public class TreeListOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool DragNodes { get; set; }
        public bool EnableFiltering { get; set; }
        public bool PopulateServiceColumns { get; set; }
        public bool AllowExpandOnDblClick { get; set; } = true;
        public bool AutoPopulateColumns { get; set; } = true;
        public bool ImmediateEditor { get; set; } = true;
        public bool ExpandNodesOnIncrementalSearch { get; set; }
        public bool AllowIncrementalSearch { get; set; }
        public bool ResizeNodes { get; set; } = true;
        public bool AutoNodeHeight { get; set; } = true;
        public bool ShowToolTips { get; set; } = true;
        public bool CloseEditorOnLostFocus { get; set; } = true;
        public bool KeepSelectedOnClick { get; set; } = true;
        public bool SmartMouseHover { get; set; } = true;
        public bool AllowIndeterminateCheckState { get; set; }
        public bool AllowRecursiveNodeChecking { get; set; }
    }

    public class TreeListOptionsSelection
    {
        public bool MultiSelect { get; set; }
        public bool InvertSelection { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool UseIndicatorForSelection { get; set; }
    }

    public class TreeListOptionsMenu
    {
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool ShowAutoFilterRowItem { get; set; } = true;
    }

    public class TreeListOptionsPrint
    {
        public bool PrintTree { get; set; } = true;
        public bool PrintHorzLines { get; set; } = true;
        public bool PrintVertLines { get; set; } = true;
        public bool PrintPageHeader { get; set; } = true;
        public bool UsePrintStyles { get; set; }
    }

    public class TreeListOptionsLayout
    {
        public bool AddNewColumns { get; set; } = true;
        public bool StoreAppearance { get; set; }
    }
}

namespace DevExpress.XtraTreeList.ViewInfo
{
    /// <summary>On-screen rows of a tree: the bounds of a node's row and of its state image.</summary>
    public class TreeListViewInfo
    {
        readonly TreeList tree;
        internal TreeListViewInfo(TreeList tree) { this.tree = tree; RowsInfo = new RowsInfoCollection(tree); }
        public RowsInfoCollection RowsInfo { get; private set; }
        public Rectangle ViewRects { get { return tree.ClientRectangle; } }
    }

    public class RowsInfoCollection
    {
        readonly TreeList tree;
        internal RowsInfoCollection(TreeList tree) { this.tree = tree; }
        public RowInfo this[TreeListNode node]
        {
            get
            {
                TreeNode tn = node?.tn;
                if (tn == null || tn.TreeView == null || !tn.IsVisible) return null;
                Rectangle b = tn.Bounds;
                Point off = tree.PointToClient(tree.tv.PointToScreen(Point.Empty));
                b.Offset(off);
                int img = tree.tv.ImageList != null ? tree.tv.ImageList.ImageSize.Width + 3 : 0;
                return new RowInfo { Node = node, Bounds = new Rectangle(0, b.Y, tree.ClientSize.Width, b.Height), StateImageBounds = new Rectangle(b.X - img, b.Y, img, b.Height), DataBounds = b };
            }
        }
    }

    public class RowInfo
    {
        public TreeListNode Node { get; internal set; }
        public Rectangle Bounds { get; internal set; }
        public Rectangle DataBounds { get; internal set; }
        public Rectangle StateImageBounds { get; internal set; }
        public Rectangle SelectImageBounds { get { return StateImageBounds; } }
    }

    /// <summary>The object a tooltip is shown for: a node's cell.</summary>
    public class TreeListCellToolTipInfo
    {
        public TreeListCellToolTipInfo(TreeListNode node, TreeListColumn column, object data) { Node = node; Column = column; Data = data; }
        public TreeListNode Node { get; private set; }
        public TreeListColumn Column { get; private set; }
        public object Data { get; private set; }
        public override bool Equals(object obj) { var o = obj as TreeListCellToolTipInfo; return o != null && o.Node == Node && o.Column == Column; }
        public override int GetHashCode() { return (Node?.Id ?? 0) ^ (Column?.GetHashCode() ?? 0); }
    }
}
