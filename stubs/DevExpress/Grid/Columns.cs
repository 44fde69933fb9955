// Stand-in for DevExpress WinForms (DevExpress.XtraGrid.Columns), written from the suite's callers: a grid column
// names a field of the bound list and carries its caption, visibility/order, width, editor, format, sort and filter.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Columns
{
    public class GridColumn : Component
    {
        internal ColumnView view;
        internal int pendingVisibleIndex = -1;
        internal ColumnSortOrder sortOrder = ColumnSortOrder.None;
        internal int sortIndex = -1;
        int width = 75;
        string caption;
        ColumnFilterInfo filterInfo = ColumnFilterInfo.Empty;
        RepositoryItem columnEdit;

        public GridColumn()
        {
            OptionsColumn = new OptionsColumn();
            OptionsFilter = new OptionsColumnFilter();
            DisplayFormat = new FormatInfo();
            AppearanceCell = new AppearanceObject();
            AppearanceHeader = new AppearanceObject();
            FieldName = "";
            Name = "";
        }

        public ColumnView View { get { return view; } }
        public string FieldName { get; set; }
        public string Name { get; set; }
        public string Caption { get { return string.IsNullOrEmpty(caption) ? FieldName : caption; } set { caption = value; Changed(); } }
        public string CustomizationCaption { get; set; }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public int AbsoluteIndex { get { return view == null ? -1 : view.Columns.IndexOf(this); } }
        public OptionsColumn OptionsColumn { get; private set; }
        public OptionsColumnFilter OptionsFilter { get; private set; }
        public FormatInfo DisplayFormat { get; private set; }
        public AppearanceObject AppearanceCell { get; private set; }
        public AppearanceObject AppearanceHeader { get; private set; }
        public int MinWidth { get; set; } = 20;
        public int MaxWidth { get; set; }
        int groupIndex = -1;
        /// <summary>The grouping level of the column (-1: not grouped); rows are grouped by the grouped columns' values.</summary>
        public int GroupIndex { get { return groupIndex; } set { if (groupIndex == value) return; groupIndex = value < 0 ? -1 : value; view?.OnSortChanged(); } }
        public ColumnSortMode SortMode { get; set; }
        public string UnboundExpression { get; set; }
        public DevExpress.Utils.DefaultBoolean ShowButtonMode { get; set; }
        public Type ColumnType { get { return view != null ? view.FieldType(FieldName) ?? typeof(object) : typeof(object); } }

        public RepositoryItem ColumnEdit
        {
            get { return columnEdit; }
            set { columnEdit = value; Changed(); }
        }
        /// <summary>
        /// Returns ColumnEdit unchanged, so it is null when no editor was assigned. DevExpress
        /// returns the editor actually in use and falls back to a default repository item for the
        /// column's type.
        /// </summary>
        public RepositoryItem RealColumnEdit { get { return columnEdit; } }

        public int Width
        {
            get { return width; }
            set { int v = Math.Max(value, 0); if (v == width) return; width = v; Changed(); view?.RaiseColumnWidthChanged(this); }
        }
        public int VisibleWidth { get { return Visible ? width : 0; } }

        public bool Visible
        {
            get { return VisibleIndex >= 0; }
            set
            {
                if (value == Visible) return;
                VisibleIndex = value ? (view != null ? view.visibleColumns.Count : Math.Max(pendingVisibleIndex, int.MaxValue / 2)) : -1;
            }
        }

        public int VisibleIndex
        {
            get { return view != null ? view.visibleColumns.IndexOf(this) : (pendingVisibleIndex >= int.MaxValue / 2 ? 0 : pendingVisibleIndex); }
            set
            {
                pendingVisibleIndex = value < 0 ? -1 : value;
                if (view != null) view.SetColumnVisibleIndex(this, pendingVisibleIndex);
            }
        }

        public ColumnSortOrder SortOrder
        {
            get { return sortOrder; }
            set
            {
                if (sortOrder == value) return;
                sortOrder = value;
                if (value == ColumnSortOrder.None) sortIndex = -1;
                else if (sortIndex < 0 && view != null) sortIndex = view.Columns.Count(c => c != this && c.sortOrder != ColumnSortOrder.None);
                else if (sortIndex < 0) sortIndex = 0;
                view?.OnSortChanged();
            }
        }
        public int SortIndex
        {
            get { return sortIndex; }
            set { sortIndex = value; if (value < 0) sortOrder = ColumnSortOrder.None; else if (sortOrder == ColumnSortOrder.None) sortOrder = ColumnSortOrder.Ascending; view?.OnSortChanged(); }
        }

        public ColumnFilterInfo FilterInfo
        {
            get { return filterInfo; }
            set { filterInfo = (value ?? ColumnFilterInfo.Empty).For(this); view?.OnFilterChanged(); }
        }

        public void BestFit() { view?.BestFit(this); }

        internal virtual void AssignFrom(GridColumn c)
        {
            FieldName = c.FieldName; Name = c.Name; caption = c.caption; width = c.width; columnEdit = c.columnEdit; ToolTip = c.ToolTip; Tag = c.Tag;
            MinWidth = c.MinWidth; SortMode = c.SortMode; groupIndex = c.groupIndex; sortOrder = c.sortOrder; sortIndex = c.sortIndex; filterInfo = c.filterInfo;
            OptionsColumn = c.OptionsColumn; OptionsFilter = c.OptionsFilter; DisplayFormat = c.DisplayFormat; AppearanceCell = c.AppearanceCell; AppearanceHeader = c.AppearanceHeader;
        }
        public override string ToString() { return Caption; }
        void Changed() { view?.OnColumnChanged(this); }
    }

    /// <summary>A column filter: a filter string in the DataView expression syntax, or a value the column must equal.</summary>
    public class ColumnFilterInfo
    {
        public static readonly ColumnFilterInfo Empty = new ColumnFilterInfo();
        readonly object value;
        readonly bool byValue;
        string filterString;

        public ColumnFilterInfo() { filterString = ""; DisplayText = ""; }
        public ColumnFilterInfo(string filterString, string displayText) { this.filterString = filterString ?? ""; DisplayText = displayText ?? ""; }
        public ColumnFilterInfo(string filterString) : this(filterString, "") { }
        public ColumnFilterInfo(object value) { this.value = value; byValue = true; filterString = ""; DisplayText = Convert.ToString(value); }
        public ColumnFilterInfo(GridColumn column, object value) : this(value) { filterString = Build(column.FieldName, value); }

        public string FilterString { get { return filterString; } }
        public string DisplayText { get; private set; }
        public object Value { get { return value; } }
        public ColumnFilterType Type { get { return string.IsNullOrEmpty(filterString) ? ColumnFilterType.None : byValue ? ColumnFilterType.Value : ColumnFilterType.Custom; } }

        internal ColumnFilterInfo For(GridColumn column)
        {
            if (!byValue || column == null) return this;
            return new ColumnFilterInfo(column, value);
        }

        static string Build(string field, object v)
        {
            if (v == null || v is DBNull) return "[" + field + "] IS NULL";
            if (v is string s) return "[" + field + "] = '" + s.Replace("'", "''") + "'";
            if (v is DateTime d) return "[" + field + "] = #" + d.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#";
            if (v is bool b) return "[" + field + "] = " + (b ? "true" : "false");
            return "[" + field + "] = " + Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture);
        }
    }

    public enum ColumnFilterType { None, Value, Custom, AutoFilter }

    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowMoveToCustomizationForm { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public DefaultBoolean AllowSort { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowGroup { get; set; } = DefaultBoolean.Default;
        public bool FixedWidth { get; set; }
        public bool ReadOnly { get; set; }
        public bool ShowCaption { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool TabStop { get; set; } = true;
    }

    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
        public bool ImmediateUpdateAutoFilter { get; set; } = true;
        public bool ShowEmptyDateFilter { get; set; }
    }

    /// <summary>The columns of a view; the string indexer finds a column by field name (then by name).</summary>
    public class GridColumnCollection : CollectionBase, IEnumerable<GridColumn>
    {
        readonly ColumnView view;
        public GridColumnCollection(ColumnView view) { this.view = view; }
        public ColumnView View { get { return view; } }

        public GridColumn this[int index] { get { return index >= 0 && index < Count ? (GridColumn)List[index] : null; } }
        public GridColumn this[string fieldName] { get { return ColumnByFieldName(fieldName) ?? ColumnByName(fieldName); } }

        public GridColumn ColumnByFieldName(string fieldName)
        {
            if (fieldName == null) return null;
            foreach (GridColumn c in List) if (c.FieldName == fieldName) return c;
            foreach (GridColumn c in List) if (string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }
        public GridColumn ColumnByName(string name)
        {
            if (name == null) return null;
            foreach (GridColumn c in List) if (c.Name == name) return c;
            foreach (GridColumn c in List) if (string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }

        public int Add(GridColumn column) { return List.Contains(column) ? List.IndexOf(column) : List.Add(column); }
        public GridColumn Add() { var c = view.CreateColumnInternal(); Add(c); return c; }
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) Add(c); }
        public GridColumn AddField(string fieldName) { var c = view.CreateColumnInternal(); c.FieldName = fieldName; c.Name = "col" + fieldName; Add(c); return c; }
        public GridColumn AddVisible(string fieldName) { var c = AddField(fieldName); c.Visible = true; return c; }
        public GridColumn AddVisible(string fieldName, string caption) { var c = AddVisible(fieldName); c.Caption = caption; return c; }
        public void Insert(int index, GridColumn column) { List.Insert(index, column); }
        public void Remove(GridColumn column) { if (List.Contains(column)) List.Remove(column); }
        public bool Contains(GridColumn column) { return List.Contains(column); }
        public bool Contains(string fieldName) { return ColumnByFieldName(fieldName) != null; }
        public int IndexOf(GridColumn column) { return List.IndexOf(column); }

        protected override void OnInsertComplete(int index, object value)
        {
            var c = (GridColumn)value;
            c.view = view;
            view.OnColumnAdded(c);
        }
        protected override void OnRemoveComplete(int index, object value)
        {
            var c = (GridColumn)value;
            view.OnColumnRemoved(c);
            c.pendingVisibleIndex = -1;
            c.view = null;
        }
        protected override void OnClear() { foreach (GridColumn c in List) { c.view = null; c.pendingVisibleIndex = -1; } }
        protected override void OnClearComplete() { view.visibleColumns.Clear(); view.LayoutChanged(); }

        IEnumerator<GridColumn> IEnumerable<GridColumn>.GetEnumerator() { foreach (GridColumn c in List) yield return c; }
    }

    public class GridColumnReadOnlyCollection : IEnumerable<GridColumn>
    {
        readonly List<GridColumn> items;
        internal GridColumnReadOnlyCollection(IEnumerable<GridColumn> items) { this.items = items.ToList(); }
        public int Count { get { return items.Count; } }
        public GridColumn this[int index] { get { return items[index]; } }
        public IEnumerator<GridColumn> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridColumn Column { get; private set; }
        public ColumnSortOrder SortOrder { get; private set; }
    }

    /// <summary>The sorted columns of a view, in sort order; adding sorts by a further column.</summary>
    public class GridColumnSortInfoCollection : IEnumerable<GridColumnSortInfo>
    {
        readonly ColumnView view;
        internal GridColumnSortInfoCollection(ColumnView view) { this.view = view; }
        List<GridColumnSortInfo> Items { get { return view.Columns.Where(c => c.SortOrder != ColumnSortOrder.None).OrderBy(c => c.SortIndex).Select(c => new GridColumnSortInfo(c, c.SortOrder)).ToList(); } }
        public int Count { get { return Items.Count; } }
        public GridColumnSortInfo this[int index] { get { return Items[index]; } }
        public void Add(GridColumn column, ColumnSortOrder order) { column.sortIndex = Count; column.SortOrder = order; view.OnSortChanged(); }
        public void Add(GridColumnSortInfo info) { Add(info.Column, info.SortOrder); }
        public void Clear() { view.ClearSorting(); }
        public void ClearAndAddRange(GridColumnSortInfo[] infos) { view.ClearSorting(); foreach (var i in infos) Add(i); }
        public IEnumerator<GridColumnSortInfo> GetEnumerator() { return Items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return Items.GetEnumerator(); }
    }
}
