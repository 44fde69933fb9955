// Stand-in for DevExpress WinForms (DevExpress.XtraEditors.BaseControl / BaseEdit), written from the suite's callers.
// An editor is a WinForms Control hosting a stock control (TextBox, CheckBox, ComboBox ...) that fills it;
// the host holds EditValue and raises the editor events, the inner control's input events are handed on to it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>Base of the stand-in controls: look and feel, tool tips.</summary>
    public class BaseControl : Control, ISupportInitialize, ISupportLookAndFeel
    {
        UserLookAndFeel lookAndFeel;
        string toolTip;
        ToolTipController toolTipController;
        public BaseControl() { }
        public virtual UserLookAndFeel LookAndFeel { get { return lookAndFeel ?? (lookAndFeel = new UserLookAndFeel(this)); } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
        public string ToolTip { get { return toolTip; } set { toolTip = value; UpdateToolTip(); } }
        /// <summary>
        /// ToolTipTitle, ToolTipIconType and AllowHtmlTextInToolTip are only stored: UpdateToolTip
        /// passes plain text alone to the controller.
        /// </summary>
        public string ToolTipTitle { get; set; }
        public ToolTipIconType ToolTipIconType { get; set; }
        public DefaultBoolean AllowHtmlTextInToolTip { get; set; }
        SuperToolTip superTip;
        public SuperToolTip SuperTip { get { return superTip; } set { superTip = value; UpdateToolTip(); } }
        public ToolTipController ToolTipController { get { return toolTipController; } set { toolTipController = value; UpdateToolTip(); } }
        /// <summary>
        /// StyleController is only stored and never applied. In DevExpress a style controller
        /// supplies the editor's appearance and border settings.
        /// </summary>
        public object StyleController { get; set; }
        void UpdateToolTip()
        {
            var c = toolTipController ?? ToolTipController.DefaultController;
            // A SuperTip is shown as its ToString text in a plain tooltip, not as the formatted
            // super tip that DevExpress shows.
            string text = !string.IsNullOrEmpty(toolTip) ? toolTip : superTip != null ? superTip.ToString() : null;
            if (text != null) c.SetToolTip(this, text); else if (toolTipController != null) c.AddClientControl(this);
        }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    /// <summary>Base editor: EditValue, Properties (RepositoryItem), editor events.</summary>
    public class BaseEdit : BaseControl
    {
        static ErrorProvider errorProvider;
        readonly RepositoryItem properties;
        object editValue, oldEditValue;
        bool settingValue;
        Control inner;
        string errorText;

        public BaseEdit()
        {
            properties = CreateRepositoryItem();
            properties.OwnerEdit = this;
            properties.Appearance.Changed += (s, e) => ApplyAppearance();
            SetStyle(ControlStyles.Selectable, true);
            Size = new Size(100, 20);
        }
        protected virtual RepositoryItem CreateRepositoryItem() { return new RepositoryItem(); }
        public RepositoryItem Properties { get { return properties; } }
        public virtual string EditorTypeName { get { return GetType().Name; } }

        // ---- hosted control ----
        /// <summary>The stock control doing the work; input events on it are handed on to this editor.</summary>
        protected Control InnerControl
        {
            get { return inner; }
            set
            {
                inner = value;
                if (inner == null) return;
                inner.Dock = DockStyle.Fill;
                inner.KeyDown += (s, e) => OnKeyDown(e);
                inner.KeyUp += (s, e) => OnKeyUp(e);
                inner.KeyPress += (s, e) => OnKeyPress(e);
                inner.MouseDown += (s, e) => OnMouseDown(Translate(e));
                inner.MouseUp += (s, e) => OnMouseUp(Translate(e));
                inner.MouseMove += (s, e) => OnMouseMove(Translate(e));
                inner.MouseEnter += (s, e) => OnMouseEnter(e);
                inner.MouseLeave += (s, e) => OnMouseLeave(e);
                inner.MouseWheel += (s, e) => OnMouseWheel(Translate(e));
                inner.Click += (s, e) => OnClick(e);
                inner.DoubleClick += (s, e) => OnDoubleClick(e);
                inner.GotFocus += (s, e) => OnGotFocus(e);
                inner.LostFocus += (s, e) => OnLostFocus(e);
                inner.DragEnter += (s, e) => OnDragEnter(e);
                inner.DragOver += (s, e) => OnDragOver(e);
                inner.DragDrop += (s, e) => OnDragDrop(e);
                inner.DragLeave += (s, e) => OnDragLeave(e);
                inner.ContextMenuStrip = ContextMenuStrip;
                Controls.Add(inner);
                ApplyAppearance();
            }
        }
        MouseEventArgs Translate(MouseEventArgs e)
        {
            var p = PointToClient(inner.PointToScreen(e.Location));
            return new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
        }
        bool forwardingFocus;
        /// <summary>Focus on the host goes on to the inner control (the host's own loss of focus then is not reported).</summary>
        protected override void OnGotFocus(EventArgs e)
        {
            if (inner != null && inner.CanFocus && !inner.Focused)
            {
                forwardingFocus = true;
                try { inner.Focus(); } finally { forwardingFocus = false; }
                return;
            }
            base.OnGotFocus(e);
        }
        protected override void OnLostFocus(EventArgs e) { if (!forwardingFocus) base.OnLostFocus(e); }
        protected override void OnContextMenuStripChanged(EventArgs e) { base.OnContextMenuStripChanged(e); if (inner != null) inner.ContextMenuStrip = ContextMenuStrip; }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); ApplyAppearance(); }
        public override bool Focused { get { return base.Focused || (inner != null && inner.ContainsFocus); } }
        public bool EditorContainsFocus { get { return ContainsFocus; } }

        // ---- EditValue ----
        [Bindable(true)]
        public virtual object EditValue
        {
            get { return editValue; }
            set { SetEditValue(value, true); }
        }
        public object OldEditValue { get { return oldEditValue; } }
        public bool IsModified { get; set; }
        protected bool IsSettingValue { get { return settingValue; } }

        /// <summary>Sets the value, asks EditValueChanging, updates the display, raises EditValueChanged.</summary>
        protected bool SetEditValue(object value, bool updateDisplay)
        {
            if (ValuesEqual(editValue, value)) { if (updateDisplay) RefreshDisplay(); return true; }
            var ch = new ChangingEventArgs(editValue, value);
            OnEditValueChanging(ch);
            if (ch.Cancel) { RefreshDisplay(); return false; }
            oldEditValue = editValue;
            editValue = ch.NewValue;
            IsModified = true;
            if (updateDisplay) RefreshDisplay();
            OnEditValueChanged();
            return true;
        }
        protected static bool ValuesEqual(object a, object b)
        {
            if (ReferenceEquals(a, b)) return true;
            if (a == null || b == null) return false;
            if (a.GetType() != b.GetType()) return false;
            return a.Equals(b);
        }
        /// <summary>Shows the current EditValue in the inner control.</summary>
        protected void RefreshDisplay()
        {
            if (settingValue) return;
            settingValue = true;
            try { UpdateDisplay(); } finally { settingValue = false; }
        }
        protected virtual void UpdateDisplay() { }
        /// <summary>The inner control changed the value (user input).</summary>
        protected void OnInnerValueChanged(object newValue)
        {
            if (settingValue) return;
            settingValue = true;
            try { SetEditValue(newValue, false); } finally { settingValue = false; }
        }

        public event ChangingEventHandler EditValueChanging;
        public event EventHandler EditValueChanged;
        protected virtual void OnEditValueChanging(ChangingEventArgs e)
        {
            EditValueChanging?.Invoke(this, e);
            properties.RaiseEditValueChanging(this, e);
        }
        protected virtual void OnEditValueChanged()
        {
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            properties.RaiseEditValueChanged(this, EventArgs.Empty);
        }

        public virtual string GetDisplayText() { return properties.GetDisplayText(editValue); }
        public virtual void Reset() { EditValue = null; }
        public virtual void SelectAll() { }
        public virtual void DeselectAll() { }
        public virtual bool DoValidate() { var e = new CancelEventArgs(); OnValidating(e); if (!e.Cancel) OnValidated(EventArgs.Empty); return !e.Cancel; }
        public bool IsEditorActive { get { return ContainsFocus; } }
        public void SendKey(Keys key) { OnKeyDown(new KeyEventArgs(key)); }
        /// <summary>
        /// MenuManager is only stored; the editor's context menu stays the ContextMenuStrip handed
        /// to the inner control.
        /// </summary>
        public IDXMenuManager MenuManager { get; set; }
        public bool EnterMoveNextControl { get; set; }
        public bool InplaceType { get; set; }
        public BorderStyles BorderStyle { get { return properties.BorderStyle; } set { properties.BorderStyle = value; } }
        public override UserLookAndFeel LookAndFeel { get { return properties.LookAndFeel; } }
        public bool ReadOnly { get { return properties.ReadOnly; } set { properties.ReadOnly = value; } }

        public string ErrorText
        {
            get { return errorText; }
            // The error shows through a single WinForms ErrorProvider shared by every editor, with
            // its icon beside the control. DevExpress draws the error icon inside the editor.
            set { errorText = value; if (errorProvider == null) errorProvider = new ErrorProvider { BlinkStyle = ErrorBlinkStyle.NeverBlink }; errorProvider.SetError(this, value ?? ""); }
        }
        /// <summary>
        /// ErrorIcon and ErrorIconAlignment are never read, so the ErrorProvider's default icon and
        /// placement are always used.
        /// </summary>
        public Image ErrorIcon { get; set; }
        public ErrorIconAlignment ErrorIconAlignment { get; set; }

        /// <summary>The settings changed: apply them to the inner control.</summary>
        protected internal virtual void OnPropertiesChanged() { ApplyAppearance(); RefreshDisplay(); }
        protected virtual void ApplyAppearance()
        {
            if (inner == null) return;
            var a = properties.Appearance;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) AppearanceApply.SetBackColor(inner, a.BackColor);
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) inner.ForeColor = a.ForeColor;
            if (a.Options.UseFont && a.HasFont) inner.Font = a.Font;
        }

        // ---- editor events are raised on Properties too ----
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e); properties.RaiseKeyDown(this, e);
            if (!e.Handled && EnterMoveNextControl && e.KeyCode == Keys.Enter && Parent != null) { Parent.SelectNextControl(this, true, true, true, true); e.Handled = true; }
        }
        protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); properties.RaiseKeyUp(this, e); }
        protected override void OnKeyPress(KeyPressEventArgs e) { base.OnKeyPress(e); properties.RaiseKeyPress(this, e); }
        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); properties.RaiseMouseDown(this, e); }
        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); properties.RaiseMouseUp(this, e); }
        protected override void OnClick(EventArgs e) { base.OnClick(e); properties.RaiseClick(this, e); }
        protected override void OnMouseMove(MouseEventArgs e) { base.OnMouseMove(e); properties.RaiseMouseMove(this, e); }
        protected override void OnMouseEnter(EventArgs e) { base.OnMouseEnter(e); properties.RaiseMouseEnter(this, e); }
        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); properties.RaiseMouseLeave(this, e); }
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); properties.RaiseMouseWheel(this, e); }
        protected override void OnDoubleClick(EventArgs e) { base.OnDoubleClick(e); properties.RaiseDoubleClick(this, e); }
        protected override void OnEnter(EventArgs e) { base.OnEnter(e); properties.RaiseEnter(this, e); }
        protected override void OnLeave(EventArgs e) { base.OnLeave(e); properties.RaiseLeave(this, e); }
        protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); properties.RaiseValidating(this, e); }
        protected override void OnValidated(EventArgs e) { base.OnValidated(e); properties.RaiseValidated(this, e); }
    }
}
