// Stand-in for DevExpress WinForms (DevExpress.XtraTreeList.TreeList), written from the suite's callers. The tree
// keeps its own nodes (values per column, images, check state, tag) and shows them in a WinForms TreeView: the node
// text is the value of the first visible column. Unbound (AppendNode) and bound (DataSource with KeyFieldName and
// ParentFieldName) loading, focus, expand/collapse, check boxes, hit tests and node dragging raise the tree's events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;
using DevExpress.XtraTreeList.ViewInfo;

namespace DevExpress.XtraTreeList
{
    public enum LineStyle { None = 0, Percent50 = 1, Dark = 2, Solid = 3, Light = 4, Wide = 5, Large = 6 }
    public enum ScrollVisibility { Never = 0, Always = 1, Auto = 2 }
    public enum SummaryItemType { None = 0, Sum, Max, Min, Average, Count, Custom }
    /// <summary>Where a point lies in a tree. Cell is 12: the callers compare the number.</summary>
    public enum HitInfoType
    {
        None = 0, Empty = 1, ColumnEdge = 2, Column = 3, ColumnButton = 4, BehindColumn = 5, RowIndicatorEdge = 6, RowIndicator = 7,
        Button = 8, StateImage = 9, SelectImage = 10, RowIndent = 11, Cell = 12, Row = 13, NodeCheckBox = 14, VScrollBar = 15, HScrollBar = 16,
        SummaryFooter = 17, RowFooter = 18, ColumnFilterButton = 19, FilterPanel = 20, RowPreview = 21, Caption = 22
    }

