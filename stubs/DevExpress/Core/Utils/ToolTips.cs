// Stand-in for DevExpress WinForms (DevExpress.Utils tool tips), written from the suite's callers.
// Tool tips hand on to System.Windows.Forms.ToolTip.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public abstract class BaseToolTipItem
    {
        public int LeftIndent { get; set; }
        public bool AllowHtmlText { get; set; }
    }
    public class ToolTipItem : BaseToolTipItem
    {
        public string Text { get; set; }
        public Image Image { get; set; }
        public ToolTipIconType Icon { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public class ToolTipTitleItem : ToolTipItem { }
    public class ToolTipSeparatorItem : BaseToolTipItem { }

    public class ToolTipItemCollection : CollectionBase
    {
        public BaseToolTipItem this[int index] { get { return (BaseToolTipItem)List[index]; } }
        public int Add(BaseToolTipItem item) { return List.Add(item); }
        public ToolTipItem Add(string text) { var i = new ToolTipItem { Text = text }; List.Add(i); return i; }
        public ToolTipTitleItem AddTitle(string text) { var i = new ToolTipTitleItem { Text = text }; List.Add(i); return i; }
        public ToolTipSeparatorItem AddSeparator() { var i = new ToolTipSeparatorItem(); List.Add(i); return i; }
        public void AddRange(BaseToolTipItem[] items) { foreach (var i in items) List.Add(i); }
    }

    /// <summary>A rich tool tip: title and text items. ToString gives the plain text.</summary>
    public class SuperToolTip
    {
        public SuperToolTip() { Items = new ToolTipItemCollection(); }
        public ToolTipItemCollection Items { get; private set; }
        public bool AllowHtmlText { get; set; }
        public int MaxWidth { get; set; }
        public bool IsEmpty { get { return Items.Count == 0; } }
        public override string ToString()
        {
            var parts = new List<string>();
            foreach (BaseToolTipItem i in Items) { var t = i as ToolTipItem; if (t != null && !string.IsNullOrEmpty(t.Text)) parts.Add(t.Text); }
            return string.Join(Environment.NewLine, parts);
        }
        public string GetTitle()
        {
            foreach (BaseToolTipItem i in Items) if (i is ToolTipTitleItem) return ((ToolTipItem)i).Text;
            return "";
        }
        public void Setup(SuperToolTipSetupArgs args)
        {
            Items.Clear();
            if (!string.IsNullOrEmpty(args.Title.Text)) Items.Add(new ToolTipTitleItem { Text = args.Title.Text });
            if (!string.IsNullOrEmpty(args.Contents.Text)) Items.Add(new ToolTipItem { Text = args.Contents.Text });
        }
    }
    public class SuperToolTipSetupArgs
    {
        public ToolTipItem Title { get; } = new ToolTipItem();
        public ToolTipItem Contents { get; } = new ToolTipItem();
    }

    /// <summary>What a tool tip shows for one object under the mouse.</summary>
    public class ToolTipControlInfo
    {
        public ToolTipControlInfo() { }
        public ToolTipControlInfo(object obj, string text) { Object = obj; Text = text; }
        public ToolTipControlInfo(object obj, string text, string title) : this(obj, text) { Title = title; }
        public ToolTipControlInfo(object obj, string text, ToolTipIconType iconType) : this(obj, text) { IconType = iconType; }
        public ToolTipControlInfo(object obj, string text, string title, ToolTipIconType iconType) : this(obj, text, title) { IconType = iconType; }
        public object Object { get; set; }
        public string Text { get; set; }
        public string Title { get; set; }
        public ToolTipIconType IconType { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public ToolTipType ToolTipType { get; set; }
        public Point ToolTipPosition { get; set; }
        public ToolTipLocation ToolTipLocation { get; set; }
        public bool ImmediateToolTip { get; set; }
        public bool AllowHtmlText { get; set; }
    }

    public class ToolTipControllerGetActiveObjectInfoEventArgs : EventArgs
    {
        public ToolTipControllerGetActiveObjectInfoEventArgs(Control control, object selectedObject, ToolTipControlInfo info, Point controlMousePosition)
        { SelectedControl = control; SelectedObject = selectedObject; Info = info; ControlMousePosition = controlMousePosition; }
        public Control SelectedControl { get; private set; }
        public object SelectedObject { get; set; }
        public ToolTipControlInfo Info { get; set; }
        public Point ControlMousePosition { get; private set; }
    }
    public delegate void ToolTipControllerGetActiveObjectInfoEventHandler(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e);

    public class ToolTipControllerShowEventArgs : EventArgs
    {
        public ToolTipControllerShowEventArgs() { }
        public string ToolTip { get; set; }
        public string Title { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public ToolTipIconType IconType { get; set; }
        public ToolTipLocation ToolTipLocation { get; set; }
        public Control SelectedControl { get; set; }
        public object SelectedObject { get; set; }
    }

    /// <summary>Shows tool tips for the controls it is attached to; asks GetActiveObjectInfo for the object under the mouse.</summary>
    public class ToolTipController : Component
    {
        static ToolTipController defaultController;
        readonly ToolTip tip = new ToolTip();
        readonly Dictionary<Control, string> texts = new Dictionary<Control, string>();
        readonly HashSet<Control> attached = new HashSet<Control>();
        object lastObject;

        public ToolTipController() { AutoPopDelay = 5000; InitialDelay = 500; ReshowDelay = 100; Active = true; Rounded = false; }
        public ToolTipController(IContainer container) : this() { container?.Add(this); }

        public static ToolTipController DefaultController
        {
            get { return defaultController ?? (defaultController = new ToolTipController()); }
            internal set { defaultController = value; }
        }

        public int AutoPopDelay { get { return tip.AutoPopDelay; } set { tip.AutoPopDelay = value; } }
        public int InitialDelay { get { return tip.InitialDelay; } set { tip.InitialDelay = value; } }
        public int ReshowDelay { get { return tip.ReshowDelay; } set { tip.ReshowDelay = value; } }
        public bool Active { get { return tip.Active; } set { tip.Active = value; } }
        public bool ShowBeak { get; set; }
        public bool Rounded { get; set; }
        public bool ShowShadow { get; set; }
        public bool AllowHtmlText { get; set; }
        public bool KeepWhileHovered { get; set; }
        public bool CloseOnClick { get; set; }
        public ToolTipType ToolTipType { get; set; }
        public ToolTipIconType IconType { get; set; }
        public ToolTipIconSize IconSize { get; set; }
        public ToolTipLocation ToolTipLocation { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceTitle { get; } = new AppearanceObject();

        public event ToolTipControllerGetActiveObjectInfoEventHandler GetActiveObjectInfo;
        /// <summary>
        /// No code in this class raises BeforeShow, so its handlers never run. DevExpress raises it
        /// before each tool tip appears, so that handlers can change the text or title.
        /// </summary>
        public event EventHandler<ToolTipControllerShowEventArgs> BeforeShow;

        public void SetToolTip(Control control, string text) { if (control == null) return; texts[control] = text; tip.SetToolTip(control, text); AddClientControl(control); }
        public string GetToolTip(Control control) { string s; return control != null && texts.TryGetValue(control, out s) ? s : null; }
        /// <summary>
        /// Empty body, so the title is dropped. DevExpress's ToolTipController keeps the title for
        /// the control and shows it above the tool tip text. SetToolTipIconType and
        /// SetAllowHtmlText below are also empty here, while DevExpress applies the icon and the
        /// HTML formatting.
        /// </summary>
        public void SetTitle(Control control, string title) { }
        public void SetToolTipIconType(Control control, ToolTipIconType type) { }
        /// <summary>
        /// The super tip becomes plain text, with its items joined by new lines through
        /// SuperToolTip.ToString, and shows as an ordinary WinForms tool tip. DevExpress draws its
        /// title, items and separators as a rich tip.
        /// </summary>
        public void SetSuperTip(Control control, SuperToolTip tipObj) { if (tipObj != null) SetToolTip(control, tipObj.ToString()); }
        public void SetAllowHtmlText(Control control, DefaultBoolean value) { }

        /// <summary>Attach to a control: mouse moves over it ask GetActiveObjectInfo.</summary>
        public void AddClientControl(Control control)
        {
            if (control == null || attached.Contains(control)) return;
            attached.Add(control);
            control.MouseMove += OnClientMouseMove;
            control.MouseLeave += OnClientMouseLeave;
            control.Disposed += (s, e) => attached.Remove(control);
        }
        public void RemoveClientControl(Control control)
        {
            if (control == null || !attached.Remove(control)) return;
            control.MouseMove -= OnClientMouseMove; control.MouseLeave -= OnClientMouseLeave;
        }

        void OnClientMouseMove(object sender, MouseEventArgs e)
        {
            var c = (Control)sender;
            if (GetActiveObjectInfo == null) return;
            var args = new ToolTipControllerGetActiveObjectInfoEventArgs(c, null, null, e.Location);
            GetActiveObjectInfo(this, args);
            var info = args.Info;
            if (info == null) { if (lastObject != null) { tip.Hide(c); lastObject = null; } return; }
            if (Equals(info.Object, lastObject)) return;
            lastObject = info.Object;
            tip.ToolTipTitle = info.Title ?? "";
            // Only Object, Title, Text and SuperTip of the info are used here, and the tip always
            // appears 12 pixels right of and 18 pixels below the mouse. IconType, ToolTipLocation
            // and ImmediateToolTip are not applied, though DevExpress honors them.
            string text = info.SuperTip != null ? info.SuperTip.ToString() : info.Text;
            tip.Show(text ?? "", c, e.X + 12, e.Y + 18, AutoPopDelay);
        }
        void OnClientMouseLeave(object sender, EventArgs e) { lastObject = null; tip.Hide((Control)sender); }

        Control FindHintOwner()
        {
            var f = Form.ActiveForm;
            if (f != null) return f;
            foreach (var c in attached) if (c.IsHandleCreated && c.Visible) return c;
            return null;
        }
        public void ShowHint(string text) { ShowHint(text, Control.MousePosition); }
        public void ShowHint(string text, Point screenPoint)
        {
            var c = FindHintOwner(); if (c == null) return;
            var p = c.PointToClient(screenPoint);
            tip.Show(text ?? "", c, p.X + 12, p.Y + 18, AutoPopDelay);
        }
        public void ShowHint(string text, string title) { tip.ToolTipTitle = title ?? ""; ShowHint(text); }
        public void ShowHint(string text, string title, Point screenPoint) { tip.ToolTipTitle = title ?? ""; ShowHint(text, screenPoint); }
        /// <summary>
        /// The location is ignored, and the hint appears near the mouse just as with the plain
        /// overload. DevExpress places it at the given location.
        /// </summary>
        public void ShowHint(string text, ToolTipLocation location) { ShowHint(text); }
        public void ShowHint(string text, string title, ToolTipLocation location, Point screenPoint) { tip.ToolTipTitle = title ?? ""; ShowHint(text, screenPoint); }
        public void ShowHint(string text, ToolTipLocation location, Point screenPoint) { ShowHint(text, screenPoint); }
        /// <summary>
        /// Only Text and Title are shown; a SuperTip or IconType in the info is not used, unlike in
        /// DevExpress.
        /// </summary>
        public void ShowHint(ToolTipControlInfo info) { if (info != null) ShowHint(info.Text, info.Title); }
        public void ShowHint(string text, Control control, ToolTipLocation location) { if (control != null) tip.Show(text ?? "", control, 0, control.Height, AutoPopDelay); }
        public void HideHint() { foreach (var c in attached) tip.Hide(c); var f = Form.ActiveForm; if (f != null) tip.Hide(f); lastObject = null; }

        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }

    /// <summary>Component that makes a ToolTipController the default for the application.</summary>
    public class DefaultToolTipController : Component
    {
        public DefaultToolTipController() { }
        public DefaultToolTipController(IContainer container) : this() { container?.Add(this); }
        public ToolTipController DefaultController { get { return ToolTipController.DefaultController; } }
        public void SetAllowHtmlText(Control control, DefaultBoolean value) { }
        public void SetToolTip(Control control, string text) { DefaultController.SetToolTip(control, text); }
        public void SetTitle(Control control, string title) { }
        public void SetSuperTip(Control control, SuperToolTip tip) { DefaultController.SetSuperTip(control, tip); }
        public void SetToolTipIconType(Control control, ToolTipIconType type) { }
    }
}
