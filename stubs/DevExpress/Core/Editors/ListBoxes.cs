// Stand-in for DevExpress WinForms (BaseListBoxControl, ListBoxControl, ImageListBoxControl, CheckedListBoxControl),
// written from the suite's callers. Each hosts a WinForms ListBox / CheckedListBox; items come from Items or a DataSource.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    public class BaseListBoxControl : BaseControl
    {
        readonly ListBox list;
        readonly AppearanceObject appearance = new AppearanceObject();
        object dataSource;
        string displayMember = "", valueMember = "";
        BorderStyles borderStyle;
        bool rebuilding;

        protected BaseListBoxControl(ListBox inner)
        {
            list = inner;
            list.Dock = DockStyle.Fill;
            list.IntegralHeight = false;
            list.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            Controls.Add(list);
            Items = CreateItems();
            Items.CollectionChanged += (s, e) => RebuildItems();
            appearance.Changed += (s, e) => AppearanceApplyTo();
            list.SelectedIndexChanged += (s, e) => { if (!rebuilding) OnSelectedIndexChanged(); };
            list.KeyDown += (s, e) => OnKeyDown(e);
            list.KeyUp += (s, e) => OnKeyUp(e);
            list.KeyPress += (s, e) => OnKeyPress(e);
            list.MouseDown += (s, e) => OnMouseDown(e);
            list.MouseUp += (s, e) => OnMouseUp(e);
            list.MouseMove += (s, e) => OnMouseMove(e);
            list.Click += (s, e) => OnClick(e);
            list.DoubleClick += (s, e) => OnDoubleClick(e);
            list.GotFocus += (s, e) => OnGotFocus(e);
            list.LostFocus += (s, e) => OnLostFocus(e);
            list.DragEnter += (s, e) => OnDragEnter(e);
            list.DragOver += (s, e) => OnDragOver(e);
            list.DragDrop += (s, e) => OnDragDrop(e);
            Size = new Size(120, 95);
        }
        protected virtual ListBoxItemCollection CreateItems() { return new ListBoxItemCollection(); }
        protected ListBox InnerList { get { return list; } }
        protected bool Rebuilding { get { return rebuilding; } }
        public ListBoxItemCollection Items { get; private set; }
        public AppearanceObject Appearance { get { return appearance; } }
        void AppearanceApplyTo()
        {
            if (appearance.Options.UseBackColor && !appearance.BackColor.IsEmpty) AppearanceApply.SetBackColor(list, appearance.BackColor);
            if (appearance.Options.UseForeColor && !appearance.ForeColor.IsEmpty) list.ForeColor = appearance.ForeColor;
            if (appearance.Options.UseFont && appearance.HasFont) list.Font = appearance.Font;
        }
        /// <summary>
        /// Every value except NoBorder gives the same single line here, whereas DevExpress draws
        /// Flat, Style3D, Office2003 and the other border styles each in its own way.
        /// </summary>
        public BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set { borderStyle = value; list.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        bool forwardingFocus;
        protected override void OnGotFocus(EventArgs e)
        {
            if (!list.Focused && list.CanFocus) { forwardingFocus = true; try { list.Focus(); } finally { forwardingFocus = false; } return; }
            base.OnGotFocus(e);
        }
        protected override void OnLostFocus(EventArgs e) { if (!forwardingFocus) base.OnLostFocus(e); }

        /// <summary>Unbound: the inner list shows Items.</summary>
        protected virtual void RebuildItems()
        {
            if (dataSource != null) return;
            rebuilding = true;
            try
            {
                int sel = list.SelectedIndex;
                list.BeginUpdate();
                list.Items.Clear();
                list.Items.AddRange(Items.ToArray());
                list.EndUpdate();
                if (sel >= 0 && sel < list.Items.Count && list.SelectionMode != SelectionMode.None) list.SelectedIndex = sel;
            }
            finally { rebuilding = false; }
        }

        /// <summary>A bound row in the inner list, shown by its DisplayMember.</summary>
        sealed class BoundRow
        {
            public BoundRow(object data, string text) { Data = data; Text = text; }
            public readonly object Data; public readonly string Text;
            public override string ToString() { return Text; }
        }
        IBindingList boundList;
        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; Bind(); }
        }
        public string DisplayMember { get { return displayMember; } set { displayMember = value ?? ""; Bind(); } }
        public string ValueMember { get { return valueMember; } set { valueMember = value ?? ""; Bind(); } }
        static IList RowsOf(object ds)
        {
            var src = ds as IListSource; if (src != null) ds = src.GetList();
            var dset = ds as DataSet; if (dset != null) ds = dset.Tables.Count > 0 ? dset.Tables[0].DefaultView : null;
            return ds as IList ?? new object[0];
        }
        static object MemberOf(object row, string member)
        {
            if (row == null) return null;
            var drv = row as DataRowView;
            if (string.IsNullOrEmpty(member)) return drv != null ? drv[0] : row;
            if (drv != null) return drv.Row.Table.Columns.Contains(member) ? drv[member] : null;
            var p = TypeDescriptor.GetProperties(row)[member];
            return p == null ? row : p.GetValue(row);
        }
        /// <summary>Bound: the inner list shows the data source rows (followed as they change).</summary>
        protected virtual void Bind()
        {
            if (boundList != null) { boundList.ListChanged -= OnBoundListChanged; boundList = null; }
            if (dataSource == null) { RebuildItems(); return; }
            var rows = RowsOf(dataSource);
            boundList = rows as IBindingList;
            if (boundList != null) boundList.ListChanged += OnBoundListChanged;
            FillBound(rows);
            OnSelectedIndexChanged();
        }
        void OnBoundListChanged(object sender, ListChangedEventArgs e) { FillBound(RowsOf(dataSource)); }
        void FillBound(IList rows)
        {
            rebuilding = true;
            try
            {
                int sel = list.SelectedIndex;
                list.BeginUpdate();
                list.Items.Clear();
                foreach (var r in rows) list.Items.Add(new BoundRow(r, Convert.ToString(MemberOf(r, displayMember))));
                list.EndUpdate();
                if (sel >= 0 && sel < list.Items.Count && list.SelectionMode != SelectionMode.None) list.SelectedIndex = sel;
            }
            finally { rebuilding = false; }
        }
        static object Unwrap(object item) { var b = item as BoundRow; return b != null ? b.Data : item; }

        public int ItemCount { get { return list.Items.Count; } }
        public virtual object GetItem(int index) { return index >= 0 && index < list.Items.Count ? Unwrap(list.Items[index]) : null; }
        /// <summary>The value of an item: ValueMember of a bound row, Value of a ListBoxItem, else the item.</summary>
        public object GetItemValue(int index)
        {
            var item = GetItem(index);
            if (item == null) return null;
            if (dataSource != null) return string.IsNullOrEmpty(valueMember) ? GetItemText(index) : MemberOf(item, valueMember);
            var li = item as ListBoxItem; if (li != null) return li.Value;
            var ci = item as CheckedListBoxItem; if (ci != null) return ci.Value;
            return item;
        }
        public string GetItemText(int index) { return index >= 0 && index < list.Items.Count ? Convert.ToString(list.Items[index]) : ""; }
        /// <summary>Sets the value of an unbound item.</summary>
        public void SetItemValue(object value, int index)
        {
            if (dataSource != null || index < 0 || index >= Items.Count) return;
            var li = Items[index] as ListBoxItem;
            if (li != null) li.Value = value; else Items[index] = value;
        }
        public int FindString(string s) { return list.FindString(s); }
        public int FindString(string s, int startIndex) { return list.FindString(s, startIndex); }
        public int FindStringExact(string s) { return list.FindStringExact(s); }
        public int IndexFromPoint(Point p) { int i = list.IndexFromPoint(list.PointToClient(PointToScreen(p))); return i == ListBox.NoMatches ? -1 : i; }
        public Rectangle GetItemRectangle(int index) { return list.GetItemRectangle(index); }
        public void SetSelected(int index, bool value) { list.SetSelected(index, value); }
        public bool GetSelected(int index) { return list.GetSelected(index); }
        public void ClearSelected() { list.ClearSelected(); }
        public void SelectAll() { for (int i = 0; i < list.Items.Count; i++) list.SetSelected(i, true); }
        public void UnSelectAll() { list.ClearSelected(); }
        public new void Refresh() { list.Refresh(); base.Refresh(); }
        public void BeginUpdate() { list.BeginUpdate(); }
        public void EndUpdate() { list.EndUpdate(); }
        public int TopIndex { get { return list.TopIndex; } set { list.TopIndex = value; } }

        public int SelectedIndex { get { return list.SelectedIndex; } set { list.SelectedIndex = value; } }
        public object SelectedItem
        {
            get { return Unwrap(list.SelectedItem); }
            set { for (int i = 0; i < list.Items.Count; i++) if (Equals(Unwrap(list.Items[i]), value)) { list.SelectedIndex = i; return; } list.SelectedIndex = -1; }
        }
        public object SelectedValue
        {
            get { return list.SelectedIndex < 0 ? null : GetItemValue(list.SelectedIndex); }
            set { for (int i = 0; i < list.Items.Count; i++) if (Equals(GetItemValue(i), value) || Convert.ToString(GetItemValue(i)) == Convert.ToString(value)) { list.SelectedIndex = i; return; } list.SelectedIndex = -1; }
        }
        public SelectedIndexCollection SelectedIndices { get { return new SelectedIndexCollection(list); } }
        public SelectedItemCollection SelectedItems { get { return new SelectedItemCollection(list); } }
        public SelectionMode SelectionMode { get { return list.SelectionMode; } set { list.SelectionMode = value; } }
        public int ItemHeight { get { return list.ItemHeight; } set { if (value > 0) list.ItemHeight = value; } }
        public bool MultiColumn { get { return list.MultiColumn; } set { list.MultiColumn = value; } }
        public int ColumnWidth { get { return list.ColumnWidth; } set { list.ColumnWidth = value; } }
        /// <summary>
        /// HotTrackItems is only stored: no item is highlighted under the mouse, whereas DevExpress
        /// highlights the hovered item when it is true.
        /// </summary>
        public bool HotTrackItems { get; set; }
        public bool HorizontalScrollbar { get { return list.HorizontalScrollbar; } set { list.HorizontalScrollbar = value; } }
        SortOrder sortOrder;
        public SortOrder SortOrder { get { return sortOrder; } set { sortOrder = value; if (dataSource == null) list.Sorted = value != SortOrder.None; } }
        public override ContextMenuStrip ContextMenuStrip { get { return base.ContextMenuStrip; } set { base.ContextMenuStrip = value; list.ContextMenuStrip = value; } }

        protected virtual void OnSelectedIndexChanged()
        {
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            SelectedValueChanged?.Invoke(this, EventArgs.Empty);
        }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;

        /// <summary>Indexes of the selected items.</summary>
        public class SelectedIndexCollection : IEnumerable
        {
            readonly ListBox list;
            internal SelectedIndexCollection(ListBox list) { this.list = list; }
            public int Count { get { return list.SelectedIndices.Count; } }
            public int this[int index] { get { return list.SelectedIndices[index]; } }
            public bool Contains(int index) { return list.SelectedIndices.Contains(index); }
            public int IndexOf(int index) { return list.SelectedIndices.IndexOf(index); }
            public IEnumerator GetEnumerator() { return list.SelectedIndices.GetEnumerator(); }
        }
        public class SelectedItemCollection : IEnumerable
        {
            readonly ListBox list;
            internal SelectedItemCollection(ListBox list) { this.list = list; }
            public int Count { get { return list.SelectedItems.Count; } }
            public object this[int index] { get { return Unwrap(list.SelectedItems[index]); } }
            public IEnumerator GetEnumerator() { foreach (var o in list.SelectedItems) yield return Unwrap(o); }
        }
    }

    public class ListBoxControl : BaseListBoxControl
    {
        public ListBoxControl() : base(new ListBox()) { }
        protected ListBoxControl(ListBox inner) : base(inner) { }
    }

    /// <summary>A list box whose items show an image from ImageList (ImageListBoxItem.ImageIndex or ImageIndexMember).</summary>
    public class ImageListBoxControl : ListBoxControl
    {
        object imageList;
        public ImageListBoxControl() : base(new ListBox { DrawMode = DrawMode.OwnerDrawFixed })
        {
            InnerList.DrawItem += DrawImageItem;
        }
        protected override ListBoxItemCollection CreateItems() { return new ImageListBoxItemCollection(); }
        public new ImageListBoxItemCollection Items { get { return (ImageListBoxItemCollection)base.Items; } }
        public object ImageList { get { return imageList; } set { imageList = value; var s = ImageCollection.GetImageListSize(value); if (s.Height > InnerList.ItemHeight) InnerList.ItemHeight = s.Height + 2; InnerList.Invalidate(); } }
        public string ImageIndexMember { get; set; }
        public new ImageListBoxItem SelectedItem { get { return base.SelectedItem as ImageListBoxItem; } set { base.SelectedItem = value; } }
        /// <summary>
        /// Bound rows give an image only as DataRowView, read from the ImageIndexMember column;
        /// DevExpress reads that member from other row types as well, which draw no image here.
        /// </summary>
        int ImageIndexOf(object item)
        {
            var ii = item as ImageListBoxItem; if (ii != null) return ii.ImageIndex;
            var drv = item as DataRowView;
            if (drv != null && !string.IsNullOrEmpty(ImageIndexMember) && drv.Row.Table.Columns.Contains(ImageIndexMember)) { try { return Convert.ToInt32(drv[ImageIndexMember]); } catch { return -1; } }
            return -1;
        }
        void DrawImageItem(object sender, DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index < 0 || e.Index >= InnerList.Items.Count) return;
            var item = GetItem(e.Index);
            int x = e.Bounds.X + 2;
            var img = ImageCollection.GetImageListImage(imageList, ImageIndexOf(item));
            if (img != null) { int s = Math.Min(e.Bounds.Height - 2, img.Height); e.Graphics.DrawImage(img, x, e.Bounds.Y + 1, s * img.Width / Math.Max(1, img.Height), s); x += s * img.Width / Math.Max(1, img.Height) + 4; }
            TextRenderer.DrawText(e.Graphics, GetItemText(e.Index), e.Font, new Rectangle(x, e.Bounds.Y, e.Bounds.Right - x, e.Bounds.Height), e.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            e.DrawFocusRectangle();
        }
    }

    /// <summary>A checked list over a CheckedListBox; bound rows or CheckedListBoxItems.</summary>
    public class BaseCheckedListBoxControl : BaseListBoxControl
    {
        bool settingCheck;
        protected BaseCheckedListBoxControl() : base(new CheckedListBox())
        {
            Box.ItemCheck += OnInnerItemCheck;
        }
        CheckedListBox Box { get { return (CheckedListBox)InnerList; } }
        protected override ListBoxItemCollection CreateItems() { return new CheckedItemsAdapter(); }
        public new CheckedListBoxItemCollection Items { get { return ((CheckedItemsAdapter)base.Items).Inner; } }

        /// <summary>Keeps Items (CheckedListBoxItemCollection) as the list's unbound items.</summary>
        sealed class CheckedItemsAdapter : ListBoxItemCollection
        {
            public readonly CheckedListBoxItemCollection Inner = new CheckedListBoxItemCollection();
            public CheckedItemsAdapter() { Inner.CollectionChanged += (s, e) => { InnerList.Clear(); foreach (var i in Inner) InnerList.Add(i); RaiseChanged(); }; }
        }
        protected override void RebuildItems()
        {
            if (DataSource != null) return;
            base.RebuildItems();
            settingCheck = true;
            try { for (int i = 0; i < Items.Count && i < Box.Items.Count; i++) Box.SetItemCheckState(i, Items[i].CheckState); }
            finally { settingCheck = false; }
        }
        void OnInnerItemCheck(object sender, System.Windows.Forms.ItemCheckEventArgs e)
        {
            if (settingCheck || Rebuilding) return;
            var ch = new ItemCheckingEventArgs(e.Index, e.NewValue, e.CurrentValue);
            ItemChecking?.Invoke(this, ch);
            if (ch.Cancel) { e.NewValue = e.CurrentValue; return; }
            e.NewValue = ch.NewValue;
            if (DataSource == null && e.Index < Items.Count) Items[e.Index].CheckState = ch.NewValue;
            int index = e.Index; var state = ch.NewValue;
            // The inner CheckedListBox raises its ItemCheck before it applies the new state, so
            // ItemCheck is queued with BeginInvoke to let handlers read the new state; unlike
            // DevExpress, which raises ItemCheck directly after the change, it therefore runs
            // later, when the message loop next turns, and runs at once only while there is no
            // handle.
            BeginInvokeOrRun(() => ItemCheck?.Invoke(this, new DevExpress.XtraEditors.Controls.ItemCheckEventArgs(index, state)));
        }
        void BeginInvokeOrRun(Action a) { if (IsHandleCreated) BeginInvoke(a); else a(); }

        public bool CheckOnClick { get { return Box.CheckOnClick; } set { Box.CheckOnClick = value; } }
        public CheckState GetItemCheckState(int index) { return Box.GetItemCheckState(index); }
        public bool GetItemChecked(int index) { return Box.GetItemChecked(index); }
        /// <summary>Sets an item's state (raises ItemCheck as a click would).</summary>
        public void SetItemCheckState(int index, CheckState state) { if (index >= 0 && index < Box.Items.Count) Box.SetItemCheckState(index, state); }
        public void SetItemChecked(int index, bool value) { SetItemCheckState(index, value ? CheckState.Checked : CheckState.Unchecked); }
        public bool GetItemEnabled(int index) { return DataSource != null || index >= Items.Count || Items[index].Enabled; }
        public void CheckAll() { for (int i = 0; i < Box.Items.Count; i++) SetItemChecked(i, true); }
        public void UnCheckAll() { for (int i = 0; i < Box.Items.Count; i++) SetItemChecked(i, false); }
        public void InvertCheckState() { for (int i = 0; i < Box.Items.Count; i++) SetItemChecked(i, !GetItemChecked(i)); }
        /// <summary>The values (ValueMember / item Value) of the checked items.</summary>
        public CheckedItemCollection CheckedItems
        {
            get { var l = new CheckedItemCollection(); foreach (int i in Box.CheckedIndices) l.Add(GetItemValue(i)); return l; }
        }
        public CheckedIndexCollection CheckedIndices
        {
            get { var l = new CheckedIndexCollection(); foreach (int i in Box.CheckedIndices) l.Add(i); return l; }
        }
        public event DevExpress.XtraEditors.Controls.ItemCheckEventHandler ItemCheck;
        public event ItemCheckingEventHandler ItemChecking;

        public class CheckedItemCollection : ArrayList { }
        public class CheckedIndexCollection : List<int> { }
    }

    public class CheckedListBoxControl : BaseCheckedListBoxControl
    {
        public CheckedListBoxControl() { }
    }
}
