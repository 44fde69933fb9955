// Stand-in for DevExpress WinForms (DevExpress.XtraEditors.Repository), written from the suite's callers.
// A RepositoryItem holds an editor's settings; editors expose theirs as Properties, grids use them as cell editors.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None = 0, Simple, Regular, RegEx, Numeric, DateTime, DateTimeAdvancingCaret, Custom }
    public enum AutoCompleteType { Default, None, Strong, Optimistic }
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class MaskProperties
    {
        /// <summary>
        /// Only EditMask gets a value here, so PlaceHolder stays '\0' and ShowPlaceHolders,
        /// IgnoreMaskBlank and SaveLiteral stay false; DevExpress defaults PlaceHolder to '_' and
        /// those three flags to true.
        /// </summary>
        public MaskProperties() { EditMask = ""; }
        public string EditMask { get; set; }
        public MaskType MaskType { get; set; }
        public bool UseMaskAsDisplayFormat { get; set; }
        public bool BeepOnError { get; set; }
        public bool IgnoreMaskBlank { get; set; }
        public bool SaveLiteral { get; set; }
        public bool ShowPlaceHolders { get; set; }
        public char PlaceHolder { get; set; }
        public AutoCompleteType AutoComplete { get; set; }
        /// <summary>
        /// This Assign copies only EditMask, MaskType and UseMaskAsDisplayFormat, and skips the
        /// other mask settings; DevExpress's MaskProperties.Assign copies all of them.
        /// </summary>
        public void Assign(MaskProperties m) { if (m == null) return; EditMask = m.EditMask; MaskType = m.MaskType; UseMaskAsDisplayFormat = m.UseMaskAsDisplayFormat; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>Base settings of every editor; raises the editor-level events on behalf of its owner editor.</summary>
    [ToolboxItem(false)]
    public partial class RepositoryItem : Component, ISupportInitialize
    {
        int lockEvents, lockUpdate;
        public RepositoryItem()
        {
            Appearance = new AppearanceObject(); AppearanceDisabled = new AppearanceObject(); AppearanceFocused = new AppearanceObject();
            AppearanceReadOnly = new AppearanceObject(); AppearanceDropDown = new AppearanceObject();
            DisplayFormat = new FormatInfo(); EditFormat = new FormatInfo();
            LookAndFeel = new UserLookAndFeel(this);
            AutoHeight = true; AllowFocused = true; Enabled = true; NullText = "";
        }
        public BaseEdit OwnerEdit { get; internal set; }
        public virtual string EditorTypeName { get { return GetType().Name.Replace("RepositoryItem", ""); } }
        public string Name { get; set; }
        public object Tag { get; set; }
        public AppearanceObject Appearance { get; private set; }
        public AppearanceObject AppearanceDisabled { get; private set; }
        public AppearanceObject AppearanceFocused { get; private set; }
        public AppearanceObject AppearanceReadOnly { get; private set; }
        public AppearanceObject AppearanceDropDown { get; private set; }
        public FormatInfo DisplayFormat { get; private set; }
        public FormatInfo EditFormat { get; private set; }
        public UserLookAndFeel LookAndFeel { get; private set; }
        public BorderStyles BorderStyle { get { return borderStyle; } set { borderStyle = value; OnPropertiesChanged(); } }
        BorderStyles borderStyle;
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; OnPropertiesChanged(); } }
        bool readOnly;
        public bool Enabled { get; set; }
        public bool AutoHeight { get; set; }
        public bool AllowFocused { get; set; }
        public string NullText { get; set; }
        public DefaultBoolean AllowHtmlDraw { get; set; }
        public DefaultBoolean AllowMouseWheel { get; set; }
        public ExportMode ExportMode { get; set; }
        public string AccessibleName { get; set; }
        public string AccessibleDescription { get; set; }
        public AccessibleRole AccessibleRole { get; set; }
        /// <summary>
        /// In this stub IsLoading is always false, and BeginInit and EndInit below keep no state.
        /// In DevExpress, IsLoading is true between BeginInit and EndInit.
        /// </summary>
        public bool IsLoading { get { return false; } }
        public bool IsLockUpdate { get { return lockUpdate > 0; } }
        protected bool IsLockEvents { get { return lockEvents > 0; } }

        public void LockEvents() { lockEvents++; }
        public void UnLockEvents() { if (lockEvents > 0) lockEvents--; }
        public void BeginUpdate() { lockUpdate++; }
        public void EndUpdate() { if (lockUpdate > 0 && --lockUpdate == 0) OnPropertiesChanged(); }
        public void BeginInit() { }
        public void EndInit() { }
        public void CancelUpdate() { if (lockUpdate > 0) lockUpdate--; }

        /// <summary>Tells the owner editor that its settings changed.</summary>
        protected internal virtual void OnPropertiesChanged() { if (lockUpdate == 0) OwnerEdit?.OnPropertiesChanged(); }

        /// <summary>Makes an editor that uses a copy of these settings (for grids' in-place editing).</summary>
        public virtual BaseEdit CreateEditor() { return null; }

        public virtual void Assign(RepositoryItem item)
        {
            if (item == null) return;
            // plain settings (read/write properties both items have), then the parts below
            lockUpdate++;
            try
            {
                foreach (var p in item.GetType().GetProperties(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance))
                {
                    if (!p.CanRead || !p.CanWrite || p.GetIndexParameters().Length > 0 || p.DeclaringType == typeof(Component) || !p.DeclaringType.IsAssignableFrom(GetType())) continue;
                    if (p.Name == "Site") continue;
                    try { p.SetValue(this, p.GetValue(item, null), null); } catch (System.Reflection.TargetInvocationException) { } catch (ArgumentException) { }
                }
            }
            finally { lockUpdate--; }
            Appearance.Assign(item.Appearance); DisplayFormat.Assign(item.DisplayFormat); EditFormat.Assign(item.EditFormat);
            borderStyle = item.borderStyle; readOnly = item.readOnly; Enabled = item.Enabled; AutoHeight = item.AutoHeight; AllowFocused = item.AllowFocused; NullText = item.NullText;
            Tag = item.Tag; Name = item.Name;
            CopyHandlers(item);
        }
        public virtual RepositoryItem Clone() { var r = (RepositoryItem)Activator.CreateInstance(GetType()); r.Assign(this); return r; }

        /// <summary>Text a value shows as (DisplayFormat, then CustomDisplayText).</summary>
        public virtual string GetDisplayText(object editValue) { return GetDisplayText(DisplayFormat, editValue); }
        public virtual string GetDisplayText(FormatInfo format, object editValue)
        {
            string text = (editValue == null || editValue is DBNull) ? NullText ?? "" : (format ?? DisplayFormat).GetDisplayText(editValue);
            if (customDisplayText != null) { var e = new CustomDisplayTextEventArgs(editValue, text); customDisplayText(this, e); text = e.DisplayText; }
            return text;
        }

        // ---- events (editor events are raised here too, with the editor as sender) ----
        EventHandler editValueChanged, click, doubleClick, enter, leave, validated, propertiesChanged;
        ChangingEventHandler editValueChanging;
        KeyEventHandler keyDown, keyUp; KeyPressEventHandler keyPress;
        MouseEventHandler mouseDown, mouseUp, mouseMove, mouseWheel;
        EventHandler mouseEnter, mouseLeave, mouseHover;
        CancelEventHandler validating;
        ConvertEditValueEventHandler parseEditValue, formatEditValue;
        CustomDisplayTextEventHandler customDisplayText;
        public event EventHandler EditValueChanged { add { editValueChanged += value; } remove { editValueChanged -= value; } }
        public event ChangingEventHandler EditValueChanging { add { editValueChanging += value; } remove { editValueChanging -= value; } }
        public event EventHandler Click { add { click += value; } remove { click -= value; } }
        public event EventHandler DoubleClick { add { doubleClick += value; } remove { doubleClick -= value; } }
        public event EventHandler Enter { add { enter += value; } remove { enter -= value; } }
        public event EventHandler Leave { add { leave += value; } remove { leave -= value; } }
        public event EventHandler Validated { add { validated += value; } remove { validated -= value; } }
        public event EventHandler PropertiesChanged { add { propertiesChanged += value; } remove { propertiesChanged -= value; } }
        public event KeyEventHandler KeyDown { add { keyDown += value; } remove { keyDown -= value; } }
        public event KeyEventHandler KeyUp { add { keyUp += value; } remove { keyUp -= value; } }
        public event KeyPressEventHandler KeyPress { add { keyPress += value; } remove { keyPress -= value; } }
        public event MouseEventHandler MouseDown { add { mouseDown += value; } remove { mouseDown -= value; } }
        public event MouseEventHandler MouseUp { add { mouseUp += value; } remove { mouseUp -= value; } }
        public event MouseEventHandler MouseMove { add { mouseMove += value; } remove { mouseMove -= value; } }
        public event MouseEventHandler MouseWheel { add { mouseWheel += value; } remove { mouseWheel -= value; } }
        public event EventHandler MouseEnter { add { mouseEnter += value; } remove { mouseEnter -= value; } }
        public event EventHandler MouseLeave { add { mouseLeave += value; } remove { mouseLeave -= value; } }
        public event EventHandler MouseHover { add { mouseHover += value; } remove { mouseHover -= value; } }
        public event CancelEventHandler Validating { add { validating += value; } remove { validating -= value; } }
        public event ConvertEditValueEventHandler ParseEditValue { add { parseEditValue += value; } remove { parseEditValue -= value; } }
        public event ConvertEditValueEventHandler FormatEditValue { add { formatEditValue += value; } remove { formatEditValue -= value; } }
        public event CustomDisplayTextEventHandler CustomDisplayText { add { customDisplayText += value; } remove { customDisplayText -= value; } }

        protected virtual void CopyHandlers(RepositoryItem s)
        {
            editValueChanged = s.editValueChanged; editValueChanging = s.editValueChanging; click = s.click; doubleClick = s.doubleClick;
            enter = s.enter; leave = s.leave; validated = s.validated; keyDown = s.keyDown; keyUp = s.keyUp; keyPress = s.keyPress;
            mouseDown = s.mouseDown; mouseUp = s.mouseUp; mouseMove = s.mouseMove; validating = s.validating;
            mouseEnter = s.mouseEnter; mouseLeave = s.mouseLeave; mouseHover = s.mouseHover; mouseWheel = s.mouseWheel;
            parseEditValue = s.parseEditValue; formatEditValue = s.formatEditValue; customDisplayText = s.customDisplayText;
        }

        public void RaiseEditValueChanged(object sender, EventArgs e) { if (!IsLockEvents) editValueChanged?.Invoke(sender, e); }
        public void RaiseEditValueChanging(object sender, ChangingEventArgs e) { if (!IsLockEvents) editValueChanging?.Invoke(sender, e); }
        public void RaiseClick(object sender, EventArgs e) { click?.Invoke(sender, e); }
        public void RaiseDoubleClick(object sender, EventArgs e) { doubleClick?.Invoke(sender, e); }
        public void RaiseEnter(object sender, EventArgs e) { enter?.Invoke(sender, e); }
        public void RaiseLeave(object sender, EventArgs e) { leave?.Invoke(sender, e); }
        public void RaiseValidated(object sender, EventArgs e) { validated?.Invoke(sender, e); }
        public void RaiseKeyDown(object sender, KeyEventArgs e) { keyDown?.Invoke(sender, e); }
        public void RaiseKeyUp(object sender, KeyEventArgs e) { keyUp?.Invoke(sender, e); }
        public void RaiseKeyPress(object sender, KeyPressEventArgs e) { keyPress?.Invoke(sender, e); }
        public void RaiseMouseDown(object sender, MouseEventArgs e) { mouseDown?.Invoke(sender, e); }
        public void RaiseMouseUp(object sender, MouseEventArgs e) { mouseUp?.Invoke(sender, e); }
        public void RaiseMouseMove(object sender, MouseEventArgs e) { mouseMove?.Invoke(sender, e); }
        public void RaiseMouseEnter(object sender, EventArgs e) { mouseEnter?.Invoke(sender, e); }
        public void RaiseMouseLeave(object sender, EventArgs e) { mouseLeave?.Invoke(sender, e); }
        public void RaiseMouseWheel(object sender, MouseEventArgs e) { mouseWheel?.Invoke(sender, e); }
        public void RaiseValidating(object sender, CancelEventArgs e) { validating?.Invoke(sender, e); }
        public object RaiseParseEditValue(object sender, object value)
        {
            if (parseEditValue == null) return value;
            var e = new ConvertEditValueEventArgs(value); parseEditValue(sender, e); return e.Value;
        }
    }

    public enum ExportMode { Default, Value, DisplayText }

    /// <summary>The repository items of a grid/bar manager/persistent repository.</summary>
    public class RepositoryItemCollection : CollectionBase
    {
        public RepositoryItemCollection() { }
        public RepositoryItemCollection(object owner) { Owner = owner; }
        public object Owner { get; private set; }
        public RepositoryItem this[int index] { get { return (RepositoryItem)List[index]; } }
        public RepositoryItem this[string name] { get { foreach (RepositoryItem r in List) if (r.Name == name) return r; return null; } }
        public int Add(RepositoryItem item) { return List.Contains(item) ? List.IndexOf(item) : List.Add(item); }
        public RepositoryItem Add(string editorTypeName)
        {
            var t = Type.GetType("DevExpress.XtraEditors.Repository.RepositoryItem" + editorTypeName);
            var r = t == null ? new RepositoryItem() : (RepositoryItem)Activator.CreateInstance(t);
            Add(r); return r;
        }
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(RepositoryItem item) { List.Remove(item); }
        public int IndexOf(RepositoryItem item) { return List.IndexOf(item); }
        public bool Contains(RepositoryItem item) { return List.Contains(item); }
    }

    public class PersistentRepository : Component
    {
        public PersistentRepository() { Items = new RepositoryItemCollection(this); }
        public PersistentRepository(IContainer container) : this() { container?.Add(this); }
        public RepositoryItemCollection Items { get; private set; }
    }

    // ---------------- text-based items ----------------
    public partial class RepositoryItemTextEdit : RepositoryItem
    {
        int maxLength; char passwordChar; CharacterCasing casing;
        public RepositoryItemTextEdit() { Mask = new DevExpress.XtraEditors.Mask.MaskProperties(); ValidateOnEnterKey = false; }
        public int MaxLength { get { return maxLength; } set { maxLength = value; OnPropertiesChanged(); } }
        public char PasswordChar { get { return passwordChar; } set { passwordChar = value; OnPropertiesChanged(); } }
        public bool UseSystemPasswordChar { get; set; }
        public CharacterCasing CharacterCasing { get { return casing; } set { casing = value; OnPropertiesChanged(); } }
        public DevExpress.XtraEditors.Mask.MaskProperties Mask { get; private set; }
        public bool ValidateOnEnterKey { get; set; }
        public bool AllowNullInput { get; set; }
        public string NullValuePrompt { get; set; }
        public bool NullValuePromptShowForEmptyValue { get; set; }
        public bool HideSelection { get; set; }
        public HorzAlignment TextAlignment { get; set; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var t = item as RepositoryItemTextEdit; if (t == null) return;
            maxLength = t.maxLength; passwordChar = t.passwordChar; casing = t.casing; Mask.Assign(t.Mask); ValidateOnEnterKey = t.ValidateOnEnterKey;
        }
    }

    public partial class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public RepositoryItemMemoEdit() { ScrollBars = ScrollBars.Vertical; WordWrap = true; AcceptsReturn = true; }
        public ScrollBars ScrollBars { get; set; }
        public bool WordWrap { get; set; }
        public bool AcceptsReturn { get; set; }
        public bool AcceptsTab { get; set; }
        public int LinesCount { get; set; }
    }

    public partial class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        TextEditStyles textEditStyle;
        public RepositoryItemButtonEdit()
        {
            Buttons = new EditorButtonCollection();
            Buttons.CollectionChanged += (s, e) => OnPropertiesChanged();
            AddDefaultButtons();
            Buttons.HoldsDefaultButtons = Buttons.Count > 0;
        }
        protected virtual void AddDefaultButtons() { Buttons.Add(new EditorButton(ButtonPredefines.Ellipsis)); }
        public EditorButtonCollection Buttons { get; private set; }
        public TextEditStyles TextEditStyle { get { return textEditStyle; } set { textEditStyle = value; OnPropertiesChanged(); } }
        public BorderStyles ButtonsStyle { get; set; }
        ButtonPressedEventHandler buttonClick, buttonPressed;
        public event ButtonPressedEventHandler ButtonClick { add { buttonClick += value; } remove { buttonClick -= value; } }
        public event ButtonPressedEventHandler ButtonPressed { add { buttonPressed += value; } remove { buttonPressed -= value; } }
        public void RaiseButtonClick(object sender, ButtonPressedEventArgs e) { buttonClick?.Invoke(sender, e); }
        public void RaiseButtonPressed(object sender, ButtonPressedEventArgs e) { buttonPressed?.Invoke(sender, e); }
        protected override void CopyHandlers(RepositoryItem s)
        {
            base.CopyHandlers(s);
            var b = s as RepositoryItemButtonEdit; if (b != null) { buttonClick = b.buttonClick; buttonPressed = b.buttonPressed; }
        }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var b = item as RepositoryItemButtonEdit; if (b == null) return;
            textEditStyle = b.textEditStyle; Buttons.HoldsDefaultButtons = false; Buttons.Clear(); foreach (EditorButton eb in b.Buttons) Buttons.Add(eb);
        }
    }

    /// <summary>Settings shared by editors with a dropdown.</summary>
    public partial class RepositoryItemPopupBase : RepositoryItemButtonEdit
    {
        public RepositoryItemPopupBase() { ShowDropDown = ShowDropDown.SingleClick; PopupSizeable = true; }
        protected override void AddDefaultButtons() { Buttons.Add(new EditorButton(ButtonPredefines.Combo)); }
        public ShowDropDown ShowDropDown { get; set; }
        public bool PopupSizeable { get; set; }
        public Size PopupFormSize { get; set; }
        public Size PopupFormMinSize { get; set; }
        public bool ShowPopupShadow { get; set; }
        public bool ShowPopupCloseButton { get; set; }
        public bool CloseOnOuterMouseClick { get; set; }
        public PopupBorderStyles PopupBorderStyle { get; set; }
        public ResizeMode PopupResizeMode { get; set; }
        public event EventHandler Popup;
        public event CancelEventHandler QueryPopUp;
        public event CancelEventHandler QueryCloseUp;
        public event CloseUpEventHandler CloseUp;
        public event ClosedEventHandler Closed;
        public void RaisePopup(object sender) { Popup?.Invoke(sender, EventArgs.Empty); }
        public bool RaiseQueryPopUp(object sender) { var e = new CancelEventArgs(); QueryPopUp?.Invoke(sender, e); return !e.Cancel; }
        public bool RaiseQueryCloseUp(object sender) { var e = new CancelEventArgs(); QueryCloseUp?.Invoke(sender, e); return !e.Cancel; }
        public void RaiseCloseUp(object sender, CloseUpEventArgs e) { CloseUp?.Invoke(sender, e); }
        public void RaiseClosed(object sender, ClosedEventArgs e) { Closed?.Invoke(sender, e); }
    }

    public partial class RepositoryItemComboBox : RepositoryItemPopupBase
    {
        public RepositoryItemComboBox()
        {
            Items = CreateItemCollection(); Items.CollectionChanged += (s, e) => OnPropertiesChanged();
            DropDownRows = 7; AutoComplete = true;
        }
        protected virtual ComboBoxItemCollection CreateItemCollection() { return new ComboBoxItemCollection(); }
        /// <summary>The item itself (callers reach the settings through Properties as on an editor).</summary>
        public RepositoryItemComboBox Properties { get { return this; } }
        public ComboBoxItemCollection Items { get; private set; }
        public int DropDownRows { get; set; }
        public bool Sorted { get; set; }
        public bool CaseSensitiveSearch { get; set; }
        public bool AutoComplete { get; set; }
        public bool ImmediatePopup { get; set; }
        public bool HotTrackItems { get; set; }
        public bool UseCtrlScroll { get; set; }
        public int DropDownItemHeight { get; set; }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        public event DevExpress.XtraEditors.Controls.ListBoxDrawItemEventHandler DrawItem;
        public void RaiseSelectedIndexChanged(object sender, EventArgs e) { SelectedIndexChanged?.Invoke(sender, e); }
        public void RaiseSelectedValueChanged(object sender, EventArgs e) { SelectedValueChanged?.Invoke(sender, e); }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var c = item as RepositoryItemComboBox; if (c == null) return;
            Items.Assign(c.Items); DropDownRows = c.DropDownRows; Sorted = c.Sorted;
        }
    }

    public partial class RepositoryItemMRUEdit : RepositoryItemComboBox
    {
        public RepositoryItemMRUEdit() { MaxItemCount = 10; }
        public int MaxItemCount { get; set; }
        public event EventHandler AddingMRUItem;
    }

    public partial class RepositoryItemImageComboBox : RepositoryItemComboBox
    {
        protected override ComboBoxItemCollection CreateItemCollection() { return new ImageComboBoxItemCollection(); }
        public new ImageComboBoxItemCollection Items { get { return (ImageComboBoxItemCollection)base.Items; } }
        public object SmallImages { get; set; }
        public object LargeImages { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            var i = Items.GetItem(editValue);
            return i != null ? i.Description : base.GetDisplayText(format, editValue);
        }
    }

    /// <summary>Settings of list-bound lookups: DataSource, DisplayMember, ValueMember.</summary>
    public partial class RepositoryItemLookUpEditBase : RepositoryItemPopupBase
    {
        object dataSource; string displayMember = "", valueMember = "";
        public object DataSource { get { return dataSource; } set { dataSource = value; OnPropertiesChanged(); } }
        public string DisplayMember { get { return displayMember; } set { displayMember = value ?? ""; OnPropertiesChanged(); } }
        public string ValueMember { get { return valueMember; } set { valueMember = value ?? ""; OnPropertiesChanged(); } }
        public event ProcessNewValueEventHandler ProcessNewValue;
        public bool RaiseProcessNewValue(object sender, ProcessNewValueEventArgs e) { ProcessNewValue?.Invoke(sender, e); return e.Handled; }

        /// <summary>The rows of the data source as a list (DataTable/DataView/IList/IListSource).</summary>
        public IList GetRows()
        {
            object ds = dataSource;
            var src = ds as IListSource; if (src != null) ds = src.GetList();
            var dset = ds as DataSet; if (dset != null) ds = dset.Tables.Count > 0 ? dset.Tables[0].DefaultView : null;
            return ds as IList ?? new object[0];
        }
        static object GetMember(object row, string member)
        {
            if (row == null) return null;
            if (string.IsNullOrEmpty(member)) return row is DataRowView ? ((DataRowView)row)[0] : row;
            var drv = row as DataRowView;
            if (drv != null) return drv.Row.Table.Columns.Contains(member) ? drv[member] : null;
            var dr = row as DataRow;
            if (dr != null) return dr.Table.Columns.Contains(member) ? dr[member] : null;
            var p = TypeDescriptor.GetProperties(row)[member];
            return p == null ? null : p.GetValue(row);
        }
        public object GetRowValue(object row, string member) { return GetMember(row, member); }
        public int GetIndexByKeyValue(object keyValue)
        {
            var rows = GetRows();
            for (int i = 0; i < rows.Count; i++) if (ImageComboBoxItemCollection.ValuesEqual(GetMember(rows[i], valueMember), keyValue)) return i;
            return -1;
        }
        public int GetIndexByDisplayValue(object displayValue)
        {
            var rows = GetRows();
            for (int i = 0; i < rows.Count; i++) if (ImageComboBoxItemCollection.ValuesEqual(GetMember(rows[i], displayMember), displayValue)) return i;
            return -1;
        }
        public object GetDataSourceRowByKeyValue(object keyValue) { int i = GetIndexByKeyValue(keyValue); return i < 0 ? null : GetRows()[i]; }
        public object GetDataSourceRowByDisplayValue(object displayValue) { int i = GetIndexByDisplayValue(displayValue); return i < 0 ? null : GetRows()[i]; }
        public object GetDataSourceValue(string fieldName, int rowIndex) { var rows = GetRows(); return rowIndex >= 0 && rowIndex < rows.Count ? GetMember(rows[rowIndex], fieldName) : null; }
        public object GetKeyValue(int rowIndex) { return GetDataSourceValue(valueMember, rowIndex); }
        public object GetDisplayValueByKeyValue(object keyValue) { var r = GetDataSourceRowByKeyValue(keyValue); return r == null ? null : GetMember(r, displayMember); }
        public object GetKeyValueByDisplayValue(object displayValue) { var r = GetDataSourceRowByDisplayValue(displayValue); return r == null ? null : GetMember(r, valueMember); }
        public object GetKeyValueByDisplayText(string text) { return GetKeyValueByDisplayValue(text); }
        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            if (editValue == null || editValue is DBNull) return NullText ?? "";
            var r = GetDataSourceRowByKeyValue(editValue);
            if (r == null) return NullText ?? "";
            return base.GetDisplayText(format, GetMember(r, displayMember));
        }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var l = item as RepositoryItemLookUpEditBase; if (l == null) return;
            dataSource = l.dataSource; displayMember = l.displayMember; valueMember = l.valueMember; ProcessNewValue = l.ProcessNewValue;
        }
    }

    public partial class RepositoryItemLookUpEdit : RepositoryItemLookUpEditBase
    {
        public RepositoryItemLookUpEdit()
        {
            Columns = new LookUpColumnInfoCollection(); Columns.CollectionChanged += (s, e) => OnPropertiesChanged();
            ShowHeader = true; ShowFooter = true; DropDownRows = 7; SortColumnIndex = -1; AutoSearchColumnIndex = 0;
        }
        public LookUpColumnInfoCollection Columns { get; private set; }
        public bool ShowHeader { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowLines { get; set; }
        public int DropDownRows { get; set; }
        public int PopupWidth { get; set; }
        public int SortColumnIndex { get; set; }
        public int AutoSearchColumnIndex { get; set; }
        public bool CaseSensitiveSearch { get; set; }
        public bool HotTrackItems { get; set; }
        public SearchMode SearchMode { get; set; }
        public BestFitMode BestFitMode { get; set; }
        public HorzAlignment HeaderAlignment { get; set; }
        public event EventHandler ListChanged;
        /// <summary>The item itself (callers reach the settings through Properties as on an editor).</summary>
        public RepositoryItemLookUpEdit Properties { get { return this; } }
        public bool ImmediatePopup { get; set; }
        /// <summary>One column per field of the data source.</summary>
        public void PopulateColumns()
        {
            Columns.BeginUpdate(); Columns.Clear();
            foreach (PropertyDescriptor p in GetItemProperties()) Columns.Add(new LookUpColumnInfo(p.Name, p.DisplayName));
            Columns.EndUpdate();
        }
        PropertyDescriptorCollection GetItemProperties()
        {
            var l = GetRows() as ITypedList;
            if (l != null) return l.GetItemProperties(null);
            var rows = GetRows();
            return rows.Count > 0 ? TypeDescriptor.GetProperties(rows[0]) : PropertyDescriptorCollection.Empty;
        }
        /// <summary>
        /// ForceInitialize does nothing in this stub. In DevExpress it makes the lookup finish its
        /// pending initialization.
        /// </summary>
        public void ForceInitialize() { }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var l = item as RepositoryItemLookUpEdit; if (l == null) return;
            Columns.BeginUpdate(); Columns.Clear(); foreach (LookUpColumnInfo c in l.Columns) Columns.Add(c); Columns.EndUpdate();
            ShowHeader = l.ShowHeader; ShowFooter = l.ShowFooter; DropDownRows = l.DropDownRows;
        }
    }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class VistaTimeProperties : ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public VistaTimeProperties() { Buttons = new EditorButtonCollection(); Mask = new DevExpress.XtraEditors.Mask.MaskProperties(); DisplayFormat = new FormatInfo(); EditFormat = new FormatInfo(); }
        public EditorButtonCollection Buttons { get; private set; }
        public DevExpress.XtraEditors.Mask.MaskProperties Mask { get; private set; }
        public FormatInfo DisplayFormat { get; private set; }
        public FormatInfo EditFormat { get; private set; }
    }
    public enum VistaEditTime { Default, True, False }

    public partial class RepositoryItemDateEdit : RepositoryItemPopupBase
    {
        public RepositoryItemDateEdit()
        {
            MinValue = DateTime.MinValue; MaxValue = DateTime.MinValue; VistaTimeProperties = new VistaTimeProperties();
            DisplayFormat.FormatType = FormatType.DateTime; DisplayFormat.FormatString = "d";
            EditFormat.FormatType = FormatType.DateTime; EditFormat.FormatString = "d";
        }
        public DateTime MinValue { get; set; }
        public DateTime MaxValue { get; set; }
        public VistaTimeProperties VistaTimeProperties { get; private set; }
        public DefaultBoolean VistaDisplayMode { get; set; }
        public DefaultBoolean VistaEditTime { get; set; }
        public bool ShowClear { get; set; }
        public bool ShowToday { get; set; }
        public bool ShowWeekNumbers { get; set; }
        public DateTime NullDate { get; set; }
        /// <summary>The edit mask (Mask.EditMask); also used as display and edit format.</summary>
        public string EditMask
        {
            get { return Mask.EditMask; }
            set { Mask.EditMask = value; DisplayFormat.FormatString = value; EditFormat.FormatString = value; OnPropertiesChanged(); }
        }
    }

    public partial class RepositoryItemTimeEdit : RepositoryItemDateEdit
    {
        public RepositoryItemTimeEdit() { DisplayFormat.FormatType = FormatType.DateTime; DisplayFormat.FormatString = "T"; EditFormat.FormatType = FormatType.DateTime; EditFormat.FormatString = "T"; }
        protected override void AddDefaultButtons() { Buttons.Add(new EditorButton(ButtonPredefines.SpinUp)); }
        public bool ShowMeridian { get; set; }
        public TimeEditStyle TimeEditStyle { get; set; }
    }
    public enum TimeEditStyle { SpinButtons, TouchUI }
    public enum ScrollThumbStyle { Rectangle = 0, ArrowDownRight = 1, ArrowUpLeft = 2 }

    public partial class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemSpinEdit() { Increment = 1; }
        protected override void AddDefaultButtons() { Buttons.Add(new EditorButton(ButtonPredefines.SpinUp)); }
        decimal minValue, maxValue;
        /// <summary>The limits reach the editor whenever they are set (the designer sets them after the buttons).</summary>
        public decimal MinValue { get { return minValue; } set { minValue = value; OnPropertiesChanged(); } }
        public decimal MaxValue { get { return maxValue; } set { maxValue = value; OnPropertiesChanged(); } }
        public decimal Increment { get; set; }
        public bool IsFloatValue { get; set; }
        public SpinStyles SpinStyle { get; set; }
        public event SpinEventHandler Spin;
        public bool RaiseSpin(object sender, SpinEventArgs e) { Spin?.Invoke(sender, e); return e.Handled; }
    }
    public enum SpinStyles { Vertical, Horizontal }

    public partial class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemHyperLinkEdit() { SingleClick = true; LinkColor = Color.Blue; }
        protected override void AddDefaultButtons() { }
        public string Caption { get; set; }
        public Color LinkColor { get; set; }
        public bool SingleClick { get; set; }
        public Image Image { get; set; }
        public HorzAlignment ImageAlignment { get; set; }
        public string Browser { get; set; }
        /// <summary>Key that opens the link while the editor has focus.</summary>
        public KeyShortcut StartKey { get; set; } = new KeyShortcut(Keys.Control | Keys.Enter);
        public event OpenLinkEventHandler OpenLink;
        public bool RaiseOpenLink(object sender, OpenLinkEventArgs e) { OpenLink?.Invoke(sender, e); return e.Handled; }
    }

    public partial class RepositoryItemColorEdit : RepositoryItemPopupBase
    {
        public RepositoryItemColorEdit() { CustomColors = new Color[0]; StoreColorAsInteger = false; }
        public Color[] CustomColors { get; set; }
        public bool StoreColorAsInteger { get; set; }
        public bool ShowSystemColors { get; set; }
        public bool ShowWebColors { get; set; }
        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            if (editValue is Color) { var c = (Color)editValue; return c.IsNamedColor ? c.Name : string.Format("{0},{1},{2}", c.R, c.G, c.B); }
            return base.GetDisplayText(format, editValue);
        }
    }

    public partial class RepositoryItemFontEdit : RepositoryItemComboBox
    {
        public RepositoryItemFontEdit()
        {
            foreach (var f in FontFamily.Families) Items.Add(f.Name);
        }
        public bool ShowOnlyRegularStyleFonts { get; set; }
    }

    public partial class RepositoryItemCheckedComboBoxEdit : RepositoryItemPopupBase
    {
        public RepositoryItemCheckedComboBoxEdit() { Items = new CheckedListBoxItemCollection(); Items.CollectionChanged += (s, e) => OnPropertiesChanged(); SeparatorChar = ','; }
        public CheckedListBoxItemCollection Items { get; private set; }
        public char SeparatorChar { get; set; }
        public object DataSource { get; set; }
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
        public bool SelectAllItemVisible { get; set; }
        public int DropDownRows { get; set; }
    }

    public partial class RepositoryItemPopupContainerEdit : RepositoryItemPopupBase
    {
        public PopupContainerControl PopupControl { get; set; }
        public event QueryResultValueEventHandler QueryResultValue;
        public event QueryDisplayTextEventHandler QueryDisplayText;
        public object RaiseQueryResultValue(object sender, object value)
        {
            if (QueryResultValue == null) return value;
            var e = new QueryResultValueEventArgs(value); QueryResultValue(sender, e); return e.Value;
        }
        public string RaiseQueryDisplayText(object sender, object value, string text)
        {
            if (QueryDisplayText == null) return text;
            var e = new QueryDisplayTextEventArgs(value, text); QueryDisplayText(sender, e); return e.DisplayText;
        }
    }
    public class QueryDisplayTextEventArgs : EventArgs
    {
        public QueryDisplayTextEventArgs(object editValue, string displayText) { EditValue = editValue; DisplayText = displayText; }
        public object EditValue { get; private set; }
        public string DisplayText { get; set; }
    }
    public delegate void QueryDisplayTextEventHandler(object sender, QueryDisplayTextEventArgs e);

    // ---------------- non-text items ----------------
    public partial class RepositoryItemCheckEdit : RepositoryItem
    {
        string caption = "Check";
        public RepositoryItemCheckEdit() { ValueChecked = true; ValueUnchecked = false; ValueGrayed = null; GlyphAlignment = HorzAlignment.Near; }
        public string Caption { get { return caption; } set { caption = value; OnPropertiesChanged(); } }
        public object ValueChecked { get; set; }
        public object ValueUnchecked { get; set; }
        public object ValueGrayed { get; set; }
        public bool AllowGrayed { get; set; }
        public CheckStyles CheckStyle { get; set; }
        public StyleIndeterminate NullStyle { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public Image PictureChecked { get; set; }
        public Image PictureUnchecked { get; set; }
        public Image PictureGrayed { get; set; }
        public object Images { get; set; }
        public int ImageIndexChecked { get; set; }
        public int RadioGroupIndex { get; set; }
        public bool FullFocusRect { get; set; }
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        public event QueryCheckStateByValueEventHandler QueryCheckStateByValue;
        public event QueryValueByCheckStateEventHandler QueryValueByCheckState;
        public void RaiseCheckedChanged(object sender, EventArgs e) { CheckedChanged?.Invoke(sender, e); }
        public void RaiseCheckStateChanged(object sender, EventArgs e) { CheckStateChanged?.Invoke(sender, e); }

        /// <summary>Check state a value stands for (ValueChecked / ValueUnchecked / ValueGrayed, or QueryCheckStateByValue).</summary>
        public CheckState GetStateByValue(object value)
        {
            if (QueryCheckStateByValue != null)
            {
                var e = new QueryCheckStateByValueEventArgs(value); QueryCheckStateByValue(OwnerEdit ?? (object)this, e);
                if (e.Handled) return e.CheckState;
            }
            if (ImageComboBoxItemCollection.ValuesEqual(value, ValueChecked)) return CheckState.Checked;
            if (ImageComboBoxItemCollection.ValuesEqual(value, ValueUnchecked)) return CheckState.Unchecked;
            if (value is bool) return (bool)value ? CheckState.Checked : CheckState.Unchecked;
            if (value == null || value is DBNull) return NullStyle == StyleIndeterminate.Unchecked && !AllowGrayed ? CheckState.Unchecked : CheckState.Indeterminate;
            if (ValueGrayed != null && ImageComboBoxItemCollection.ValuesEqual(value, ValueGrayed)) return CheckState.Indeterminate;
            try { return Convert.ToBoolean(value) ? CheckState.Checked : CheckState.Unchecked; } catch { return CheckState.Unchecked; }
        }
        /// <summary>Value a check state stands for.</summary>
        public object GetValueByState(CheckState state)
        {
            object v = state == CheckState.Checked ? ValueChecked : state == CheckState.Unchecked ? ValueUnchecked : ValueGrayed;
            if (QueryValueByCheckState != null)
            {
                var e = new QueryValueByCheckStateEventArgs(state, v); QueryValueByCheckState(OwnerEdit ?? (object)this, e);
                if (e.Handled) v = e.Value;
            }
            return v;
        }
        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            var s = GetStateByValue(editValue);
            return s == CheckState.Checked ? "Checked" : s == CheckState.Unchecked ? "Unchecked" : "Indeterminate";
        }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var c = item as RepositoryItemCheckEdit; if (c == null) return;
            caption = c.caption; ValueChecked = c.ValueChecked; ValueUnchecked = c.ValueUnchecked; ValueGrayed = c.ValueGrayed; AllowGrayed = c.AllowGrayed;
            CheckStyle = c.CheckStyle; NullStyle = c.NullStyle; GlyphAlignment = c.GlyphAlignment;
            CheckedChanged = c.CheckedChanged; CheckStateChanged = c.CheckStateChanged; QueryCheckStateByValue = c.QueryCheckStateByValue; QueryValueByCheckState = c.QueryValueByCheckState;
        }
    }

    public partial class RepositoryItemPictureEdit : RepositoryItem
    {
        PictureSizeMode sizeMode;
        public RepositoryItemPictureEdit() { ShowMenu = true; PictureAlignment = ContentAlignment.MiddleCenter; }
        public PictureSizeMode SizeMode { get { return sizeMode; } set { sizeMode = value; OnPropertiesChanged(); } }
        public PictureStoreMode PictureStoreMode { get; set; }
        public bool ShowMenu { get; set; }
        public int CustomHeight { get; set; }
        public ContentAlignment PictureAlignment { get; set; }
        public Image ErrorImage { get; set; }
        public Image InitialImage { get; set; }
        public bool ShowZoomSubMenu { get; set; }
        public bool ShowScrollBars { get; set; }
        public int ZoomPercent { get; set; }
        public override string GetDisplayText(FormatInfo format, object editValue) { return ""; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var p = item as RepositoryItemPictureEdit; if (p == null) return;
            sizeMode = p.sizeMode; PictureStoreMode = p.PictureStoreMode; ShowMenu = p.ShowMenu; PictureAlignment = p.PictureAlignment;
        }

        /// <summary>An image from an edit value (Image or byte array).</summary>
        public static Image ToImage(object value)
        {
            if (value == null || value is DBNull) return null;
            var img = value as Image; if (img != null) return img;
            var bytes = value as byte[];
            if (bytes != null && bytes.Length > 0)
            {
                try { using (var ms = new System.IO.MemoryStream(bytes)) return new Bitmap(Image.FromStream(ms)); } catch (ArgumentException) { return null; }
            }
            return null;
        }
    }

    public partial class RepositoryItemImageEdit : RepositoryItemPictureEdit { }

    public partial class RepositoryItemProgressBar : RepositoryItem
    {
        int maximum = 100, minimum;
        public RepositoryItemProgressBar() { Step = 10; }
        public int Maximum { get { return maximum; } set { maximum = value; OnPropertiesChanged(); } }
        public int Minimum { get { return minimum; } set { minimum = value; OnPropertiesChanged(); } }
        public int Step { get; set; }
        public bool ShowTitle { get; set; }
        public bool PercentView { get; set; }
        public ProgressViewStyle ProgressViewStyle { get; set; }
        public Color StartColor { get; set; }
        public Color EndColor { get; set; }
        public ProgressKind ProgressKind { get; set; }
        public bool FlowAnimationEnabled { get; set; }
    }
    public enum ProgressKind { Horizontal, Vertical }

    public partial class RepositoryItemMarqueeProgressBar : RepositoryItem
    {
        public RepositoryItemMarqueeProgressBar() { MarqueeAnimationSpeed = 100; Stopped = false; }
        public int MarqueeAnimationSpeed { get; set; }
        public bool Stopped { get; set; }
        public bool ShowTitle { get; set; }
        public Color StartColor { get; set; }
        public Color EndColor { get; set; }
        public ProgressViewStyle ProgressViewStyle { get; set; }
    }

    public partial class RepositoryItemTrackBar : RepositoryItem
    {
        int maximum = 10, minimum;
        public RepositoryItemTrackBar() { SmallChange = 1; LargeChange = 5; TickFrequency = 1; TickStyle = TickStyle.BottomRight; }
        public int Maximum { get { return maximum; } set { maximum = value; OnPropertiesChanged(); } }
        public int Minimum { get { return minimum; } set { minimum = value; OnPropertiesChanged(); } }
        public int SmallChange { get; set; }
        public int LargeChange { get; set; }
        public int TickFrequency { get; set; }
        public TickStyle TickStyle { get; set; }
        public Orientation Orientation { get; set; }
        public bool ShowValueToolTip { get; set; }
        public ScrollThumbStyle ScrollThumbStyle { get; set; }
        public event EventHandler ValueChanged;
        public void RaiseValueChanged(object sender, EventArgs e) { ValueChanged?.Invoke(sender, e); }
    }
    public partial class RepositoryItemZoomTrackBar : RepositoryItemTrackBar
    {
        public RepositoryItemZoomTrackBar() { Maximum = 100; }
        public int Middle { get; set; }
        public bool SnapToMiddle { get; set; }
        public bool AllowUseMiddleValue { get; set; }
    }

    public partial class RepositoryItemRadioGroup : RepositoryItem
    {
        public RepositoryItemRadioGroup() { Items = new RadioGroupItemCollection(); Items.CollectionChanged += (s, e) => OnPropertiesChanged(); Columns = 0; }
        public RadioGroupItemCollection Items { get; private set; }
        public int Columns { get; set; }
        public bool EnableFocusRect { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public DefaultBoolean ItemsLayout { get; set; }
        public event EventHandler SelectedIndexChanged;
        public void RaiseSelectedIndexChanged(object sender, EventArgs e) { SelectedIndexChanged?.Invoke(sender, e); }
        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            int i = Items.GetItemIndexByValue(editValue);
            return i >= 0 ? Items[i].Description : base.GetDisplayText(format, editValue);
        }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            var r = item as RepositoryItemRadioGroup; if (r == null) return;
            Items.BeginUpdate(); Items.Clear(); foreach (RadioGroupItem i in r.Items) Items.Add(i); Items.EndUpdate(); Columns = r.Columns;
        }
    }
}
