// Stand-in for DevExpress WinForms (DevExpress.XtraTreeList.Nodes: TreeListNode, TreeListNodes), written from the
// suite's callers. A node holds one value per column (or reads them from its bound DataRow), its images, check
// state, expansion and tag; it keeps its TreeView node up to date.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Columns;

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNode
    {
        readonly TreeList tree;
        internal TreeListNodes owner;
        internal object[] values = new object[0];
        internal DataRow dataRow;
        internal int imageIndex = -1, selectImageIndex = -1, stateImageIndex = -1;
        internal CheckState checkState;
        internal bool expanded, hasChildren, visible = true;
        /// <summary>
        /// Each node is mirrored by this WinForms TreeNode, which stays null until CreateTreeNode
        /// runs; the real DevExpress TreeList draws its own nodes and has no
        /// System.Windows.Forms.TreeView behind them.
        /// </summary>
        internal TreeNode tn;

        protected internal TreeListNode(int id, TreeList tree)
        {
            Id = id;
            this.tree = tree;
            Nodes = new TreeListNodes(tree, this);
        }

        public int Id { get; private set; }
        public TreeList TreeList { get { return tree; } }
        public TreeListNodes Nodes { get; private set; }
        public TreeListNodes Owner { get { return owner; } }
        public object Tag { get; set; }
        public TreeListNode ParentNode { get { return owner?.ParentNode; } }
        public int Level { get { int l = 0; for (var p = ParentNode; p != null; p = p.ParentNode) l++; return l; } }
        public TreeListNode RootNode { get { var n = this; while (n.ParentNode != null) n = n.ParentNode; return n; } }
        public int Index { get { return owner == null ? -1 : owner.IndexOf(this); } }
        public TreeListNode FirstNode { get { return Nodes.FirstNode; } }
        public TreeListNode LastNode { get { return Nodes.LastNode; } }
        public TreeListNode NextNode { get { int i = Index; return i >= 0 && i + 1 < owner.Count ? owner[i + 1] : null; } }
        public TreeListNode PrevNode { get { int i = Index; return i > 0 ? owner[i - 1] : null; } }
        public TreeListNode NextVisibleNode { get { var v = tree.VisibleNodes().ToList(); int i = v.IndexOf(this); return i >= 0 && i + 1 < v.Count ? v[i + 1] : null; } }
        public TreeListNode PrevVisibleNode { get { var v = tree.VisibleNodes().ToList(); int i = v.IndexOf(this); return i > 0 ? v[i - 1] : null; } }
        public bool Focused { get { return tree.FocusedNode == this; } }
        public bool Selected { get { return tree.IsSelected(this); } set { tree.SetSelected(this, value); } }
        public bool IsVisible { get { return visible; } }

        internal bool IsDescendantOf(TreeListNode n) { for (var p = ParentNode; p != null; p = p.ParentNode) if (p == n) return true; return false; }

        // ---- values --------------------------------------------------------------------------------------------
        public object this[object columnID] { get { return GetValue(columnID); } set { SetValue(columnID, value); } }

        TreeListColumn ColumnOf(object columnID)
        {
            if (columnID is TreeListColumn c) return c;
            if (columnID is string s) return tree.Columns.ColumnByFieldName(s) ?? tree.Columns.ColumnByName(s);
            if (columnID is int i) return tree.Columns[i];
            return null;
        }

        public object GetValue(object columnID)
        {
            TreeListColumn c = ColumnOf(columnID);
            if (dataRow != null)
            {
                string f = c != null ? c.FieldName : columnID as string;
                if (f != null && dataRow.RowState != DataRowState.Deleted && dataRow.Table.Columns.Contains(f)) return dataRow[f];
                return null;
            }
            int idx = c != null ? c.AbsoluteIndex : columnID is int i ? i : -1;
            return idx >= 0 && idx < values.Length ? values[idx] : null;
        }

        public void SetValue(object columnID, object value)
        {
            TreeListColumn c = ColumnOf(columnID);
            if (dataRow != null)
            {
                string f = c != null ? c.FieldName : columnID as string;
                if (f != null && dataRow.Table.Columns.Contains(f)) dataRow[f] = value ?? DBNull.Value;
            }
            else
            {
                int idx = c != null ? c.AbsoluteIndex : columnID is int i ? i : -1;
                if (idx < 0) return;
                if (idx >= values.Length) Array.Resize(ref values, idx + 1);
                values[idx] = value;
            }
            SyncText();
        }

        public string GetDisplayText(object columnID)
        {
            TreeListColumn c = ColumnOf(columnID);
            object v = GetValue(columnID);
            if (v == null || v is DBNull) return "";
            if (c != null && !c.Format.IsEmpty) return c.Format.GetDisplayText(v);
            if (c?.ColumnEdit != null) try { return c.ColumnEdit.GetDisplayText(v); } catch (Exception) { }
            return Convert.ToString(v);
        }

        // ---- state ---------------------------------------------------------------------------------------------
        public bool HasChildren
        {
            get { return Nodes.Count > 0 || hasChildren; }
            set { hasChildren = value; SyncDummy(); }
        }

        /// <summary>
        /// Once the node is in a TreeView, the flag changes through tn.Expand or tn.Collapse rather
        /// than being stored here directly. A node with no children and no HasChildren flag only
        /// records true, because its TreeNode has nothing to expand.
        /// </summary>
        public bool Expanded
        {
            get { return expanded; }
            set
            {
                if (tn == null || tn.TreeView == null) { expanded = value; return; }
                if (value == tn.IsExpanded) { expanded = value; return; }
                if (value) { if (Nodes.Count == 0 && !hasChildren) { expanded = true; return; } tn.Expand(); }
                else tn.Collapse();
            }
        }
        public void ExpandAll() { Expanded = true; foreach (TreeListNode n in Nodes.ToList()) n.ExpandAll(); }
        public void CollapseAll() { foreach (TreeListNode n in Nodes) n.CollapseAll(); Expanded = false; }

        public CheckState CheckState
        {
            get { return checkState; }
            set { checkState = value; if (tn != null) { tree.syncing++; try { tn.Checked = value == CheckState.Checked; } finally { tree.syncing--; } } }
        }
        public bool Checked { get { return checkState == CheckState.Checked; } set { CheckState = value ? CheckState.Checked : CheckState.Unchecked; } }

        public int ImageIndex { get { return imageIndex; } set { imageIndex = value; SyncImages(); } }
        public int SelectImageIndex { get { return selectImageIndex; } set { selectImageIndex = value; SyncImages(); } }
        public int StateImageIndex { get { return stateImageIndex; } set { stateImageIndex = value; SyncImages(); } }

        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible == value) return;
                visible = value;
                if (tn == null) return;
                TreeNodeCollection coll = ParentNode == null ? tree.tv.Nodes : ParentNode.tn?.Nodes;
                if (coll == null) return;
                tree.syncing++;
                try
                {
                    if (!value) { if (tn.TreeView != null) tn.Remove(); }
                    else if (tn.TreeView == null)
                    {
                        int pos = 0;
                        for (var p = PrevNode; p != null; p = p.PrevNode) if (p.visible) pos++;
                        coll.Insert(Math.Min(pos, coll.Count), tn);
                    }
                }
                finally { tree.syncing--; }
            }
        }

        internal void MakeVisible() { if (tn != null && tn.TreeView != null) tn.EnsureVisible(); }

        // ---- TreeView sync -------------------------------------------------------------------------------------
        internal TreeNode CreateTreeNode()
        {
            tn = new TreeNode { Tag = this };
            SyncText();
            SyncImages();
            return tn;
        }

        internal void ApplyState()
        {
            if (tn == null) return;
            tn.Checked = checkState == CheckState.Checked;
            foreach (TreeListNode c in Nodes)
            {
                if (c.tn == null) c.CreateTreeNode();
                if (c.visible && c.tn.Parent != tn) { tn.Nodes.Add(c.tn); c.ApplyState(); }
            }
            SyncDummy();
            if (expanded) tn.Expand();
        }

        internal void SyncText() { if (tn != null) { TreeListColumn c = tree.DisplayColumn; string s = c != null ? GetDisplayText(c) : values.Length > 0 ? Convert.ToString(values[0]) : ""; if (tn.Text != s) tn.Text = s; } }

        internal void SyncImages()
        {
            if (tn == null) return;
            if (tree.UsesSelectImages) { tn.ImageIndex = imageIndex; tn.SelectedImageIndex = selectImageIndex >= 0 ? selectImageIndex : imageIndex; }
            else { tn.ImageIndex = stateImageIndex; tn.SelectedImageIndex = stateImageIndex; }
        }

        /// <summary>
        /// A node with HasChildren set but no loaded children gets one placeholder TreeNode with a
        /// null Tag, so the TreeView still shows an expand button. Real nodes always carry their
        /// TreeListNode as Tag, which is how placeholders are found and removed.
        /// </summary>
        void SyncDummy()
        {
            if (tn == null) return;
            bool wantDummy = hasChildren && Nodes.Count == 0;
            bool hasDummy = tn.Nodes.Cast<TreeNode>().Any(t => t.Tag == null);
            tree.syncing++;
            try
            {
                if (wantDummy && !hasDummy) tn.Nodes.Add(new TreeNode(""));
                else if (!wantDummy && hasDummy) RemoveDummy();
            }
            finally { tree.syncing--; }
        }
        internal void RemoveDummy()
        {
            if (tn == null) return;
            foreach (var d in tn.Nodes.Cast<TreeNode>().Where(t => t.Tag == null).ToList()) d.Remove();
        }
    }

    /// <summary>The child nodes of a node (or the root nodes of a tree).</summary>
    public class TreeListNodes : IEnumerable<TreeListNode>
    {
        readonly TreeList tree;
        readonly List<TreeListNode> items = new List<TreeListNode>();
        internal TreeListNodes(TreeList tree, TreeListNode parent) { this.tree = tree; ParentNode = parent; }

        public TreeList TreeList { get { return tree; } }
        public TreeListNode ParentNode { get; private set; }
        public int Count { get { return items.Count; } }
        public TreeListNode this[int index] { get { return index >= 0 && index < items.Count ? items[index] : null; } }
        public TreeListNode FirstNode { get { return items.Count > 0 ? items[0] : null; } }
        public TreeListNode LastNode { get { return items.Count > 0 ? items[items.Count - 1] : null; } }
        public int IndexOf(TreeListNode node) { return items.IndexOf(node); }
        public bool Contains(TreeListNode node) { return items.Contains(node); }
        public TreeListNode Add(object nodeData) { return tree.AppendNode(nodeData, ParentNode); }
        public void Remove(TreeListNode node) { tree.DeleteNode(node); }
        public void Clear()
        {
            tree.syncing++;
            try
            {
                foreach (var n in items.ToList()) RemoveNode(n);
                if (ParentNode == null) tree.tv.Nodes.Clear();
            }
            finally { tree.syncing--; }
        }

        internal void AddNode(TreeListNode n)
        {
            n.owner = this;
            items.Add(n);
            tree.byId[n.Id] = n;
            if (ParentNode == null || ParentNode.tn != null) tree.NodeAdded(n);
        }
        internal void RemoveNode(TreeListNode n)
        {
            tree.syncing++;
            try { if (n.tn != null && n.tn.TreeView != null) n.tn.Remove(); } finally { tree.syncing--; }
            items.Remove(n);
            n.owner = null;
            if (ParentNode != null && items.Count == 0) ParentNode.hasChildren = false;
        }

        internal IEnumerable<TreeListNode> Ordered()
        {
            if (tree.tv.TreeViewNodeSorter == null) return items;
            var l = items.ToList();
            l.Sort(tree.CompareNodes);
            return l;
        }

        public IEnumerator<TreeListNode> GetEnumerator() { return items.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}

namespace DevExpress.XtraTreeList.Nodes.Operations
{
    /// <summary>An operation run on every node by TreeList.NodesIterator.</summary>
    public abstract class TreeListOperation
    {
        public abstract void Execute(TreeListNode node);
        public virtual bool NeedsVisitChildren(TreeListNode node) { return true; }
        public virtual bool CanContinueIteration(TreeListNode node) { return true; }
    }
}
