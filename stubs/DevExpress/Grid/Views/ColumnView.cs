// Stand-in for DevExpress WinForms (DevExpress.XtraGrid.Views.Base: BaseView, ColumnView), written from the suite's
// callers. ColumnView holds the data model every grid view shares: the bound list (DataTable/DataView/DataSet+member
// or any IList), columns, the visible rows after filter and sort (a row handle is an index into them), the focused
// row, the selection, and the events the callers handle. Each derived view builds its own WinForms display.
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
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowFilterPanelMode { Default = 0, ShowAlways = 1, Never = 2 }
    public enum ScrollVisibility { Never = 0, Always = 1, Auto = 2 }
    public enum ShowButtonModeEnum { Default = 0, ShowAlways = 1, ShowForFocusedRow = 2, ShowForFocusedCell = 3, ShowOnlyInEditor = 4 }

    /// <summary>What every view has: its grid, name, appearance settings and the mouse/key events raised from the grid.</summary>
    public abstract class BaseView : Component, ISupportInitialize
    {
        GridControl grid;
        internal int updateCount;

        public GridControl GridControl
        {
            get { return grid; }
            set
            {
                if (grid == value) return;
                grid = value;
                if (value != null && !value.ViewCollection.Contains(this)) value.ViewCollection.Add(this);
            }
        }
        internal void SetGridControl(GridControl g) { grid = g; }

        public string Name { get; set; }
        public object Tag { get; set; }
        public string PaintStyleName { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public string ViewCaption { get; set; }
        public bool IsFocusedView { get { return grid != null && grid.MainView == this; } }
        public virtual bool IsDetailView { get { return ParentView != null; } }
        public BaseView ParentView { get; internal set; }
        /// <summary>
        /// This is always true in this stub. In DevExpress, Editable follows the view's behavior
        /// options, so a view set to read-only reports false.
        /// </summary>
        public bool Editable { get { return true; } }

        public event EventHandler Click, DoubleClick, GotFocus, LostFocus;
        public event MouseEventHandler MouseDown, MouseUp, MouseMove, MouseWheel;
        public event KeyEventHandler KeyDown, KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event EventHandler Layout, DataSourceChanged;

        internal void RaiseClick(EventArgs e) { Click?.Invoke(this, e); }
        internal void RaiseDoubleClick(EventArgs e) { DoubleClick?.Invoke(this, e); }
        internal void RaiseGotFocus(EventArgs e) { GotFocus?.Invoke(this, e); }
        internal void RaiseLostFocus(EventArgs e) { LostFocus?.Invoke(this, e); }
        internal void RaiseMouseDown(MouseEventArgs e) { MouseDown?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e)); }
        internal void RaiseMouseUp(MouseEventArgs e) { MouseUp?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e)); }
        internal void RaiseMouseMove(MouseEventArgs e) { MouseMove?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e)); }
        internal void RaiseMouseWheel(MouseEventArgs e) { MouseWheel?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e)); }
        internal void RaiseKeyDown(KeyEventArgs e) { KeyDown?.Invoke(this, e); }
        internal void RaiseKeyUp(KeyEventArgs e) { KeyUp?.Invoke(this, e); }
        internal void RaiseKeyPress(KeyPressEventArgs e) { KeyPress?.Invoke(this, e); }
        protected void RaiseDataSourceChanged() { DataSourceChanged?.Invoke(this, EventArgs.Empty); }

        public virtual void BeginUpdate() { updateCount++; }
        public virtual void EndUpdate() { if (--updateCount <= 0) { updateCount = 0; LayoutChanged(); } }
        public void BeginInit() { updateCount++; }
        public void EndInit() { if (--updateCount <= 0) { updateCount = 0; LayoutChanged(); } }
        public void BeginDataUpdate() { BeginUpdate(); }
        public void EndDataUpdate() { EndUpdate(); }
        public virtual void LayoutChanged() { if (updateCount == 0) { Layout?.Invoke(this, EventArgs.Empty); RefreshDisplay(); } }
        public virtual void Invalidate() { var d = display; if (d != null) d.Invalidate(); }
        public virtual void InvalidateRect(Rectangle r) { var d = display; if (d != null) d.Invalidate(r); }
        public virtual void Focus() { var d = display; if (d != null) d.Focus(); else if (grid != null) grid.Focus(); }
        public virtual void Refresh() { RefreshDisplay(); var d = display; if (d != null) d.Refresh(); }

        // ---- display -----------------------------------------------------------------------------------------
        internal Control display;
        internal Control GetDisplay() { if (display == null) { display = CreateDisplay(); if (grid != null && display != null) grid.HookDisplay(display, this); RefreshDisplay(); } return display; }
        /// <summary>A point in grid coordinates as a point in the display's coordinates.</summary>
        internal Point ToDisplay(Point gridPt)
        {
            if (display == null || grid == null || (display.Parent == grid && display.Location == Point.Empty)) return gridPt;
            if (display.IsHandleCreated && grid.IsHandleCreated) return display.PointToClient(grid.PointToScreen(gridPt));
            Point p = gridPt;
            for (Control c = display; c != null && c != grid; c = c.Parent) p.Offset(-c.Left, -c.Top);
            return p;
        }
        internal void EnsureDisplay() { if (grid != null && grid.MainView == this) grid.RebuildDisplay(); }
        protected abstract Control CreateDisplay();
        internal abstract void RefreshDisplay();
        internal virtual void OnDataSourceChanged() { }
        public Rectangle ViewRect { get { return display != null ? display.ClientRectangle : (grid != null ? grid.ClientRectangle : Rectangle.Empty); } }
    }

    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);
    public delegate void CustomColumnSortEventHandler(object sender, CustomColumnSortEventArgs e);
    public delegate void ColumnEventHandler(object sender, ColumnEventArgs e);
    public delegate void CustomDrawEventHandler(object sender, CustomDrawEventArgs e);

    /// <summary>Views with columns over a bound list.</summary>
    public abstract class ColumnView : BaseView
    {
        object viewDataSource;
        bool hasOwnDataSource;
        IList list;
        IBindingList bindingList;
        PropertyDescriptorCollection props;
        readonly List<object> rows = new List<object>();
        bool rowsDirty = true;
        int focusedRowHandle = GridControl.InvalidRowHandle;
        GridColumn focusedColumn;
        readonly HashSet<object> selected = new HashSet<object>();
        internal readonly List<GridColumn> visibleColumns = new List<GridColumn>();
        string activeFilterString = "";
        bool activeFilterEnabled = true;
        int selectionLock;

        protected ColumnView()
        {
            Columns = new GridColumnCollection(this);
            Appearance = new ViewAppearances();
        }

        public GridColumnCollection Columns { get; private set; }
        public ViewAppearances Appearance { get; private set; }
        public ColumnViewOptionsFilter OptionsFilter { get; } = new ColumnViewOptionsFilter();
        public ColumnViewOptionsLayout OptionsLayout { get; } = new ColumnViewOptionsLayout();
        public ColumnViewOptionsPrint OptionsPrint { get; } = new ColumnViewOptionsPrint();
        public bool SynchronizeClones { get; set; }
        public ShowButtonModeEnum ShowButtonMode { get; set; }
        public ScrollVisibility HorzScrollVisibility { get; set; }
        public ScrollVisibility VertScrollVisibility { get; set; }
        internal BaseEdit activeEditor;
        /// <summary>The in-place editor of the cell being edited (Nothing when no cell is).</summary>
        public BaseEdit ActiveEditor { get { return activeEditor; } }
        public bool IsEditing { get { return activeEditor != null; } }
        public int SourceRowHandle { get; internal set; } = GridControl.InvalidRowHandle;
        public object SourceRow { get { return ParentView is ColumnView p ? p.GetRow(SourceRowHandle) : null; } }
        internal abstract bool MultiSelectEnabled { get; }
        internal virtual bool EditableEnabled { get { return true; } }

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event DevExpress.Data.SelectionChangedEventHandler SelectionChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event CustomColumnSortEventHandler CustomColumnSort;
        public event EventHandler ColumnFilterChanged;
        public event EventHandler RowCountChanged;
        public event EventHandler FocusedColumnChanged;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor, HiddenEditor;

        // ---- data source ---------------------------------------------------------------------------------------
        /// <summary>The grid's data source (or the list set on a detail view).</summary>
        public object DataSource
        {
            get { return hasOwnDataSource ? viewDataSource : GridControl != null && GridControl.MainView == this ? GridControl.DataSource : viewDataSource; }
        }
        /// <summary>Binds a detail view to the child rows of its master row.</summary>
        internal void SetOwnDataSource(object value) { viewDataSource = value; hasOwnDataSource = true; OnDataSourceChanged(); }
        string DataMember { get { return !hasOwnDataSource && GridControl != null && GridControl.MainView == this ? GridControl.DataMember : ""; } }

        internal override void OnDataSourceChanged()
        {
            if (bindingList != null) bindingList.ListChanged -= OnListChanged;
            bindingList = null; props = null; list = null;
            object ds = DataSource;
            string member = DataMember;
            if (ds is DataSet set)
            {
                DataTable t = !string.IsNullOrEmpty(member) && set.Tables.Contains(member) ? set.Tables[member] : set.Tables.Count > 0 ? set.Tables[0] : null;
                list = t != null ? t.DefaultView : null;
            }
            else if (ds is IListSource src) list = src.GetList();
            else if (ds is IList l) list = l;
            else if (ds is IEnumerable en && !(ds is string)) list = en.Cast<object>().ToList();
            if (list != null)
            {
                props = ListBindingHelper.GetListItemProperties(list);
                bindingList = list as IBindingList;
                if (bindingList != null) bindingList.ListChanged += OnListChanged;
                if (Columns.Count == 0) PopulateColumnsCore();
            }
            int oldCount = rows.Count;
            int prev = focusedRowHandle;
            rowsDirty = true;
            selected.Clear();
            EnsureRows();
            focusedRowHandle = rows.Count > 0 ? 0 : GridControl.InvalidRowHandle;
            RaiseDataSourceChanged();
            LayoutChanged();
            if (prev != focusedRowHandle) RaiseFocusedRowChanged(prev, focusedRowHandle);
            if (oldCount != rows.Count) RowCountChanged?.Invoke(this, EventArgs.Empty);
        }

        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted
                || e.ListChangedType == ListChangedType.PropertyDescriptorChanged) props = ListBindingHelper.GetListItemProperties(list);
            if (e.ListChangedType == ListChangedType.ItemChanged) { ScheduleRefresh(); return; }
            rowsDirty = true;
            // The first row added or a removal that takes the focused row away moves the focus: report it at once.
            bool check = e.ListChangedType == ListChangedType.ItemAdded ? focusedRowHandle == GridControl.InvalidRowHandle
                : e.ListChangedType == ListChangedType.ItemDeleted || e.ListChangedType == ListChangedType.Reset;
            if (check)
            {
                int prev = focusedRowHandle, count = rows.Count;
                EnsureRows();
                if (prev != focusedRowHandle) RaiseFocusedRowChanged(prev, focusedRowHandle);
                if (count != rows.Count) RowCountChanged?.Invoke(this, EventArgs.Empty);
            }
            ScheduleRefresh();
        }

        bool refreshPosted;
        void ScheduleRefresh()
        {
            var d = display;
            if (d == null || !d.IsHandleCreated) { if (d != null) RefreshDisplay(); return; }
            if (refreshPosted) return;
            refreshPosted = true;
            try { d.BeginInvoke((MethodInvoker)(() => { refreshPosted = false; if (updateCount == 0) RefreshDisplay(); })); }
            catch (InvalidOperationException) { refreshPosted = false; }
        }

        internal void EnsureRows()
        {
            if (!rowsDirty) return;
            rowsDirty = false;
            rows.Clear();
            if (list == null) return;
            IEnumerable<object> items = list.Cast<object>();
            HashSet<DataRow> passing = FilterRows();
            if (passing != null) items = items.Where(o => o is DataRowView rv && passing.Contains(rv.Row));
            rows.AddRange(items);
            SortRows();
            if (focusedRowHandle != GridControl.InvalidRowHandle)
            {
                if (rows.Count == 0) focusedRowHandle = GridControl.InvalidRowHandle;
                else if (focusedRowHandle >= rows.Count) focusedRowHandle = rows.Count - 1;
            }
            else if (rows.Count > 0) focusedRowHandle = 0;
        }

        /// <summary>
        /// Only a DataView list is filtered in this stub: for any other bound list this returns
        /// null, so ActiveFilterString and column filters show every row. DevExpress filters any
        /// bound list.
        /// </summary>
        HashSet<DataRow> FilterRows()
        {
            DataTable t = (list as DataView)?.Table;
            if (t == null) return null;
            var parts = new List<string>();
            if (activeFilterEnabled)
            {
                if (!string.IsNullOrEmpty(activeFilterString)) parts.Add("(" + activeFilterString + ")");
                foreach (GridColumn c in Columns)
                {
                    string f = c.FilterInfo.FilterString;
                    if (!string.IsNullOrEmpty(f)) parts.Add("(" + f + ")");
                }
            }
            if (parts.Count == 0) return null;
            try { return new HashSet<DataRow>(t.Select(string.Join(" AND ", parts))); }
            catch (Exception) { return null; }
        }

        // Group rows: handle -1 is the first group, -2 the second ...; each holds the handles of its data rows.
        readonly List<List<int>> groups = new List<List<int>>();

        void SortRows()
        {
            var groupCols = Columns.Where(c => c.GroupIndex >= 0).OrderBy(c => c.GroupIndex).ToList();
            var sortCols = groupCols.Concat(Columns.Where(c => c.SortOrder != ColumnSortOrder.None && c.GroupIndex < 0)
                .OrderBy(c => c.SortIndex < 0 ? int.MaxValue : c.SortIndex)).ToList();
            groups.Clear();
            if (sortCols.Count == 0) return;
            var indexed = rows.Select((r, i) => new KeyValuePair<int, object>(i, r)).ToList();
            indexed.Sort((a, b) =>
            {
                foreach (var c in sortCols)
                {
                    object v1 = GetItemValue(a.Value, c.FieldName), v2 = GetItemValue(b.Value, c.FieldName);
                    int r;
                    if (c.SortMode == ColumnSortMode.Custom && CustomColumnSort != null)
                    {
                        var e = new CustomColumnSortEventArgs(c, v1, v2, a.Value, b.Value, a.Key, b.Key, c.SortOrder);
                        CustomColumnSort(this, e);
                        r = e.Handled ? e.Result : CompareValues(v1, v2);
                    }
                    else if (c.SortMode == ColumnSortMode.DisplayText)
                        r = string.Compare(Convert.ToString(v1), Convert.ToString(v2), StringComparison.CurrentCultureIgnoreCase);
                    else r = CompareValues(v1, v2);
                    if (c.SortOrder == ColumnSortOrder.Descending) r = -r;
                    if (r != 0) return r;
                }
                return a.Key.CompareTo(b.Key);
            });
            rows.Clear();
            rows.AddRange(indexed.Select(p => p.Value));
            if (groupCols.Count == 0) return;
            object[] last = null;
            for (int h = 0; h < rows.Count; h++)
            {
                object[] key = groupCols.Select(c => GetItemValue(rows[h], c.FieldName)).ToArray();
                if (last == null || !key.SequenceEqual(last, new ValueComparer())) { groups.Add(new List<int>()); last = key; }
                groups[groups.Count - 1].Add(h);
            }
        }

        class ValueComparer : IEqualityComparer<object>
        {
            public new bool Equals(object a, object b) { return CompareValues(a, b) == 0; }
            public int GetHashCode(object o) { return 0; }
        }

        List<int> GroupOf(int groupRowHandle) { EnsureRows(); int i = -groupRowHandle - 1; return groupRowHandle < 0 && i < groups.Count ? groups[i] : null; }
        /// <summary>Data rows of a group row (or 0 for a data row).</summary>
        public int GetChildRowCount(int rowHandle) { var g = GroupOf(rowHandle); return g == null ? 0 : g.Count; }
        public int GetChildRowHandle(int rowHandle, int childIndex) { var g = GroupOf(rowHandle); return g != null && childIndex >= 0 && childIndex < g.Count ? g[childIndex] : GridControl.InvalidRowHandle; }
        public bool IsGroupRow(int rowHandle) { return GroupOf(rowHandle) != null; }
        public int GetParentRowHandle(int rowHandle) { EnsureRows(); for (int i = 0; i < groups.Count; i++) if (groups[i].Contains(rowHandle)) return -(i + 1); return GridControl.InvalidRowHandle; }
        public int GroupCount { get { return Columns.Count(c => c.GroupIndex >= 0); } }
        /// <summary>
        /// Both group methods do nothing in this stub, unlike DevExpress, which expands or
        /// collapses the group rows. Group rows here never hide their data rows.
        /// </summary>
        public void ExpandAllGroups() { }
        public void CollapseAllGroups() { }

        static int CompareValues(object a, object b)
        {
            bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
            if (na || nb) return na == nb ? 0 : na ? -1 : 1;
            if (a is string sa && b is string sb) return string.Compare(sa, sb, StringComparison.CurrentCultureIgnoreCase);
            try { return Comparer.Default.Compare(a, b); }
            catch (ArgumentException) { return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase); }
        }

        internal object GetItemValue(object item, string field)
        {
            if (item == null || string.IsNullOrEmpty(field)) return null;
            if (item is DataRowView rv)
            {
                DataRow row = rv.Row;
                if (row.RowState == DataRowState.Deleted || row.RowState == DataRowState.Detached && row.Table.Columns.IndexOf(field) < 0) return null;
                int i = row.Table.Columns.IndexOf(field);
                return i >= 0 ? row[i] : null;
            }
            if (item is DataRow dr) return dr.Table.Columns.Contains(field) ? dr[field] : null;
            var pd = props?.Find(field, true) ?? TypeDescriptor.GetProperties(item).Find(field, true);
            return pd?.GetValue(item);
        }

        void SetItemValue(object item, string field, object value)
        {
            if (item is DataRowView rv)
            {
                DataColumn col = rv.Row.Table.Columns[field];
                if (col == null) return;
                rv.Row[col] = value == null ? DBNull.Value : ConvertTo(value, col.DataType);
                return;
            }
            var pd = props?.Find(field, true) ?? TypeDescriptor.GetProperties(item).Find(field, true);
            if (pd != null && !pd.IsReadOnly) pd.SetValue(item, value);
        }

        static object ConvertTo(object value, Type t)
        {
            if (value is DBNull || t.IsInstanceOfType(value)) return value;
            if (value is string s && s.Length == 0 && t != typeof(string)) return DBNull.Value;
            try { return Convert.ChangeType(value, t); } catch (Exception) { return value; }
        }

        internal IEnumerable<string> SourceFieldNames()
        {
            if (props == null) yield break;
            foreach (PropertyDescriptor p in props) yield return p.Name;
        }
        internal Type FieldType(string field)
        {
            var pd = props?.Find(field, true);
            return pd?.PropertyType;
        }

        void PopulateColumnsCore()
        {
            foreach (string f in SourceFieldNames())
            {
                var c = CreateColumnInternal();
                c.FieldName = f; c.Caption = f; c.Name = "col" + f;
                Columns.Add(c);
                c.Visible = true;
            }
        }
        internal GridColumn CreateColumnInternal() { return CreateColumn(); }
        protected virtual GridColumn CreateColumn() { return new GridColumn(); }

        /// <summary>Columns for every field of the given list (the view stays bound to its own source).</summary>
        public void PopulateColumns(object dataSource)
        {
            object ds = dataSource is DataSet set ? (set.Tables.Count > 0 ? set.Tables[0] : null) : dataSource;
            IList l = ds is IListSource src ? src.GetList() : ds as IList;
            Columns.Clear();
            if (l == null) return;
            foreach (PropertyDescriptor p in ListBindingHelper.GetListItemProperties(l))
            {
                var c = CreateColumnInternal();
                c.FieldName = p.Name; c.Caption = p.DisplayName; c.Name = "col" + p.Name;
                Columns.Add(c);
                c.Visible = true;
            }
            LayoutChanged();
        }
        public void PopulateColumns() { Columns.Clear(); if (list == null) OnDataSourceChanged(); else PopulateColumnsCore(); LayoutChanged(); }

        // ---- rows ---------------------------------------------------------------------------------------------
        public int RowCount { get { EnsureRows(); return rows.Count; } }
        /// <summary>
        /// RowCount counts only data rows here, because group rows are not held in rows, so
        /// DataRowCount equals it. In DevExpress, RowCount also counts the visible group rows, and
        /// DataRowCount counts data rows alone.
        /// </summary>
        public int DataRowCount { get { return RowCount; } }
        public bool IsValidRowHandle(int rowHandle) { return rowHandle >= 0 ? rowHandle < RowCount : GroupOf(rowHandle) != null; }
        public bool IsDataRow(int rowHandle) { return rowHandle >= 0 && IsValidRowHandle(rowHandle); }
        public bool IsNewItemRow(int rowHandle) { return rowHandle == GridControl.NewItemRowHandle; }
        public int GetRowHandle(int dataSourceIndex)
        {
            EnsureRows();
            if (list == null || dataSourceIndex < 0 || dataSourceIndex >= list.Count) return GridControl.InvalidRowHandle;
            int i = rows.IndexOf(list[dataSourceIndex]);
            return i >= 0 ? i : GridControl.InvalidRowHandle;
        }
        public int GetDataSourceRowIndex(int rowHandle) { object o = GetRow(rowHandle); return o == null || list == null ? -1 : list.IndexOf(o); }
        /// <summary>
        /// GetVisibleIndex and GetVisibleRowHandle return the handle unchanged in this stub. In
        /// DevExpress, once rows are grouped, visible indexes and row handles differ, because group
        /// rows take visible positions.
        /// </summary>
        public int GetVisibleIndex(int rowHandle) { return IsValidRowHandle(rowHandle) ? rowHandle : -1; }
        public int GetVisibleRowHandle(int visibleIndex) { return IsValidRowHandle(visibleIndex) ? visibleIndex : GridControl.InvalidRowHandle; }

        public object GetRow(int rowHandle) { EnsureRows(); return rowHandle >= 0 && rowHandle < rows.Count ? rows[rowHandle] : null; }
        public DataRow GetDataRow(int rowHandle) { object o = GetRow(rowHandle); return o is DataRowView rv ? rv.Row : o as DataRow; }
        public object GetFocusedRow() { return GetRow(FocusedRowHandle); }
        public DataRow GetFocusedDataRow() { return GetDataRow(FocusedRowHandle); }
        internal int HandleOf(object item) { EnsureRows(); return rows.IndexOf(item); }

        public object GetRowCellValue(int rowHandle, GridColumn column) { return column == null ? null : GetRowCellValue(rowHandle, column.FieldName); }
        public object GetRowCellValue(int rowHandle, string fieldName) { return GetItemValue(GetRow(rowHandle), fieldName); }
        public object GetFocusedRowCellValue(GridColumn column) { return GetRowCellValue(FocusedRowHandle, column); }
        public object GetFocusedRowCellValue(string fieldName) { return GetRowCellValue(FocusedRowHandle, fieldName); }
        public object GetFocusedValue() { return GetFocusedRowCellValue(FocusedColumn); }
        public string GetFocusedDisplayText() { return GetRowCellDisplayText(FocusedRowHandle, FocusedColumn); }
        public object GetListSourceRowCellValue(int listSourceRowIndex, string fieldName) { return list != null && listSourceRowIndex >= 0 && listSourceRowIndex < list.Count ? GetItemValue(list[listSourceRowIndex], fieldName) : null; }
        public object GetListSourceRowCellValue(int listSourceRowIndex, GridColumn column) { return column == null ? null : GetListSourceRowCellValue(listSourceRowIndex, column.FieldName); }

        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            object item = GetRow(rowHandle);
            if (item == null || column == null) return;
            var e = new CellValueChangedEventArgs(rowHandle, column, value);
            CellValueChanging?.Invoke(this, e);
            SetItemValue(item, column.FieldName, value);
            CellValueChanged?.Invoke(this, e);
            ScheduleRefresh();
        }
        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            GridColumn c = Columns.ColumnByFieldName(fieldName);
            if (c != null) { SetRowCellValue(rowHandle, c, value); return; }
            object item = GetRow(rowHandle);
            if (item != null) { SetItemValue(item, fieldName, value); ScheduleRefresh(); }
        }
        public void SetFocusedRowCellValue(GridColumn column, object value) { SetRowCellValue(FocusedRowHandle, column, value); }
        public void SetFocusedRowCellValue(string fieldName, object value) { SetRowCellValue(FocusedRowHandle, fieldName, value); }
        public void SetFocusedValue(object value) { if (FocusedColumn != null) SetRowCellValue(FocusedRowHandle, FocusedColumn, value); }
        internal void SetCellFromDisplay(int rowHandle, GridColumn column, object value) { SetRowCellValue(rowHandle, column, value); }

        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            if (column == null) return "";
            object v = GetRowCellValue(rowHandle, column);
            return GetDisplayTextCore(rowHandle, column, v);
        }
        public string GetRowCellDisplayText(int rowHandle, string fieldName) { return GetRowCellDisplayText(rowHandle, Columns.ColumnByFieldName(fieldName)); }

        internal string GetDisplayTextCore(int rowHandle, GridColumn column, object v)
        {
            string text = FormatValue(column, v);
            if (CustomColumnDisplayText != null)
            {
                var e = new CustomColumnDisplayTextEventArgs(rowHandle, column, v, text);
                CustomColumnDisplayText(this, e);
                text = e.DisplayText;
            }
            return text ?? "";
        }

        internal static string FormatValue(GridColumn column, object v)
        {
            if (v == null || v is DBNull) return "";
            if (!column.DisplayFormat.IsEmpty) return column.DisplayFormat.GetDisplayText(v);
            if (column.ColumnEdit != null)
            {
                try { return column.ColumnEdit.GetDisplayText(v); } catch (Exception) { }
            }
            if (v is byte[]) return "";
            return Convert.ToString(v);
        }

        public void RefreshData()
        {
            int oldCount = rows.Count;
            rowsDirty = true;
            EnsureRows();
            RefreshDisplay();
            if (oldCount != rows.Count) RowCountChanged?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>
        /// RefreshRow and UpdateCurrentRow only redraw the display in this stub. They post no
        /// pending edit to the data source, which DevExpress's UpdateCurrentRow does.
        /// </summary>
        public void RefreshRow(int rowHandle) { RefreshDisplay(); }
        public void UpdateCurrentRow() { RefreshDisplay(); }
        /// <summary>
        /// PostEditor returns true without saving anything, and CloseEditor and HideEditor below do
        /// nothing in this stub. In DevExpress, PostEditor writes the active editor's value to the
        /// data source, and CloseEditor posts that value and then closes the editor.
        /// </summary>
        public bool PostEditor() { return true; }
        public void CloseEditor() { }
        public void HideEditor() { }
        public void ShowEditor() { if (ShowEditorOnDisplay()) return; if (RaiseShowingEditor()) RaiseShownEditor(); }
        /// <summary>Opens the focused cell's editor on a display that edits in place; false when the view has none.</summary>
        internal virtual bool ShowEditorOnDisplay() { return false; }
        internal void RaiseShownEditor() { ShownEditor?.Invoke(this, EventArgs.Empty); }
        internal void RaiseHiddenEditor() { HiddenEditor?.Invoke(this, EventArgs.Empty); }
        internal bool RaiseShowingEditor() { var e = new CancelEventArgs(); ShowingEditor?.Invoke(this, e); return !e.Cancel; }
        /// <summary>
        /// CancelUpdateCurrentRow does nothing and ValidateEditor always returns true in this stub.
        /// DevExpress discards the current row's pending changes and runs editor validation, which
        /// can fail.
        /// </summary>
        public void CancelUpdateCurrentRow() { }
        public bool ValidateEditor() { return true; }

        public virtual void DeleteRow(int rowHandle)
        {
            object item = GetRow(rowHandle);
            if (item == null) return;
            selected.Remove(Key(item));
            if (item is DataRowView rv) rv.Row.Delete();
            else if (list != null && !list.IsReadOnly && !list.IsFixedSize) list.Remove(item);
            RefreshData();
        }
        public void DeleteSelectedRows()
        {
            var items = GetSelectedRows().Select(GetRow).Where(o => o != null).ToList();
            foreach (var item in items) DeleteRow(HandleOf(item));
        }
        public void AddNewRow()
        {
            if (list is DataView dv)
            {
                DataTable t = dv.Table;
                DataRow r = t.NewRow();
                t.Rows.Add(r);
                RefreshData();
                int h = rows.FindIndex(o => o is DataRowView v && v.Row == r);
                if (h >= 0) FocusedRowHandle = h;
            }
            else if (bindingList != null && bindingList.AllowNew) { bindingList.AddNew(); RefreshData(); FocusedRowHandle = rows.Count - 1; }
        }

        // ---- focus --------------------------------------------------------------------------------------------
        public int FocusedRowHandle
        {
            get { EnsureRows(); return focusedRowHandle; }
            set
            {
                EnsureRows();
                int v = value;
                if (rows.Count == 0) v = GridControl.InvalidRowHandle;
                else if (v < 0) v = v == GridControl.InvalidRowHandle ? v : 0;
                else if (v >= rows.Count) v = rows.Count - 1;
                int prev = focusedRowHandle;
                if (prev == v) return;
                focusedRowHandle = v;
                bool selChanged = false;
                if (MultiSelectEnabled && selectionLockUser == 0 && selectionLock == 0)
                {
                    selected.Clear(); if (v >= 0) selected.Add(Key(rows[v]));
                    selChanged = true;
                    SyncSelectionToDisplay();
                }
                SyncFocusToDisplay();
                RaiseFocusedRowChanged(prev, v);
                if (selChanged) RaiseSelectionChanged(CollectionChangeAction.Refresh, v);
            }
        }
        internal int selectionLockUser;

        internal void RaiseFocusedRowChanged(int prev, int now) { FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, now)); }

        public GridColumn FocusedColumn
        {
            get { return focusedColumn ?? (visibleColumns.Count > 0 ? visibleColumns[0] : null); }
            set { if (focusedColumn == value) return; focusedColumn = value; SyncFocusToDisplay(); FocusedColumnChanged?.Invoke(this, EventArgs.Empty); }
        }

        public void MoveFirst() { FocusedRowHandle = 0; }
        public void MoveLast() { FocusedRowHandle = RowCount - 1; }
        public void MoveNext() { if (FocusedRowHandle < RowCount - 1) FocusedRowHandle = FocusedRowHandle + 1; }
        public void MovePrev() { if (FocusedRowHandle > 0) FocusedRowHandle = FocusedRowHandle - 1; }
        public void MoveBy(int delta) { FocusedRowHandle = Math.Max(0, FocusedRowHandle + delta); }
        public int LocateByValue(string fieldName, object value)
        {
            EnsureRows();
            for (int i = 0; i < rows.Count; i++) if (Equals(GetItemValue(rows[i], fieldName), value) || (value != null && Convert.ToString(GetItemValue(rows[i], fieldName)) == Convert.ToString(value))) return i;
            return GridControl.InvalidRowHandle;
        }
        public int LocateByValue(int startRowHandle, GridColumn column, object value)
        {
            EnsureRows();
            for (int i = Math.Max(0, startRowHandle); i < rows.Count; i++) if (Equals(GetItemValue(rows[i], column.FieldName), value)) return i;
            return GridControl.InvalidRowHandle;
        }
        public virtual void MakeRowVisible(int rowHandle) { MakeRowVisible(rowHandle, false); }
        public virtual void MakeRowVisible(int rowHandle, bool invalidate) { SyncFocusToDisplay(); }

        // ---- selection ----------------------------------------------------------------------------------------
        static object Key(object item) { return item is DataRowView rv ? rv.Row : item; }

        public int[] GetSelectedRows()
        {
            EnsureRows();
            if (!MultiSelectEnabled) return focusedRowHandle >= 0 && focusedRowHandle < rows.Count ? new[] { focusedRowHandle } : new int[0];
            var r = new List<int>();
            for (int i = 0; i < rows.Count; i++) if (selected.Contains(Key(rows[i]))) r.Add(i);
            return r.ToArray();
        }
        public int SelectedRowsCount { get { return GetSelectedRows().Length; } }
        public bool IsRowSelected(int rowHandle)
        {
            object o = GetRow(rowHandle);
            if (o == null) return false;
            return MultiSelectEnabled ? selected.Contains(Key(o)) : rowHandle == focusedRowHandle;
        }
        public void SelectRow(int rowHandle)
        {
            object o = GetRow(rowHandle);
            if (o == null) return;
            if (!MultiSelectEnabled) { FocusedRowHandle = rowHandle; return; }
            if (selected.Add(Key(o))) { SyncSelectionToDisplay(); RaiseSelectionChanged(CollectionChangeAction.Add, rowHandle); }
        }
        public void UnselectRow(int rowHandle)
        {
            object o = GetRow(rowHandle);
            if (o == null) return;
            if (selected.Remove(Key(o))) { SyncSelectionToDisplay(); RaiseSelectionChanged(CollectionChangeAction.Remove, rowHandle); }
        }
        public void SelectRows(int startRowHandle, int endRowHandle) { SelectRange(startRowHandle, endRowHandle); }
        public void SelectRange(int startRowHandle, int endRowHandle)
        {
            EnsureRows();
            int a = Math.Max(0, Math.Min(startRowHandle, endRowHandle)), b = Math.Min(rows.Count - 1, Math.Max(startRowHandle, endRowHandle));
            for (int i = a; i <= b; i++) selected.Add(Key(rows[i]));
            SyncSelectionToDisplay();
            RaiseSelectionChanged(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle);
        }
        public void SelectAll()
        {
            if (!MultiSelectEnabled) return;
            EnsureRows();
            foreach (var r in rows) selected.Add(Key(r));
            SyncSelectionToDisplay();
            RaiseSelectionChanged(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle);
        }
        public void ClearSelection()
        {
            if (selected.Count == 0) return;
            selected.Clear();
            SyncSelectionToDisplay();
            RaiseSelectionChanged(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle);
        }
        public void BeginSelection() { selectionLock++; }
        public void EndSelection() { if (--selectionLock < 0) selectionLock = 0; }
        public void InvertRowSelection(int rowHandle) { if (IsRowSelected(rowHandle)) UnselectRow(rowHandle); else SelectRow(rowHandle); }

        void RaiseSelectionChanged(CollectionChangeAction action, int rowHandle)
        {
            if (selectionLock > 0) return;
            SelectionChanged?.Invoke(this, new DevExpress.Data.SelectionChangedEventArgs(action, rowHandle));
        }

        /// <summary>The display reports the rows the user selected and the row that has focus.</summary>
        internal void SetSelectionFromDisplay(IEnumerable<int> handles, int focused)
        {
            EnsureRows();
            selectionLockUser++;
            try
            {
                if (MultiSelectEnabled)
                {
                    var now = new HashSet<object>(handles.Where(h => h >= 0 && h < rows.Count).Select(h => Key(rows[h])));
                    bool changed = !now.SetEquals(selected);
                    selected.Clear(); selected.UnionWith(now);
                    if (focused >= 0 && focused != focusedRowHandle) FocusedRowHandle = focused;
                    if (changed) RaiseSelectionChanged(CollectionChangeAction.Refresh, focused);
                }
                else if (focused >= 0 && focused != focusedRowHandle) FocusedRowHandle = focused;
            }
            finally { selectionLockUser--; }
        }

        // ---- filter / sort ------------------------------------------------------------------------------------
        public string ActiveFilterString
        {
            get { return activeFilterString; }
            set { activeFilterString = value ?? ""; OnFilterChanged(); }
        }
        public string RowFilter { get { return ActiveFilterString; } }
        public bool ActiveFilterEnabled { get { return activeFilterEnabled; } set { activeFilterEnabled = value; OnFilterChanged(); } }
        public void ClearColumnsFilter() { foreach (GridColumn c in Columns) c.FilterInfo = ColumnFilterInfo.Empty; activeFilterString = ""; OnFilterChanged(); }
        public void ClearSorting() { foreach (GridColumn c in Columns) { c.sortOrder = ColumnSortOrder.None; c.sortIndex = -1; } OnSortChanged(); }
        internal void OnFilterChanged() { rowsDirty = true; EnsureRows(); ColumnFilterChanged?.Invoke(this, EventArgs.Empty); RefreshDisplay(); }
        internal void OnSortChanged() { rowsDirty = true; RefreshDisplay(); }
        public GridColumnSortInfoCollection SortInfo { get { return new GridColumnSortInfoCollection(this); } }

        // ---- columns ------------------------------------------------------------------------------------------
        public GridColumnReadOnlyCollection VisibleColumns { get { return new GridColumnReadOnlyCollection(visibleColumns); } }
        internal void OnColumnAdded(GridColumn c) { if (c.pendingVisibleIndex >= 0) SetColumnVisibleIndex(c, c.pendingVisibleIndex); LayoutChanged(); }
        internal void OnColumnRemoved(GridColumn c) { visibleColumns.Remove(c); if (focusedColumn == c) focusedColumn = null; LayoutChanged(); }
        internal void SetColumnVisibleIndex(GridColumn c, int index)
        {
            visibleColumns.Remove(c);
            if (index >= 0) visibleColumns.Insert(Math.Min(index, visibleColumns.Count), c);
            LayoutChanged();
        }
        internal void OnColumnChanged(GridColumn c) { LayoutChanged(); }
        internal void RaiseColumnWidthChanged(GridColumn c) { ColumnWidthChanged?.Invoke(this, new ColumnEventArgs(c)); }
        public event ColumnEventHandler ColumnWidthChanged;

        public void BestFitColumns() { BestFitColumns(false); }
        /// <summary>
        /// The visibleOnly argument is ignored: every visible column is fitted whichever value is
        /// passed.
        /// </summary>
        public void BestFitColumns(bool visibleOnly) { foreach (var c in visibleColumns.ToList()) c.BestFit(); }
        internal virtual void BestFit(GridColumn c) { }

        // ---- layout persistence (column order, widths, visibility) --------------------------------------------
        public void SaveLayoutToStream(System.IO.Stream stream)
        {
            var w = new System.IO.StreamWriter(stream);
            foreach (GridColumn c in Columns) w.WriteLine(string.Join("\t", c.FieldName, c.VisibleIndex, c.Width, (int)c.SortOrder));
            w.Flush();
        }
        public void RestoreLayoutFromStream(System.IO.Stream stream)
        {
            var r = new System.IO.StreamReader(stream);
            string line;
            var order = new List<KeyValuePair<GridColumn, int>>();
            while ((line = r.ReadLine()) != null)
            {
                var p = line.Split('\t');
                if (p.Length < 4) continue;
                GridColumn c = Columns.ColumnByFieldName(p[0]);
                if (c == null) continue;
                c.Width = int.Parse(p[2]);
                c.SortOrder = (ColumnSortOrder)int.Parse(p[3]);
                order.Add(new KeyValuePair<GridColumn, int>(c, int.Parse(p[1])));
            }
            foreach (var kv in order) kv.Key.VisibleIndex = -1;
            foreach (var kv in order.Where(k => k.Value >= 0).OrderBy(k => k.Value)) kv.Key.VisibleIndex = kv.Value;
        }
        /// <summary>
        /// The file is written as the same tab-separated text that SaveLayoutToStream produces
        /// (field name, visible index, width, sort order on each line), not as the XML layout
        /// DevExpress writes. A layout file saved by DevExpress therefore cannot be read back here,
        /// and the other way round.
        /// </summary>
        public void SaveLayoutToXml(string file) { using (var f = System.IO.File.Create(file)) SaveLayoutToStream(f); }
        public void RestoreLayoutFromXml(string file) { if (System.IO.File.Exists(file)) using (var f = System.IO.File.OpenRead(file)) RestoreLayoutFromStream(f); }

        // ---- display hooks ------------------------------------------------------------------------------------
        internal virtual void SyncFocusToDisplay() { }
        internal virtual void SyncSelectionToDisplay() { }

        internal IList SourceList { get { return list; } }

        /// <summary>A copy of this view (a level template) for one master row: same type, columns, settings and handlers.</summary>
        internal ColumnView CreateCopy()
        {
            var v = (ColumnView)Activator.CreateInstance(GetType());
            for (Type t = GetType(); t != null && t != typeof(Component); t = t.BaseType)
            {
                foreach (var f in t.GetFields(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.DeclaredOnly))
                {
                    bool backing = f.Name.EndsWith("k__BackingField") && !f.Name.Contains("SourceRowHandle") && !f.Name.Contains("ParentView") && !f.Name.Contains("Columns");
                    if (typeof(Delegate).IsAssignableFrom(f.FieldType) || backing) f.SetValue(v, f.GetValue(this));
                }
            }
            v.Name = Name;
            if (v is CardViewBase cv) cv.detailHeight = ((CardViewBase)this).detailHeight;
            foreach (GridColumn c in Columns)
            {
                var n = v.CreateColumnInternal();
                n.AssignFrom(c);
                v.Columns.Add(n);
                n.VisibleIndex = c.VisibleIndex;
            }
            return v;
        }
    }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; private set; }
        public int FocusedRowHandle { get; private set; }
    }

    public class CustomRowCellEventArgs : EventArgs
    {
        public CustomRowCellEventArgs(int rowHandle, GridColumn column) { RowHandle = rowHandle; Column = column; }
        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
    }

    public class CellValueChangedEventArgs : CustomRowCellEventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) : base(rowHandle, column) { Value = value; }
        public object Value { get; private set; }
    }

    public class ColumnEventArgs : EventArgs
    {
        public ColumnEventArgs(GridColumn column) { Column = column; }
        public GridColumn Column { get; private set; }
    }

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        /// <summary>
        /// ListSourceRowIndex is set to the row handle here, so it gives the position among visible
        /// rows rather than the row's index in the data source, as DevExpress does.
        /// </summary>
        public CustomColumnDisplayTextEventArgs(int rowHandle, GridColumn column, object value, string displayText)
        { RowHandle = rowHandle; ListSourceRowIndex = rowHandle; Column = column; Value = value; DisplayText = displayText; }
        public int RowHandle { get; private set; }
        public int ListSourceRowIndex { get; private set; }
        public GridColumn Column { get; private set; }
        public object Value { get; private set; }
        public string DisplayText { get; set; }
        /// <summary>
        /// This is always false in this stub, because CustomColumnDisplayText is raised only for
        /// data cells, never for group rows.
        /// </summary>
        public bool IsForGroupRow { get { return false; } }
    }

    public class CustomColumnSortEventArgs : EventArgs
    {
        /// <summary>
        /// Both ListDataSourceRowIndex values take the row's position in the list being sorted, not
        /// its index in the data source, as they do in DevExpress.
        /// </summary>
        public CustomColumnSortEventArgs(GridColumn column, object value1, object value2, object row1, object row2, int handle1, int handle2, ColumnSortOrder sortOrder)
        { Column = column; Value1 = value1; Value2 = value2; RowObject1 = row1; RowObject2 = row2; ListDataSourceRowIndex1 = RowHandle1 = handle1; ListDataSourceRowIndex2 = RowHandle2 = handle2; SortOrder = sortOrder; }
        public GridColumn Column { get; private set; }
        public object Value1 { get; private set; }
        public object Value2 { get; private set; }
        public object RowObject1 { get; private set; }
        public object RowObject2 { get; private set; }
        public int RowHandle1 { get; private set; }
        public int RowHandle2 { get; private set; }
        public int ListDataSourceRowIndex1 { get; private set; }
        public int ListDataSourceRowIndex2 { get; private set; }
        public ColumnSortOrder SortOrder { get; private set; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }

    /// <summary>Drawing arguments: the graphics, the bounds and the appearance of the element to draw.</summary>
    public class CustomDrawEventArgs : EventArgs
    {
        public CustomDrawEventArgs(DevExpress.Utils.Drawing.GraphicsCache cache, Rectangle bounds, AppearanceObject appearance)
        { Cache = cache; Bounds = bounds; Appearance = appearance; }
        public DevExpress.Utils.Drawing.GraphicsCache Cache { get; private set; }
        public Graphics Graphics { get { return Cache.Graphics; } }
        public Rectangle Bounds { get; private set; }
        public AppearanceObject Appearance { get; private set; }
        public bool Handled { get; set; }
    }

    public class CustomDrawObjectEventArgs : CustomDrawEventArgs
    {
        public CustomDrawObjectEventArgs(DevExpress.Utils.Drawing.GraphicsCache cache, Rectangle bounds, AppearanceObject appearance) : base(cache, bounds, appearance) { }
    }

    public class RowCellCustomDrawEventArgs : CustomDrawObjectEventArgs
    {
        public RowCellCustomDrawEventArgs(DevExpress.Utils.Drawing.GraphicsCache cache, Rectangle bounds, AppearanceObject appearance, int rowHandle, GridColumn column, object cellValue, string displayText)
            : base(cache, bounds, appearance) { RowHandle = rowHandle; Column = column; CellValue = cellValue; DisplayText = displayText; }
        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
        public object CellValue { get; set; }
        public string DisplayText { get; set; }
    }

    /// <summary>Named appearances of a view (row, selected row, group panel, card captions ...).</summary>
    public class ViewAppearances
    {
        readonly Dictionary<string, AppearanceObject> map = new Dictionary<string, AppearanceObject>();
        AppearanceObject Get(string name) { AppearanceObject a; if (!map.TryGetValue(name, out a)) map[name] = a = new AppearanceObject { Name = name }; return a; }
        public AppearanceObject Row { get { return Get("Row"); } }
        public AppearanceObject OddRow { get { return Get("OddRow"); } }
        public AppearanceObject EvenRow { get { return Get("EvenRow"); } }
        public AppearanceObject SelectedRow { get { return Get("SelectedRow"); } }
        public AppearanceObject FocusedRow { get { return Get("FocusedRow"); } }
        public AppearanceObject FocusedCell { get { return Get("FocusedCell"); } }
        public AppearanceObject HideSelectionRow { get { return Get("HideSelectionRow"); } }
        public AppearanceObject GroupPanel { get { return Get("GroupPanel"); } }
        public AppearanceObject GroupRow { get { return Get("GroupRow"); } }
        public AppearanceObject HeaderPanel { get { return Get("HeaderPanel"); } }
        public AppearanceObject Empty { get { return Get("Empty"); } }
        public AppearanceObject Preview { get { return Get("Preview"); } }
        public AppearanceObject RowSeparator { get { return Get("RowSeparator"); } }
        public AppearanceObject FooterPanel { get { return Get("FooterPanel"); } }
        public AppearanceObject ViewCaption { get { return Get("ViewCaption"); } }
        public AppearanceObject ViewBackground { get { return Get("ViewBackground"); } }
        public AppearanceObject Card { get { return Get("Card"); } }
        public AppearanceObject CardCaption { get { return Get("CardCaption"); } }
        public AppearanceObject FocusedCardCaption { get { return Get("FocusedCardCaption"); } }
        public AppearanceObject SelectedCardCaption { get { return Get("SelectedCardCaption"); } }
        public AppearanceObject HideSelectionCardCaption { get { return Get("HideSelectionCardCaption"); } }
        public AppearanceObject FieldCaption { get { return Get("FieldCaption"); } }
        public AppearanceObject FieldValue { get { return Get("FieldValue"); } }
        public AppearanceObject FieldEditingValue { get { return Get("FieldEditingValue"); } }
        public AppearanceObject ItemNormal { get { return Get("ItemNormal"); } }
        public AppearanceObject ItemFocused { get { return Get("ItemFocused"); } }
        public AppearanceObject ItemSelected { get { return Get("ItemSelected"); } }
    }

    public class ColumnViewOptionsFilter
    {
        public bool AllowFilterEditor { get; set; } = true;
        public bool AllowMRUFilterList { get; set; } = true;
        public bool AllowColumnMRUFilterList { get; set; } = true;
        public bool AllowFilterIncrementalSearch { get; set; } = true;
    }

    public class ColumnViewOptionsLayout
    {
        public OptionsColumnLayout Columns { get; } = new OptionsColumnLayout();
        public bool StoreDataSettings { get; set; } = true;
        public bool StoreVisualOptions { get; set; } = true;
        public bool StoreAppearance { get; set; }
        public bool StoreAllOptions { get; set; }
    }

    public class OptionsColumnLayout
    {
        public bool AddNewColumns { get; set; } = true;
        public bool RemoveOldColumns { get; set; } = true;
        public bool StoreLayout { get; set; } = true;
        public bool StoreAppearance { get; set; }
    }

    public class ColumnViewOptionsPrint
    {
        public bool PrintPreview { get; set; }
        public bool UsePrintStyles { get; set; } = true;
        public bool AutoWidth { get; set; } = true;
        public bool PrintHeader { get; set; } = true;
        public bool PrintFooter { get; set; } = true;
    }
}