    public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);
    public delegate void BeforeFocusNodeEventHandler(object sender, BeforeFocusNodeEventArgs e);
    public delegate void NodeEventHandler(object sender, NodeEventArgs e);
    public delegate void BeforeExpandEventHandler(object sender, BeforeExpandEventArgs e);
    public delegate void BeforeCollapseEventHandler(object sender, BeforeCollapseEventArgs e);
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
    public delegate void CustomDrawNodeCellEventHandler(object sender, CustomDrawNodeCellEventArgs e);
    public delegate void CompareNodeValuesEventHandler(object sender, CompareNodeValuesEventArgs e);
    public delegate void GetCustomNodeCellStyleEventHandler(object sender, GetCustomNodeCellStyleEventArgs e);
    public delegate void CheckNodeEventHandler(object sender, CheckNodeEventArgs e);

    public class TreeList : Control, ISupportInitialize
    {
        internal readonly TreeListDisplay tv;
        internal int nextId;
        int unboundLoad;
        TreeListNode focused;
        internal int syncing;
        object selectImageList, stateImageList;
        object dataSource;
        IBindingList boundList;
        bool rebuildPosted;
        readonly HashSet<TreeListNode> selection = new HashSet<TreeListNode>();

        public TreeList()
        {
            Columns = new TreeListColumnCollection(this);
            Nodes = new TreeListNodes(this, null);
            Appearance = new TreeListAppearanceCollection();
            tv = new TreeListDisplay(this) { Dock = DockStyle.Fill, HideSelection = false, BorderStyle = System.Windows.Forms.BorderStyle.None };
            Controls.Add(tv);
            Size = new Size(200, 200);
            OptionsView.Changed = () =>
            {
                tv.CheckBoxes = OptionsView.ShowCheckBoxes;
                tv.ShowRootLines = OptionsView.ShowRoot;
                tv.ShowPlusMinus = OptionsView.ShowButtons;
                if (tv.CheckBoxes) { syncing++; try { foreach (var n in AllNodes()) if (n.tn != null) n.tn.Checked = n.Checked; } finally { syncing--; } }
            };
            Appearance.Row.Changed += (s, e) =>
            {
                var a = Appearance.Row;
                if (a.HasFont) tv.Font = a.Font;
                if (a.Options.UseBackColor && a.BackColor.A == 255) tv.BackColor = a.BackColor;
                if (a.Options.UseForeColor) tv.ForeColor = a.ForeColor;
            };
            KeyFieldName = "ID";
            ParentFieldName = "ParentID";
            ImageIndexFieldName = "";
        }

        public TreeListColumnCollection Columns { get; private set; }
        public TreeListNodes Nodes { get; private set; }
        public TreeListAppearanceCollection Appearance { get; private set; }
        public TreeListOptionsView OptionsView { get; } = new TreeListOptionsView();
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        public TreeListOptionsSelection OptionsSelection { get; } = new TreeListOptionsSelection();
        public TreeListOptionsMenu OptionsMenu { get; } = new TreeListOptionsMenu();
        public TreeListOptionsPrint OptionsPrint { get; } = new TreeListOptionsPrint();
        public TreeListOptionsLayout OptionsLayout { get; } = new TreeListOptionsLayout();
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel(null);
        public DevExpress.Utils.ToolTipController ToolTipController { get; set; }
        public DevExpress.Utils.Menu.IDXMenuManager MenuManager { get; set; }
        public DevExpress.XtraEditors.Repository.RepositoryItemCollection RepositoryItems { get; } = new DevExpress.XtraEditors.Repository.RepositoryItemCollection();
        /// <summary>
        /// The getter returns Percent50 for any style other than None, because only the TreeView's
        /// ShowLines flag is kept. Setting Solid, for example, reads back as Percent50 here.
        /// DevExpress returns the style that was assigned.
        /// </summary>
        public LineStyle TreeLineStyle { get { return tv.ShowLines ? LineStyle.Percent50 : LineStyle.None; } set { tv.ShowLines = value != LineStyle.None; } }
        public bool BestFitVisibleOnly { get; set; }
        public int RowHeight { get { return tv.ItemHeight; } set { if (value > 0) tv.ItemHeight = value; } }
        /// <summary>
        /// This setting and HorzScrollVisibility are only stored, and the TreeView shows its scroll
        /// bars as it decides on its own. In DevExpress these settings show or hide the tree's
        /// scroll bars.
        /// </summary>
        public ScrollVisibility VertScrollVisibility { get; set; } = ScrollVisibility.Auto;
        public ScrollVisibility HorzScrollVisibility { get; set; } = ScrollVisibility.Auto;
        public string KeyFieldName { get; set; }
        public string ParentFieldName { get; set; }
        public string ImageIndexFieldName { get; set; }
        public object RootValue { get; set; }
        public string DataMember { get; set; }
        public TreeListViewInfo ViewInfo { get { return new TreeListViewInfo(this); } }
        public bool IsUnboundMode { get { return dataSource == null; } }
        public int AllNodesCount { get { return AllNodes().Count(); } }
        public TreeListColumn FocusedColumn { get; set; }
        public bool Editable { get { return OptionsBehavior.Editable; } }

        public event FocusedNodeChangedEventHandler FocusedNodeChanged;
        public event BeforeFocusNodeEventHandler BeforeFocusNode;
        public event NodeEventHandler AfterFocusNode, AfterExpand, AfterCollapse, AfterCheckNode, NodeChanged;
        public event BeforeExpandEventHandler BeforeExpand;
        public event BeforeCollapseEventHandler BeforeCollapse;
        public event CheckNodeEventHandler BeforeCheckNode;
        public event CellValueChangedEventHandler CellValueChanged, CellValueChanging;
        CustomDrawNodeCellEventHandler customDrawNodeCell;
        GetCustomNodeCellStyleEventHandler nodeCellStyle;
        public event CustomDrawNodeCellEventHandler CustomDrawNodeCell { add { customDrawNodeCell += value; UpdateDrawMode(); } remove { customDrawNodeCell -= value; UpdateDrawMode(); } }
        public event GetCustomNodeCellStyleEventHandler NodeCellStyle { add { nodeCellStyle += value; UpdateDrawMode(); } remove { nodeCellStyle -= value; UpdateDrawMode(); } }
        void UpdateDrawMode() { tv.DrawMode = HasCustomDraw ? TreeViewDrawMode.OwnerDrawText : TreeViewDrawMode.Normal; }
        public event CompareNodeValuesEventHandler CompareNodeValues;
        public event EventHandler SelectionChanged, ShownEditor, HiddenEditor;
        public event CancelEventHandler ShowingEditor;

        public void BeginInit() { }
        public void EndInit() { }

        // ---- images --------------------------------------------------------------------------------------------
        public object SelectImageList { get { return selectImageList; } set { selectImageList = value; UpdateImageList(); } }
        public object StateImageList { get { return stateImageList; } set { stateImageList = value; UpdateImageList(); } }
        internal bool UsesSelectImages { get { return selectImageList != null; } }
        void UpdateImageList()
        {
            object src = selectImageList ?? stateImageList;
            tv.ImageList = src as ImageList ?? (src as ImageCollection)?.ToImageList();
            foreach (var n in AllNodes()) n.SyncImages();
        }

        // ---- loading -------------------------------------------------------------------------------------------
        public void BeginUnboundLoad() { unboundLoad++; tv.BeginUpdate(); }
        public void EndUnboundLoad()
        {
            if (unboundLoad == 0) return;
            unboundLoad--;
            tv.EndUpdate();
            if (unboundLoad == 0 && focused == null && Nodes.Count > 0) FocusedNode = Nodes[0];
        }
        public void BeginUpdate() { tv.BeginUpdate(); }
        public void EndUpdate() { tv.EndUpdate(); }
        public void BeginSort() { }
        public void EndSort() { tv.Sort(); }
        public void LayoutChanged() { tv.Invalidate(); }

        public TreeListNode AppendNode(object nodeData, int parentNodeId) { return AppendNode(nodeData, FindNodeByID(parentNodeId)); }
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode) { return AppendNodeCore(nodeData, parentNode, -1, -1, -1, null); }
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode, object tag) { return AppendNodeCore(nodeData, parentNode, -1, -1, -1, tag); }
        public TreeListNode AppendNode(object nodeData, int parentNodeId, object tag) { return AppendNodeCore(nodeData, FindNodeByID(parentNodeId), -1, -1, -1, tag); }
        public TreeListNode AppendNode(object nodeData, int parentNodeId, int imageIndex, int selectImageIndex, int stateImageIndex)
        { return AppendNodeCore(nodeData, FindNodeByID(parentNodeId), imageIndex, selectImageIndex, stateImageIndex, null); }
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode, int imageIndex, int selectImageIndex, int stateImageIndex)
        { return AppendNodeCore(nodeData, parentNode, imageIndex, selectImageIndex, stateImageIndex, null); }
        public TreeListNode AppendNode(object nodeData, int parentNodeId, int imageIndex, int selectImageIndex, int stateImageIndex, CheckState checkState)
        { var n = AppendNodeCore(nodeData, FindNodeByID(parentNodeId), imageIndex, selectImageIndex, stateImageIndex, null); n.CheckState = checkState; return n; }

        TreeListNode AppendNodeCore(object nodeData, TreeListNode parent, int imageIndex, int selectImageIndex, int stateImageIndex, object tag)
        {
            var n = new TreeListNode(nextId++, this);
            if (nodeData is DataRow dr) n.values = dr.ItemArray;
            else if (nodeData is object[] arr) n.values = (object[])arr.Clone();
            else if (nodeData is IList l && !(nodeData is string)) n.values = l.Cast<object>().ToArray();
            else if (nodeData != null) n.values = new[] { nodeData };
            n.imageIndex = imageIndex; n.selectImageIndex = selectImageIndex; n.stateImageIndex = stateImageIndex; n.Tag = tag;
            (parent != null ? parent.Nodes : Nodes).AddNode(n);
            if (unboundLoad == 0 && focused == null) FocusedNode = n;
            return n;
        }

        /// <summary>
        /// Only the node is taken out of the tree. In bound mode its DataRow stays in the table,
        /// unlike DevExpress, which also removes the record from the data source. Any later
        /// RebuildFromData, such as one after a change to a bound list, builds the node again from
        /// that row.
        /// </summary>
        public void DeleteNode(TreeListNode node)
        {
            if (node == null || node.owner == null) return;
            if (focused != null && (focused == node || focused.IsDescendantOf(node)))
            {
                TreeListNode next = node.NextNode ?? node.PrevNode ?? node.ParentNode;
                node.owner.RemoveNode(node);
                FocusedNode = next;
                return;
            }
            node.owner.RemoveNode(node);
        }
        public void DeleteSelectedNodes() { foreach (var n in Selection.ToList()) DeleteNode(n); }
        public void ClearNodes()
        {
            var old = focused;
            Nodes.Clear();
            byId.Clear();
            focused = null;
            if (old != null) FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, null));
        }

        internal void NodeAdded(TreeListNode n)
        {
            TreeNode tn = n.CreateTreeNode();
            TreeNodeCollection target = n.ParentNode == null ? tv.Nodes : n.ParentNode.tn?.Nodes;
            if (target == null) return;
            if (n.ParentNode != null) n.ParentNode.RemoveDummy();
            syncing++;
            try { target.Add(tn); n.ApplyState(); } finally { syncing--; }
        }

        // ---- data binding --------------------------------------------------------------------------------------
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                if (boundList != null) boundList.ListChanged -= OnBoundListChanged;
                dataSource = value;
                IList list = value is IListSource s ? s.GetList() : value as IList;
                boundList = list as IBindingList;
                if (boundList != null) boundList.ListChanged += OnBoundListChanged;
                if (Columns.Count == 0) PopulateColumnsCore();
                RebuildFromData();
            }
        }

        void OnBoundListChanged(object sender, ListChangedEventArgs e)
        {
            if (rebuildPosted) return;
            if (!IsHandleCreated) { RebuildFromData(); return; }
            rebuildPosted = true;
            BeginInvoke((MethodInvoker)(() => { rebuildPosted = false; RebuildFromData(); }));
        }

        /// <summary>
        /// Only a DataTable, a DataView or a DataSet yields rows here; for a DataSet, that is the
        /// table named by DataMember, or its first table. Any other source, such as a list of
        /// objects, leaves the tree with no nodes after RebuildFromData, whereas DevExpress builds
        /// nodes from any IList.
        /// </summary>
        DataTable BoundTable { get { return dataSource is DataTable t ? t : (dataSource as DataView)?.Table ?? (dataSource is DataSet ds && ds.Tables.Count > 0 ? (string.IsNullOrEmpty(DataMember) ? ds.Tables[0] : ds.Tables[DataMember]) : null); } }

        void RebuildFromData()
        {
            DataTable t = BoundTable;
            object focusKey = focused?.dataRow != null && t != null && t.Columns.Contains(KeyFieldName) ? focused.dataRow[KeyFieldName] : null;
            var oldFocused = focused;
            syncing++;
            tv.BeginUpdate();
            try
            {
                Nodes.Clear();
                focused = null;
                if (t == null) return;
                bool hier = t.Columns.Contains(KeyFieldName) && t.Columns.Contains(ParentFieldName);
                var byKey = new Dictionary<object, TreeListNode>();
                var rows = (dataSource as DataView)?.Cast<DataRowView>().Select(v => v.Row).ToList() ?? t.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted).ToList();
                var made = new List<KeyValuePair<DataRow, TreeListNode>>();
                foreach (DataRow r in rows)
                {
                    var n = new TreeListNode(nextId++, this) { dataRow = r };
                    if (t.Columns.Contains(ImageIndexFieldName ?? "")) { object iv = r[ImageIndexFieldName]; if (!(iv is DBNull)) try { n.imageIndex = n.selectImageIndex = Convert.ToInt32(iv); } catch (Exception) { } }
                    if (hier && !(r[KeyFieldName] is DBNull) && !byKey.ContainsKey(r[KeyFieldName])) byKey[r[KeyFieldName]] = n;
                    made.Add(new KeyValuePair<DataRow, TreeListNode>(r, n));
                }
                foreach (var kv in made)
                {
                    TreeListNode parent = null;
                    if (hier)
                    {
                        object pk = kv.Key[ParentFieldName];
                        if (!(pk is DBNull) && !Equals(pk, RootValue)) byKey.TryGetValue(pk, out parent);
                        if (parent == kv.Value || (parent != null && parent.IsDescendantOf(kv.Value))) parent = null;
                    }
                    if (parent == null) Nodes.AddNode(kv.Value);
                }
                foreach (var kv in made)
                {
                    if (!hier) break;
                    object pk = kv.Key[ParentFieldName];
                    TreeListNode parent;
                    if (!(pk is DBNull) && byKey.TryGetValue(pk, out parent) && parent != kv.Value && kv.Value.owner == null) parent.Nodes.AddNode(kv.Value);
                }
            }
            finally { tv.EndUpdate(); syncing--; }
            TreeListNode f = focusKey != null ? FindNodeByKeyID(focusKey) : null;
            if (f == null && Nodes.Count > 0) f = Nodes[0];
            focused = null;
            if (f != null) FocusedNode = f;
            else if (oldFocused != null) FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(oldFocused, null));
        }

        void PopulateColumnsCore()
        {
            DataTable t = BoundTable;
            if (t == null) return;
            int vi = 0;
            foreach (DataColumn c in t.Columns)
            {
                bool service = !OptionsBehavior.PopulateServiceColumns && (c.ColumnName == KeyFieldName || c.ColumnName == ParentFieldName);
                var col = new TreeListColumn { FieldName = c.ColumnName, Caption = c.Caption, Name = "col" + c.ColumnName };
                Columns.Add(col);
                if (!service) col.VisibleIndex = vi++;
            }
        }
        public void PopulateColumns() { Columns.Clear(); PopulateColumnsCore(); RefreshTexts(); }
        public void RefreshDataSource() { RebuildFromData(); }

        // ---- focus ---------------------------------------------------------------------------------------------
        public TreeListNode FocusedNode
        {
            get { return focused; }
            set
            {
                if (value == focused || (value != null && value.TreeList != this)) return;
                var old = focused;
                var be = new BeforeFocusNodeEventArgs(value, old);
                BeforeFocusNode?.Invoke(this, be);
                if (!be.CanFocus) return;
                syncing++;
                try { if (value != null) value.MakeVisible(); tv.SelectedNode = value?.tn; } finally { syncing--; }
                focused = value;
                selection.Clear(); if (value != null) selection.Add(value);
                FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, value));
                if (value != null) AfterFocusNode?.Invoke(this, new NodeEventArgs(value));
                SelectionChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public void SetFocusedNode(TreeListNode node) { FocusedNode = node; }
        internal void RaiseBeforeFocus(BeforeFocusNodeEventArgs e) { BeforeFocusNode?.Invoke(this, e); }
        internal void FocusFromDisplay(TreeListNode n)
        {
            if (n == focused) return;
            var old = focused;
            focused = n;
            selection.Clear(); if (n != null) selection.Add(n);
            FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, n));
            if (n != null) AfterFocusNode?.Invoke(this, new NodeEventArgs(n));
            SelectionChanged?.Invoke(this, EventArgs.Empty);
        }
        public void MakeNodeVisible(TreeListNode node) { node?.MakeVisible(); }
        /// <summary>Focuses the first node and returns the focused node.</summary>
        public TreeListNode MoveFirst() { if (Nodes.Count > 0) FocusedNode = Nodes[0]; return focused; }
        public TreeListNode MoveLast() { var l = VisibleNodes().LastOrDefault(); if (l != null) FocusedNode = l; return focused; }
        public TreeListNode MoveNext() { return MoveBy(1); }
        public TreeListNode MovePrev() { return MoveBy(-1); }
        public TreeListNode MovePrevVisible() { return MoveBy(-1); }
        public TreeListNode MoveNextVisible() { return MoveBy(1); }
        TreeListNode MoveBy(int d)
        {
            var vis = VisibleNodes().ToList();
            int i = focused == null ? -1 : vis.IndexOf(focused);
            int j = i + d;
            if (j >= 0 && j < vis.Count) FocusedNode = vis[j];
            return focused;
        }

        /// <summary>Nodes in display order whose parents are all expanded.</summary>
        public IEnumerable<TreeListNode> VisibleNodes()
        {
            var stack = new Stack<IEnumerator<TreeListNode>>();
            stack.Push(Nodes.Ordered().GetEnumerator());
            while (stack.Count > 0)
            {
                var e = stack.Peek();
                if (!e.MoveNext()) { stack.Pop(); continue; }
                var n = e.Current;
                if (!n.Visible) continue;
                yield return n;
                if (n.Expanded && n.Nodes.Count > 0) stack.Push(n.Nodes.Ordered().GetEnumerator());
            }
        }
        /// <summary>The visible index of the node at the top of the tree's client area; setting it scrolls.</summary>
        public int TopVisibleNodeIndex
        {
            get { var top = tv.TopNode?.Tag as TreeListNode; return top == null ? 0 : Math.Max(0, GetVisibleIndexByNode(top)); }
            set { var n = GetNodeByVisibleIndex(value); if (n?.tn != null && n.tn.TreeView != null) tv.TopNode = n.tn; }
        }
        /// <summary>The horizontal scroll offset (kept as set: the TreeView scrolls horizontally on its own).</summary>
        public int LeftCoord { get; set; }
        public TreeListNode GetNodeByVisibleIndex(int index) { return index < 0 ? null : VisibleNodes().ElementAtOrDefault(index); }
        public int GetVisibleIndexByNode(TreeListNode node) { return VisibleNodes().ToList().IndexOf(node); }

        // ---- selection -----------------------------------------------------------------------------------------
        public TreeListMultiSelection Selection { get { return new TreeListMultiSelection(this, selection.Where(n => n.TreeList == this).ToList()); } }
        internal bool IsSelected(TreeListNode n) { return selection.Contains(n); }
        internal void SetSelected(TreeListNode n, bool value)
        {
            bool changed = value ? selection.Add(n) : selection.Remove(n);
            if (changed) { tv.Invalidate(); SelectionChanged?.Invoke(this, EventArgs.Empty); }
        }
        public void SelectAll() { foreach (var n in AllNodes()) selection.Add(n); tv.Invalidate(); SelectionChanged?.Invoke(this, EventArgs.Empty); }
        public void ClearSelection() { selection.Clear(); tv.Invalidate(); SelectionChanged?.Invoke(this, EventArgs.Empty); }

        // ---- finding -------------------------------------------------------------------------------------------
        public IEnumerable<TreeListNode> AllNodes()
        {
            var stack = new Stack<TreeListNode>(Nodes.Reverse());
            while (stack.Count > 0)
            {
                var n = stack.Pop();
                yield return n;
                for (int i = n.Nodes.Count - 1; i >= 0; i--) stack.Push(n.Nodes[i]);
            }
        }

        internal static bool ValuesEqual(object a, object b)
        {
            if (Equals(a, b)) return true;
            if (a == null || b == null || a is DBNull || b is DBNull) return false;
            return a.ToString() == b.ToString();
        }

        public TreeListNode FindNodeByFieldValue(string fieldName, object cellValue)
        {
            TreeListColumn c = Columns.ColumnByFieldName(fieldName) ?? Columns.ColumnByName(fieldName);
            foreach (var n in AllNodes())
            {
                object v = c != null ? n.GetValue(c) : n.dataRow != null && n.dataRow.Table.Columns.Contains(fieldName) ? n.dataRow[fieldName] : null;
                if (ValuesEqual(v, cellValue)) return n;
            }
            return null;
        }
        public TreeListNode FindNodeByKeyID(object keyID)
        {
            foreach (var n in AllNodes())
            {
                if (n.dataRow != null && n.dataRow.Table.Columns.Contains(KeyFieldName)) { if (ValuesEqual(n.dataRow[KeyFieldName], keyID)) return n; }
                else if (ValuesEqual(n.Id, keyID)) return n;
            }
            return null;
        }
        internal readonly Dictionary<int, TreeListNode> byId = new Dictionary<int, TreeListNode>();
        public TreeListNode FindNodeByID(int nodeID)
        {
            TreeListNode n;
            if (nodeID < 0 || !byId.TryGetValue(nodeID, out n)) return null;
            for (var x = n; x != null; x = x.ParentNode) if (x.owner == null) { byId.Remove(nodeID); return null; }
            return n;
        }
        public TreeListNode FindNode(Predicate<TreeListNode> match) { return AllNodes().FirstOrDefault(n => match(n)); }
        public TreeListNode GetNodeAt(Point pt) { return CalcHitInfo(pt).Node; }
        public TreeListNode GetNodeAt(int x, int y) { return GetNodeAt(new Point(x, y)); }
        public DataRow GetDataRecordByNode(TreeListNode node) { return node?.dataRow; }
        public int GetNodeIndex(TreeListNode node) { return node?.owner == null ? -1 : node.owner.IndexOf(node); }

        // ---- expanding -----------------------------------------------------------------------------------------
        public void ExpandAll() { tv.BeginUpdate(); try { foreach (var n in AllNodes().ToList()) n.Expanded = true; } finally { tv.EndUpdate(); } }
        public void CollapseAll() { tv.BeginUpdate(); try { foreach (var n in AllNodes().ToList()) n.Expanded = false; } finally { tv.EndUpdate(); } }
        internal bool RaiseBeforeExpand(TreeListNode n) { var e = new BeforeExpandEventArgs(n); BeforeExpand?.Invoke(this, e); return e.CanExpand; }
        internal bool RaiseBeforeCollapse(TreeListNode n) { var e = new BeforeCollapseEventArgs(n); BeforeCollapse?.Invoke(this, e); return e.CanCollapse; }
        internal void RaiseAfterExpand(TreeListNode n) { AfterExpand?.Invoke(this, new NodeEventArgs(n)); }
        internal void RaiseAfterCollapse(TreeListNode n) { AfterCollapse?.Invoke(this, new NodeEventArgs(n)); }
        internal bool RaiseBeforeCheck(TreeListNode n, CheckState prev, CheckState state) { var e = new CheckNodeEventArgs(n, prev, state); BeforeCheckNode?.Invoke(this, e); return e.CanCheck; }
        internal void RaiseAfterCheck(TreeListNode n) { AfterCheckNode?.Invoke(this, new NodeEventArgs(n)); }

        // ---- values --------------------------------------------------------------------------------------------
        internal void RaiseCellValueChanging(TreeListNode n, TreeListColumn c, object v) { CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(c, n, v)); }
        internal void RaiseCellValueChanged(TreeListNode n, TreeListColumn c, object v) { CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(c, n, v)); NodeChanged?.Invoke(this, new NodeEventArgs(n)); }
        internal TreeListColumn DisplayColumn
        {
            get
            {
                TreeListColumn best = null;
                foreach (TreeListColumn c in Columns) if (c.VisibleIndex >= 0 && (best == null || c.VisibleIndex < best.VisibleIndex)) best = c;
                return best ?? (Columns.Count > 0 ? Columns[0] : null);
            }
        }
        internal void RefreshTexts() { foreach (var n in AllNodes()) n.SyncText(); }
        /// <summary>
        /// Only the first column in Columns with a sort order takes part. Unless CompareNodeValues
        /// settles the order, the values are compared as text ignoring case, so 10 sorts before 9.
        /// DevExpress sorts by every sorted column in turn and compares numbers by value.
        /// </summary>
        internal int CompareNodes(TreeListNode a, TreeListNode b)
        {
            TreeListColumn c = Columns.FirstOrDefault(x => x.SortOrder != ColumnSortOrder.None);
            if (c == null) return a.Index.CompareTo(b.Index);
            object v1 = a.GetValue(c), v2 = b.GetValue(c);
            var e = new CompareNodeValuesEventArgs(a, b, v1, v2, c, c.SortOrder);
            if (CompareNodeValues != null) { CompareNodeValues(this, e); if (e.Result != 0 || e.Handled) return c.SortOrder == ColumnSortOrder.Descending ? -e.Result : e.Result; }
            int r = string.Compare(Convert.ToString(v1), Convert.ToString(v2), StringComparison.CurrentCultureIgnoreCase);
            return c.SortOrder == ColumnSortOrder.Descending ? -r : r;
        }
        internal void SortChanged()
        {
            bool sorted = Columns.Any(x => x.SortOrder != ColumnSortOrder.None);
            tv.TreeViewNodeSorter = sorted ? new NodeSorter(this) : null;
            if (sorted) tv.Sort();
        }
        class NodeSorter : IComparer
        {
            readonly TreeList t;
            public NodeSorter(TreeList t) { this.t = t; }
            public int Compare(object x, object y) { return t.CompareNodes((TreeListNode)((TreeNode)x).Tag, (TreeListNode)((TreeNode)y).Tag); }
        }
        internal bool RaiseCustomDraw(CustomDrawNodeCellEventArgs e) { if (customDrawNodeCell == null) return false; customDrawNodeCell(this, e); return e.Handled; }
        internal bool HasCustomDraw { get { return customDrawNodeCell != null || nodeCellStyle != null; } }
        internal void RaiseNodeCellStyle(GetCustomNodeCellStyleEventArgs e) { nodeCellStyle?.Invoke(this, e); }

        public void BestFitColumns() { foreach (TreeListColumn c in Columns) if (!BestFitVisibleOnly || c.Visible) c.BestFit(); }
        /// <summary>
        /// CloseEditor and PostEditor do nothing here, so an open label edit stays open and its
        /// text is not saved by them. In DevExpress they save the active editor's value, and
        /// CloseEditor also closes the editor.
        /// </summary>
        public void CloseEditor() { }
        public void PostEditor() { }
        /// <summary>Starts editing the focused node's text (the first visible column) in place.</summary>
        public void ShowEditor()
        {
            TreeListColumn c = DisplayColumn;
            if (focused?.tn == null || c == null || !OptionsBehavior.Editable || !c.OptionsColumn.AllowEdit || c.OptionsColumn.ReadOnly) return;
            var e = new CancelEventArgs();
            ShowingEditor?.Invoke(this, e);
            if (e.Cancel) return;
            tv.LabelEdit = true;
            focused.tn.BeginEdit();
            ShownEditor?.Invoke(this, EventArgs.Empty);
        }
        internal void EndLabelEdit(TreeListNode n, string label)
        {
            tv.LabelEdit = false;
            TreeListColumn c = DisplayColumn;
            if (label != null && n != null && c != null)
            {
                RaiseCellValueChanging(n, c, label);
                n.SetValue(c, label);
                RaiseCellValueChanged(n, c, label);
            }
            HiddenEditor?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>
        /// Does nothing here, so an open label edit is not closed. In DevExpress, HideEditor closes
        /// the editor and drops its changes.
        /// </summary>
        public void HideEditor() { }

        // ---- hit test ------------------------------------------------------------------------------------------
        public TreeListHitInfo CalcHitInfo(Point pt)
        {
            var hi = new TreeListHitInfo { MousePoint = pt };
            Point p = tv.PointToClient(PointToScreen(pt));
            if (!tv.ClientRectangle.Contains(p)) return hi;
            var t = tv.HitTest(p);
            hi.Node = t.Node?.Tag as TreeListNode;
            // The column reported is always DisplayColumn, the first visible column, since the
            // TreeView shows only that column's value. DevExpress reports the column whose cell is
            // under the point.
            hi.Column = hi.Node != null ? DisplayColumn : null;
            switch (t.Location)
            {
                case TreeViewHitTestLocations.Label: hi.HitInfoType = HitInfoType.Cell; break;
                case TreeViewHitTestLocations.Image: hi.HitInfoType = UsesSelectImages ? HitInfoType.SelectImage : HitInfoType.StateImage; break;
                case TreeViewHitTestLocations.StateImage: hi.HitInfoType = tv.CheckBoxes ? HitInfoType.NodeCheckBox : HitInfoType.StateImage; break;
                case TreeViewHitTestLocations.PlusMinus: hi.HitInfoType = HitInfoType.Button; break;
                case TreeViewHitTestLocations.Indent: hi.HitInfoType = HitInfoType.RowIndent; break;
                case TreeViewHitTestLocations.RightOfLabel: hi.HitInfoType = HitInfoType.Row; break;
                default: hi.HitInfoType = hi.Node != null ? HitInfoType.Row : HitInfoType.Empty; break;
            }
            return hi;
        }

        // ---- control plumbing ----------------------------------------------------------------------------------
        public override bool AllowDrop { get { return base.AllowDrop; } set { base.AllowDrop = value; tv.AllowDrop = value; } }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); tv.Font = Font; }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); tv.Enabled = Enabled; }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); if (!tv.Focused) tv.Focus(); }
        public new bool Focused { get { return base.Focused || tv.Focused; } }
        internal void ForwardMouseDown(MouseEventArgs e) { OnMouseDown(e); }
        internal void ForwardMouseUp(MouseEventArgs e) { OnMouseUp(e); }
        internal void ForwardMouseMove(MouseEventArgs e) { OnMouseMove(e); }
        internal void ForwardMouseClick(MouseEventArgs e) { OnMouseClick(e); }
        internal void ForwardMouseDoubleClick(MouseEventArgs e) { OnMouseDoubleClick(e); }
        internal void ForwardClick(EventArgs e) { OnClick(e); }
        internal void ForwardDoubleClick(EventArgs e) { OnDoubleClick(e); }
        internal void ForwardKeyDown(KeyEventArgs e) { OnKeyDown(e); }
        internal void ForwardKeyUp(KeyEventArgs e) { OnKeyUp(e); }
        internal void ForwardKeyPress(KeyPressEventArgs e) { OnKeyPress(e); }
        internal void ForwardDragEnter(DragEventArgs e) { OnDragEnter(e); }
        internal void ForwardDragOver(DragEventArgs e) { OnDragOver(e); }
        internal void ForwardDragDrop(DragEventArgs e) { OnDragDrop(e); }
        internal void ForwardDragLeave(EventArgs e) { OnDragLeave(e); }
        internal void ForwardGiveFeedback(GiveFeedbackEventArgs e) { OnGiveFeedback(e); }
        internal void ForwardEnter(EventArgs e) { OnGotFocus(e); }
        internal void ForwardLeave(EventArgs e) { OnLostFocus(e); }
        internal void ForwardMouseWheel(MouseEventArgs e) { OnMouseWheel(e); }
        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); }
    }

    /// <summary>The TreeView showing a TreeList's nodes.</summary>
    internal class TreeListDisplay : TreeView
    {
        readonly TreeList owner;
        public TreeListDisplay(TreeList owner)
        {
            this.owner = owner;
            FullRowSelect = false;
            ShowLines = true;
            ShowRootLines = true;
            ShowPlusMinus = true;
        }

        TreeListNode Node(TreeNode tn) { return tn?.Tag as TreeListNode; }

        protected override void OnBeforeSelect(TreeViewCancelEventArgs e)
        {
            base.OnBeforeSelect(e);
            if (owner.syncing > 0) return;
            var n = Node(e.Node);
            var be = new BeforeFocusNodeEventArgs(n, owner.FocusedNode);
            owner.syncing++;
            try { owner.RaiseBeforeFocus(be); } finally { owner.syncing--; }
            if (!be.CanFocus) e.Cancel = true;
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            if (owner.syncing > 0) return;
            owner.FocusFromDisplay(Node(e.Node));
        }

        protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
        {
            base.OnBeforeExpand(e);
            var n = Node(e.Node);
            if (n == null || owner.syncing > 0) return;
            if (!owner.RaiseBeforeExpand(n)) { e.Cancel = true; return; }
            if (n.Nodes.Count > 0) n.RemoveDummy();
            n.expanded = true;
        }
        protected override void OnAfterExpand(TreeViewEventArgs e)
        {
            base.OnAfterExpand(e);
            var n = Node(e.Node);
            if (n != null) { n.expanded = true; if (owner.syncing == 0) owner.RaiseAfterExpand(n); }
        }
        protected override void OnBeforeCollapse(TreeViewCancelEventArgs e)
        {
            base.OnBeforeCollapse(e);
            var n = Node(e.Node);
            if (n == null || owner.syncing > 0) return;
            if (!owner.RaiseBeforeCollapse(n)) e.Cancel = true;
        }
        protected override void OnAfterCollapse(TreeViewEventArgs e)
        {
            base.OnAfterCollapse(e);
            var n = Node(e.Node);
            if (n != null) { n.expanded = false; if (owner.syncing == 0) owner.RaiseAfterCollapse(n); }
        }
        protected override void OnBeforeCheck(TreeViewCancelEventArgs e)
        {
            base.OnBeforeCheck(e);
            var n = Node(e.Node);
            if (n == null || owner.syncing > 0) return;
            var prev = n.CheckState;
            if (!owner.RaiseBeforeCheck(n, prev, prev == CheckState.Checked ? CheckState.Unchecked : CheckState.Checked)) e.Cancel = true;
        }
        protected override void OnAfterCheck(TreeViewEventArgs e)
        {
            base.OnAfterCheck(e);
            var n = Node(e.Node);
            if (n == null || owner.syncing > 0) return;
            n.checkState = e.Node.Checked ? CheckState.Checked : CheckState.Unchecked;
            owner.RaiseAfterCheck(n);
        }
        protected override void OnAfterLabelEdit(NodeLabelEditEventArgs e)
        {
            base.OnAfterLabelEdit(e);
            var n = Node(e.Node);
            owner.EndLabelEdit(n, e.Label);
            if (e.Label != null && n != null) { e.CancelEdit = true; n.SyncText(); }
        }
        protected override void OnItemDrag(ItemDragEventArgs e)
        {
            base.OnItemDrag(e);
            var n = Node(e.Item as TreeNode);
            if (n != null && owner.OptionsBehavior.DragNodes) DoDragDrop(n, DragDropEffects.Move | DragDropEffects.Copy);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            // A press of either button on a node (not on its expand button) focuses it before the tree's mouse and click
            // events, as in a DevExpress tree.
            if (e.Button == MouseButtons.Right || e.Button == MouseButtons.Left)
            {
                var t = HitTest(e.Location);
                if (t.Node != null && t.Location != TreeViewHitTestLocations.PlusMinus && SelectedNode != t.Node) SelectedNode = t.Node;
            }
            base.OnMouseDown(e); owner.ForwardMouseDown(Translate(e));
        }
        MouseEventArgs Translate(MouseEventArgs e) { Point p = owner.PointToClient(PointToScreen(e.Location)); return new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta); }
        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); owner.ForwardMouseUp(Translate(e)); }
        protected override void OnMouseMove(MouseEventArgs e) { base.OnMouseMove(e); owner.ForwardMouseMove(Translate(e)); }
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); owner.ForwardMouseWheel(Translate(e)); }
        protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e) { base.OnNodeMouseClick(e); }
        protected override void OnClick(EventArgs e) { base.OnClick(e); owner.ForwardClick(e); }
        protected override void OnDoubleClick(EventArgs e) { base.OnDoubleClick(e); owner.ForwardDoubleClick(e); }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            owner.ForwardKeyDown(e);
            // Enter opens the focused node's editor in an editable tree.
            if (e.KeyData == Keys.Enter && owner.OptionsBehavior.Editable && !e.Handled) owner.ShowEditor();
        }
        protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); owner.ForwardKeyUp(e); }
        protected override void OnKeyPress(KeyPressEventArgs e) { base.OnKeyPress(e); owner.ForwardKeyPress(e); }
        protected override void OnDragEnter(DragEventArgs e) { base.OnDragEnter(e); owner.ForwardDragEnter(e); }
        protected override void OnDragOver(DragEventArgs e) { base.OnDragOver(e); owner.ForwardDragOver(e); }
        protected override void OnDragDrop(DragEventArgs e) { base.OnDragDrop(e); owner.ForwardDragDrop(e); }
        protected override void OnDragLeave(EventArgs e) { base.OnDragLeave(e); owner.ForwardDragLeave(e); }
        protected override void OnGiveFeedback(GiveFeedbackEventArgs e) { base.OnGiveFeedback(e); owner.ForwardGiveFeedback(e); }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); }
        protected override void OnDrawNode(DrawTreeNodeEventArgs e)
        {
            var n = Node(e.Node);
            if (n == null || !owner.HasCustomDraw) { e.DrawDefault = true; base.OnDrawNode(e); return; }
            var a = new AppearanceObject();
            a.Assign(owner.Appearance.Row);
            if (!a.HasFont) a.Font = Font;
            bool sel = (e.State & TreeNodeStates.Selected) != 0;
            if (sel) { a.BackColor = SystemColors.Highlight; a.ForeColor = SystemColors.HighlightText; }
            TreeListColumn c = owner.DisplayColumn;
            owner.RaiseNodeCellStyle(new GetCustomNodeCellStyleEventArgs(n, c, a));
            var args = new CustomDrawNodeCellEventArgs(new DevExpress.Utils.Drawing.GraphicsCache(e.Graphics), e.Bounds, a, n, c, e.Node.Text);
            if (owner.RaiseCustomDraw(args)) return;
            if (!a.BackColor.IsEmpty) using (var b = new SolidBrush(a.BackColor)) e.Graphics.FillRectangle(b, e.Bounds);
            TextRenderer.DrawText(e.Graphics, args.CellText, a.Font, e.Bounds, a.ForeColor.IsEmpty ? ForeColor : a.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
        }
    }
}
