// Stand-in for DevExpress WinForms (DevExpress.XtraEditors.Controls item collections), written from the suite's callers.
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>Item list with change notification (editors rebuild their WinForms list from it).</summary>
    public abstract class ItemCollectionBase : CollectionBase
    {
        int lockCount;
        public event CollectionChangeEventHandler CollectionChanged;
        public void BeginUpdate() { lockCount++; }
        public void EndUpdate() { if (--lockCount <= 0) { lockCount = 0; RaiseChanged(); } }
        /// <summary>
        /// Every change is reported as a single Refresh with no element, including each separate
        /// add or remove, whereas DevExpress reports a single add or remove with its own action and
        /// item. Inside BeginUpdate/EndUpdate nothing is raised until the count returns to zero;
        /// the final EndUpdate then raises even if no item changed.
        /// </summary>
        protected void RaiseChanged() { if (lockCount == 0) CollectionChanged?.Invoke(this, new CollectionChangeEventArgs(CollectionChangeAction.Refresh, null)); }
        protected override void OnInsertComplete(int index, object value) { RaiseChanged(); }
        protected override void OnRemoveComplete(int index, object value) { RaiseChanged(); }
        protected override void OnSetComplete(int index, object oldValue, object newValue) { RaiseChanged(); }
        protected override void OnClearComplete() { RaiseChanged(); }
        public int IndexOf(object item) { return List.IndexOf(item); }
        public bool Contains(object item) { return List.Contains(item); }
        public void Remove(object item) { if (List.Contains(item)) List.Remove(item); }
        public void Insert(int index, object item) { List.Insert(index, item); }
        protected void AddRangeCore(IEnumerable items) { BeginUpdate(); try { foreach (var i in items) List.Add(i); } finally { EndUpdate(); } }
        public object[] ToArray() { var a = new object[Count]; List.CopyTo(a, 0); return a; }
    }

    public class ComboBoxItemCollection : ItemCollectionBase
    {
        public object this[int index] { get { return List[index]; } set { List[index] = value; } }
        public int Add(object item) { return List.Add(item); }
        public void AddRange(object[] items) { AddRangeCore(items); }
        public void AddRange(ICollection items) { AddRangeCore(items); }
        public void Assign(ComboBoxItemCollection source) { BeginUpdate(); Clear(); AddRangeCore(source); EndUpdate(); }
    }

    public class ComboBoxItem
    {
        public ComboBoxItem() { }
        public ComboBoxItem(object value) { Value = value; }
        public object Value { get; set; }
        public override string ToString() { return Convert.ToString(Value); }
    }

    /// <summary>An image combo item: caption, value, image index.</summary>
    public class ImageComboBoxItem
    {
        public ImageComboBoxItem() { ImageIndex = -1; Description = ""; }
        public ImageComboBoxItem(object value) : this() { Value = value; Description = Convert.ToString(value); }
        public ImageComboBoxItem(object value, int imageIndex) : this(value) { ImageIndex = imageIndex; }
        public ImageComboBoxItem(string description, object value) : this() { Description = description; Value = value; }
        public ImageComboBoxItem(string description, int imageIndex) : this() { Description = description; Value = description; ImageIndex = imageIndex; }
        public ImageComboBoxItem(string description, object value, int imageIndex) : this(description, value) { ImageIndex = imageIndex; }
        public string Description { get; set; }
        public object Value { get; set; }
        public int ImageIndex { get; set; }
        public object Tag { get; set; }
        public override string ToString() { return Description ?? Convert.ToString(Value); }
    }

    public class ImageComboBoxItemCollection : ComboBoxItemCollection
    {
        public new ImageComboBoxItem this[int index] { get { return List[index] as ImageComboBoxItem; } set { List[index] = value; } }
        public int Add(ImageComboBoxItem item) { return List.Add(item); }
        public void AddRange(ImageComboBoxItem[] items) { AddRangeCore(items); }
        public ImageComboBoxItem GetItem(object value)
        {
            foreach (var o in List) { var i = o as ImageComboBoxItem; if (i != null && ValuesEqual(i.Value, value)) return i; }
            return null;
        }
        public int IndexOfValue(object value) { var i = GetItem(value); return i == null ? -1 : List.IndexOf(i); }
        public void AddEnum(Type enumType) { BeginUpdate(); foreach (var v in Enum.GetValues(enumType)) List.Add(new ImageComboBoxItem(v.ToString(), v)); EndUpdate(); }
        internal static bool ValuesEqual(object a, object b)
        {
            if (Equals(a, b)) return true;
            if (a == null || b == null || a is DBNull || b is DBNull) return false;
            return string.Equals(Convert.ToString(a), Convert.ToString(b));
        }
    }

    /// <summary>A radio group item: value and caption.</summary>
    public class RadioGroupItem
    {
        public RadioGroupItem() { Enabled = true; Description = ""; }
        public RadioGroupItem(object value, string description) : this() { Value = value; Description = description; }
        public RadioGroupItem(object value, string description, bool enabled) : this(value, description) { Enabled = enabled; }
        public object Value { get; set; }
        public string Description { get; set; }
        public bool Enabled { get; set; }
        public object Tag { get; set; }
        public override string ToString() { return Description; }
    }
    public class RadioGroupItemCollection : ItemCollectionBase
    {
        public RadioGroupItem this[int index] { get { return (RadioGroupItem)List[index]; } set { List[index] = value; } }
        public int Add(RadioGroupItem item) { return List.Add(item); }
        public void AddRange(RadioGroupItem[] items) { AddRangeCore(items); }
        public int GetItemIndexByValue(object value)
        {
            for (int i = 0; i < Count; i++) if (ImageComboBoxItemCollection.ValuesEqual(this[i].Value, value)) return i;
            return -1;
        }
    }

    /// <summary>A checked list item: value, caption, check state.</summary>
    public class CheckedListBoxItem
    {
        public CheckedListBoxItem() { Enabled = true; }
        public CheckedListBoxItem(object value) : this() { Value = value; }
        public CheckedListBoxItem(object value, bool isChecked) : this(value) { CheckState = isChecked ? CheckState.Checked : CheckState.Unchecked; }
        public CheckedListBoxItem(object value, CheckState state) : this(value) { CheckState = state; }
        public CheckedListBoxItem(object value, string description) : this(value) { Description = description; }
        public CheckedListBoxItem(object value, string description, CheckState state) : this(value, description) { CheckState = state; }
        public CheckedListBoxItem(object value, string description, CheckState state, bool enabled) : this(value, description, state) { Enabled = enabled; }
        public object Value { get; set; }
        public string Description { get; set; }
        public CheckState CheckState { get; set; }
        public bool Enabled { get; set; }
        public object Tag { get; set; }
        public override string ToString() { return string.IsNullOrEmpty(Description) ? Convert.ToString(Value) : Description; }
    }
    public class CheckedListBoxItemCollection : ItemCollectionBase
    {
        public CheckedListBoxItem this[int index] { get { return (CheckedListBoxItem)List[index]; } set { List[index] = value; } }
        public int Add(CheckedListBoxItem item) { return List.Add(item); }
        public int Add(object value) { return List.Add(value as CheckedListBoxItem ?? new CheckedListBoxItem(value)); }
        public int Add(object value, bool isChecked) { return List.Add(new CheckedListBoxItem(value, isChecked)); }
        public int Add(object value, string description) { return List.Add(new CheckedListBoxItem(value, description)); }
        public int Add(object value, CheckState state, bool enabled) { return List.Add(new CheckedListBoxItem(value, null, state, enabled)); }
        public void AddRange(CheckedListBoxItem[] items) { AddRangeCore(items); }
        public void AddRange(object[] items) { BeginUpdate(); foreach (var i in items) Add(i); EndUpdate(); }
        public CheckedListBoxItem this[object value] { get { foreach (CheckedListBoxItem i in List) if (Equals(i.Value, value)) return i; return null; } }
    }

    /// <summary>A list box item (value, description).</summary>
    public class ListBoxItem
    {
        public ListBoxItem() { }
        public ListBoxItem(object value) { Value = value; }
        public ListBoxItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; set; }
        public string Description { get; set; }
        public object Tag { get; set; }
        public override string ToString() { return string.IsNullOrEmpty(Description) ? Convert.ToString(Value) : Description; }
    }
    public class ListBoxItemCollection : ItemCollectionBase
    {
        public object this[int index] { get { return List[index]; } set { List[index] = value; } }
        public int Add(object item) { return List.Add(item); }
        public void AddRange(object[] items) { AddRangeCore(items); }
        public void AddRange(ICollection items) { AddRangeCore(items); }
    }

    public class ImageListBoxItem : ListBoxItem
    {
        public ImageListBoxItem() { ImageIndex = -1; }
        public ImageListBoxItem(object value) : base(value) { ImageIndex = -1; }
        public ImageListBoxItem(object value, int imageIndex) : base(value) { ImageIndex = imageIndex; }
        public ImageListBoxItem(object value, string description, int imageIndex) : base(value, description) { ImageIndex = imageIndex; }
        public int ImageIndex { get; set; }
    }
    public class ImageListBoxItemCollection : ListBoxItemCollection
    {
        public new ImageListBoxItem this[int index] { get { return List[index] as ImageListBoxItem; } }
        public int Add(object value, int imageIndex) { return List.Add(new ImageListBoxItem(value, imageIndex)); }
        public void AddRange(ImageListBoxItem[] items) { AddRangeCore(items); }
    }

    /// <summary>A column of a lookup's dropdown list.</summary>
    public class LookUpColumnInfo
    {
        public LookUpColumnInfo() { Visible = true; Width = 20; Caption = ""; FieldName = ""; FormatString = ""; }
        public LookUpColumnInfo(string fieldName) : this() { FieldName = fieldName; Caption = fieldName; }
        public LookUpColumnInfo(string fieldName, int width) : this(fieldName) { Width = width; }
        public LookUpColumnInfo(string fieldName, string caption) : this(fieldName) { Caption = caption; }
        public LookUpColumnInfo(string fieldName, string caption, int width) : this(fieldName, caption) { Width = width; }
        public LookUpColumnInfo(string fieldName, int width, string caption) : this(fieldName, caption, width) { }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment)
            : this(fieldName, caption, width) { FormatType = formatType; FormatString = formatString; Visible = visible; Alignment = alignment; }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment, DevExpress.Data.ColumnSortOrder sortOrder)
            : this(fieldName, caption, width, formatType, formatString, visible, alignment) { SortOrder = sortOrder; }
        public string FieldName { get; set; }
        public string Caption { get; set; }
        public int Width { get; set; }
        public bool Visible { get; set; }
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; }
        public HorzAlignment Alignment { get; set; }
        public DevExpress.Data.ColumnSortOrder SortOrder { get; set; }
        public override string ToString() { return FieldName; }
    }
    public class LookUpColumnInfoCollection : ItemCollectionBase
    {
        public LookUpColumnInfo this[int index] { get { return (LookUpColumnInfo)List[index]; } }
        public LookUpColumnInfo this[string fieldName] { get { foreach (LookUpColumnInfo c in List) if (string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c; return null; } }
        public int Add(LookUpColumnInfo column) { return List.Add(column); }
        public void AddRange(LookUpColumnInfo[] columns) { AddRangeCore(columns); }
        public int VisibleCount { get { int n = 0; foreach (LookUpColumnInfo c in List) if (c.Visible) n++; return n; } }
    }
}

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None = 0, Ascending = 1, Descending = 2 }
    public enum UnboundColumnType { Bound = 0, Integer, Decimal, DateTime, String, Boolean, Object }

}
