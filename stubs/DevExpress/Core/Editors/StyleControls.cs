// Stand-in for DevExpress WinForms (XtraForm, XtraUserControl, PanelControl, GroupControl, LabelControl, SimpleButton ...),
// written from the suite's callers. Each is the stock WinForms control it looks like, with DevExpress's Appearance settings
// handed on to the WinForms properties.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>
    /// Imitates DevExpress WinForms containers, labels and buttons on top of the stock WinForms
    /// controls. Each control keeps an AppearanceObject whose Changed event copies the used back
    /// colour, fore colour and font onto the control through AppearanceApply. Several controls add
    /// their own painting for a group caption, HTML-styled label text or a button caption.
    /// </summary>
    internal static class AppearanceApply
    {
        /// <summary>Copy the used appearance values onto a WinForms control.</summary>
        public static void To(Control c, AppearanceObject a)
        {
            if (c == null || a == null) return;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) SetBackColor(c, a.BackColor);
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) c.ForeColor = a.ForeColor;
            if (a.Options.UseFont && a.HasFont) c.Font = a.Font;
        }
        /// <summary>Sets a back colour; a see-through colour on a control that cannot show one becomes its parent's colour.</summary>
        public static void SetBackColor(Control c, Color color)
        {
            try { c.BackColor = color; }
            catch (ArgumentException) { c.BackColor = c.Parent != null ? c.Parent.BackColor : SystemColors.Control; }
        }
    }

    /// <summary>A Form with DevExpress's Appearance and LookAndFeel.</summary>
    public class XtraForm : Form, ISupportLookAndFeel
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        public XtraForm()
        {
            lookAndFeel = new UserLookAndFeel(this);
            base.Font = AppearanceObject.DefaultFont;
            appearance.Changed += (s, e) => AppearanceApply.To(this, appearance);
        }
        public AppearanceObject Appearance { get { return appearance; } }
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
        /// <summary>
        /// AllowFormSkin, FormBorderEffect and ShowMdiChildCaptionInParentTitle are only stored
        /// here and change nothing. In DevExpress they affect the skinned title bar, the border
        /// effect and the MDI parent's caption.
        /// </summary>
        public bool AllowFormSkin { get; set; }
        public DefaultBoolean FormBorderEffect { get; set; }
        public DefaultBoolean ShowMdiChildCaptionInParentTitle { get; set; }
        /// <summary>Mono works out the size of a form without a control box as captionless while its Text is empty, and keeps
        /// that size when the Text is set later (last in the designer, or in Load): the caption then takes its height from
        /// the client area. Windows keeps the client size when the caption comes or goes, and so is it kept here.</summary>
        protected override void OnTextChanged(EventArgs e)
        {
            if (!ControlBox) ClientSize = ClientSize;
            base.OnTextChanged(e);
        }
    }

    /// <summary>A UserControl with DevExpress's Appearance and LookAndFeel.</summary>
    public class XtraUserControl : UserControl, ISupportLookAndFeel
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        public XtraUserControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            base.Font = AppearanceObject.DefaultFont;
            appearance.Changed += (s, e) => AppearanceApply.To(this, appearance);
        }
        public AppearanceObject Appearance { get { return appearance; } }
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
    }

    /// <summary>A scrollable panel.</summary>
    public class XtraScrollableControl : ScrollableControl, ISupportLookAndFeel
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        public XtraScrollableControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            AutoScroll = true;
            appearance.Changed += (s, e) => AppearanceApply.To(this, appearance);
        }
        public AppearanceObject Appearance { get { return appearance; } }
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
        public bool FireScrollEventOnMouseWheel { get; set; }
    }

    /// <summary>A Panel with a DevExpress border style.</summary>
    public class PanelControl : Panel, ISupportInitialize, ISupportLookAndFeel
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        BorderStyles borderStyle = BorderStyles.Default;
        public PanelControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            appearance.Changed += (s, e) => { AppearanceApply.To(this, appearance); Invalidate(); };
            SetStyle(ControlStyles.ResizeRedraw, true);
            base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        }
        public AppearanceObject Appearance { get { return appearance; } }
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
        public new BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set
            {
                borderStyle = value;
                base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None
                    : value == BorderStyles.Style3D ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle;
            }
        }
        public Image ContentImage { get { return BackgroundImage; } set { BackgroundImage = value; } }
        public ContentAlignment ContentImageAlignment { get; set; }
        /// <summary>
        /// ToolTip is only stored on this panel and is never shown, unlike DevExpress, which shows
        /// it when the pointer rests on the control.
        /// </summary>
        public string ToolTip { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!appearance.BackColor2.IsEmpty) appearance.DrawBackground(e.Graphics, ClientRectangle);
        }
    }


    /// <summary>A panel with a caption bar (Text) above its content.</summary>
    public class GroupControl : PanelControl
    {
        readonly AppearanceObject appearanceCaption = new AppearanceObject();
        bool showCaption = true;
        public GroupControl()
        {
            appearanceCaption.Changed += (s, e) => { PerformLayout(); Invalidate(); };
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer, true);
        }
        public AppearanceObject AppearanceCaption { get { return appearanceCaption; } }
        public bool ShowCaption { get { return showCaption; } set { showCaption = value; PerformLayout(); Invalidate(); } }
        /// <summary>
        /// CaptionLocation, CaptionImageAlignment and CaptionImage are only stored in this stub,
        /// and the caption is always drawn as a top bar with no image. DevExpress places the
        /// caption on the chosen side and draws its image.
        /// </summary>
        public Locations CaptionLocation { get; set; }
        public HorzAlignment CaptionImageAlignment { get; set; }
        public Image CaptionImage { get; set; }
        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return base.Text; } set { base.Text = value; Invalidate(); } }
        int CaptionHeight { get { return showCaption ? CaptionFont.Height + 6 : 0; } }
        Font CaptionFont { get { return appearanceCaption.HasFont ? appearanceCaption.Font : Font; } }
        public override Rectangle DisplayRectangle
        {
            get
            {
                var r = base.DisplayRectangle;
                int h = CaptionHeight;
                return new Rectangle(r.X, r.Y + h, r.Width, Math.Max(0, r.Height - h));
            }
        }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!showCaption) return;
            var r = new Rectangle(0, 0, ClientSize.Width, CaptionHeight);
            var back = appearanceCaption.Options.UseBackColor && !appearanceCaption.BackColor.IsEmpty ? appearanceCaption.BackColor : SystemColors.ControlLight;
            using (var b = new SolidBrush(back)) e.Graphics.FillRectangle(b, r);
            var fore = appearanceCaption.Options.UseForeColor && !appearanceCaption.ForeColor.IsEmpty ? appearanceCaption.ForeColor : ForeColor;
            var tr = new Rectangle(r.X + 4, r.Y, r.Width - 8, r.Height);
            TextRenderer.DrawText(e.Graphics, Text, CaptionFont, tr, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            using (var p = new Pen(SystemColors.ControlDark)) e.Graphics.DrawLine(p, 0, r.Bottom - 1, r.Width, r.Bottom - 1);
        }
    }

    /// <summary>A Label with DevExpress's Appearance, AutoSizeMode and border style.</summary>
    public class LabelControl : Label, ISupportLookAndFeel
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        LabelAutoSizeMode autoSizeMode = LabelAutoSizeMode.Default;
        BorderStyles borderStyle = BorderStyles.Default;
        public LabelControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            appearance.Changed += (s, e) => ApplyAppearance();
            AutoSize = true;
        }
        public AppearanceObject Appearance { get { return appearance; } }
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
        void ApplyAppearance()
        {
            AppearanceApply.To(this, appearance);
            if (appearance.Options.UseTextOptions || appearance.TextOptions.HAlignment != HorzAlignment.Default || appearance.TextOptions.VAlignment != VertAlignment.Default)
                TextAlign = appearance.TextOptions.ToContentAlignment();
            if (appearance.Options.UseImage && appearance.Image != null) { Image = appearance.Image; ImageAlign = appearance.ImageAlign == 0 ? ContentAlignment.MiddleLeft : appearance.ImageAlign; }
        }
        public LabelAutoSizeMode AutoSizeMode
        {
            get { return autoSizeMode; }
            set { autoSizeMode = value; AutoSize = value == LabelAutoSizeMode.Default || value == LabelAutoSizeMode.Horizontal; FitHeight(); }
        }
        /// <summary>Vertical: the width stays, the text wraps and the height follows it.</summary>
        void FitHeight()
        {
            if (autoSizeMode != LabelAutoSizeMode.Vertical || ClientSize.Width <= Padding.Horizontal) return;
            int h = TextRenderer.MeasureText(Text, Font, new Size(ClientSize.Width - Padding.Horizontal, int.MaxValue), TextFormatFlags.WordBreak).Height;
            if (Image != null) h = Math.Max(h, Image.Height);
            if (h + Padding.Vertical != ClientSize.Height) ClientSize = new Size(ClientSize.Width, h + Padding.Vertical);
        }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); FitHeight(); }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); FitHeight(); }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); FitHeight(); }
        public new BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set
            {
                borderStyle = value;
                base.BorderStyle = value == BorderStyles.Simple || value == BorderStyles.Flat || value == BorderStyles.HotFlat || value == BorderStyles.UltraFlat ? System.Windows.Forms.BorderStyle.FixedSingle
                    : value == BorderStyles.Style3D ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.None;
            }
        }
        bool allowHtmlString;
        public bool AllowHtmlString { get { return allowHtmlString; } set { allowHtmlString = value; Invalidate(); } }
        /// <summary>
        /// Only &lt;b&gt; and &lt;i&gt; take effect in this stub, and every other tag is dropped.
        /// DevExpress's HTML text formatting also handles tags such as &lt;u&gt;, &lt;color&gt;,
        /// &lt;size&gt; and &lt;br&gt;.
        /// </summary>
        static readonly System.Text.RegularExpressions.Regex HtmlToken = new System.Text.RegularExpressions.Regex(
            @"<(/?)([bi])>|<[^<>]*>|\r?\n|[ \t]+|[^<\s]+|<", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
        /// <summary>With AllowHtmlString the text's &lt;b&gt; and &lt;i&gt; tags (any case) draw their words bold or italic;
        /// other tags are left out. The words wrap at the label's width; as with a Label, a line below the first that does not
        /// fit in full is not drawn.</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            if (!allowHtmlString || Text.IndexOf('<') < 0) { base.OnPaint(e); return; }
            var r = new Rectangle(Padding.Left, Padding.Top, ClientSize.Width - Padding.Horizontal, ClientSize.Height - Padding.Vertical);
            var flags = TextFormatFlags.NoPadding | TextFormatFlags.NoPrefix;
            int bold = 0, italic = 0, x = r.X, y = r.Y;
            var fonts = new Font[4];    // one font a style (bold 1, italic 2), made when first needed
            try
            {
                foreach (System.Text.RegularExpressions.Match m in HtmlToken.Matches(Text))
                {
                    string t = m.Value;
                    if (m.Groups[2].Success) { int d = m.Groups[1].Value == "" ? 1 : -1; if (char.ToLower(t[t.Length - 2]) == 'b') bold += d; else italic += d; continue; }
                    if (t.Length > 1 && t[0] == '<') continue;
                    if (t[0] == '\r' || t[0] == '\n') { x = r.X; y += Font.Height; continue; }
                    bool space = t[0] == ' ' || t[0] == '\t';
                    int style = (bold > 0 ? 1 : 0) | (italic > 0 ? 2 : 0);
                    var f = fonts[style] ?? (fonts[style] = new Font(Font, Font.Style | (bold > 0 ? FontStyle.Bold : 0) | (italic > 0 ? FontStyle.Italic : 0)));
                    int w = space ? TextRenderer.MeasureText(e.Graphics, "x" + t + "x", f, Size.Empty, flags).Width - TextRenderer.MeasureText(e.Graphics, "xx", f, Size.Empty, flags).Width
                        : TextRenderer.MeasureText(e.Graphics, t, f, Size.Empty, flags).Width;
                    if (x + w > r.Right && x > r.X) { x = r.X; y += Font.Height; if (space) continue; }
                    // Drawn unclipped: Mono clips to the measured box, which cuts a last letter's overhang.
                    if (!space && (y == r.Y || y + Font.Height <= r.Bottom)) TextRenderer.DrawText(e.Graphics, t, f, new Point(x, y), Enabled ? ForeColor : SystemColors.GrayText, flags | TextFormatFlags.NoClipping);
                    x += w;
                }
            }
            finally
            {
                foreach (var f in fonts) if (f != null) f.Dispose();
            }
        }
        /// <summary>
        /// LineVisible is stored but nothing draws it, unlike DevExpress, which draws a horizontal
        /// line beside the text when it is set.
        /// </summary>
        public bool LineVisible { get; set; }
        public ImageAlignToText ImageAlignToText { get; set; }
        public ToolTipController ToolTipController { get; set; }
        /// <summary>
        /// SuperTip and ToolTip are only stored on this label and are never shown, unlike
        /// DevExpress, which shows them when the pointer rests on the label.
        /// </summary>
        public SuperToolTip SuperTip { get; set; }
        public string ToolTip { get; set; }
        public new int ImageIndex { get { return appearance.ImageIndex; } set { appearance.ImageIndex = value; } }
    }

    /// <summary>A Button with DevExpress's Appearance, image list (ImageCollection or ImageList) and tool tip.</summary>
    public class SimpleButton : Button, ISupportLookAndFeel, IButtonControl
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        object imageList;
        int imageIndex = -1;
        string toolTip;
        ToolTipController toolTipController;
        public SimpleButton()
        {
            lookAndFeel = new UserLookAndFeel(this);
            appearance.Changed += (s, e) => ApplyAppearance();
            UseVisualStyleBackColor = true;
        }
        public AppearanceObject Appearance { get { return appearance; } }
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
        void ApplyAppearance()
        {
            if (appearance.Options.UseBackColor && !appearance.BackColor.IsEmpty) { AppearanceApply.SetBackColor(this, appearance.BackColor); UseVisualStyleBackColor = false; }
            if (appearance.Options.UseForeColor && !appearance.ForeColor.IsEmpty) ForeColor = appearance.ForeColor;
            if (appearance.Options.UseFont && appearance.HasFont) Font = appearance.Font;
            if (appearance.Options.UseTextOptions && appearance.TextOptions.HAlignment != HorzAlignment.Default) TextAlign = appearance.TextOptions.ToContentAlignment();
        }
        /// <summary>
        /// ButtonStyle and BorderStyle are only stored, and the button keeps its stock WinForms
        /// look whatever they hold. DevExpress draws the button with the chosen border style.
        /// </summary>
        public BorderStyles ButtonStyle { get; set; }
        public BorderStyles BorderStyle { get; set; }
        public bool AllowFocus { get { return GetStyle(ControlStyles.Selectable); } set { SetStyle(ControlStyles.Selectable, value); TabStop = value && TabStop; } }
        /// <summary>
        /// AllowHtmlDraw is stored but the caption is still drawn as plain text, tags included.
        /// DevExpress formats HTML tags in the caption when this is true.
        /// </summary>
        public bool AllowHtmlDraw { get; set; }
        public bool ShowFocusRectangle { get; set; }
        public new object ImageList { get { return imageList; } set { imageList = value; UpdateImage(); } }
        public new int ImageIndex { get { return imageIndex; } set { imageIndex = value; UpdateImage(); } }
        void UpdateImage()
        {
            var img = ImageCollection.GetImageListImage(imageList, imageIndex);
            if (img != null) base.Image = img;
        }
        ImageLocation imageLocation;
        public ImageLocation ImageLocation
        {
            get { return imageLocation; }
            set
            {
                imageLocation = value;
                switch (value)
                {
                    case ImageLocation.MiddleLeft: ImageAlign = ContentAlignment.MiddleLeft; TextImageRelation = TextImageRelation.ImageBeforeText; break;
                    case ImageLocation.MiddleRight: ImageAlign = ContentAlignment.MiddleRight; TextImageRelation = TextImageRelation.TextBeforeImage; break;
                    case ImageLocation.TopCenter: ImageAlign = ContentAlignment.TopCenter; TextImageRelation = TextImageRelation.ImageAboveText; break;
                    case ImageLocation.BottomCenter: ImageAlign = ContentAlignment.BottomCenter; TextImageRelation = TextImageRelation.TextAboveImage; break;
                    case ImageLocation.MiddleCenter: ImageAlign = ContentAlignment.MiddleCenter; TextImageRelation = TextImageRelation.Overlay; break;
                    default: ImageAlign = ContentAlignment.MiddleLeft; TextImageRelation = TextImageRelation.ImageBeforeText; break;
                }
            }
        }
        public ContentAlignment ImageAlignment { get { return ImageAlign; } set { ImageAlign = value; } }
        public string ToolTip { get { return toolTip; } set { toolTip = value; (toolTipController ?? ToolTipController.DefaultController).SetToolTip(this, value); } }
        public string ToolTipTitle { get; set; }
        public ToolTipIconType ToolTipIconType { get; set; }
        /// <summary>
        /// SuperTip is only stored here, whereas DevExpress shows it as the button's rich tooltip
        /// on hover.
        /// </summary>
        public SuperToolTip SuperTip { get; set; }
        public ToolTipController ToolTipController { get { return toolTipController; } set { toolTipController = value; if (toolTip != null && value != null) value.SetToolTip(this, toolTip); } }
        public object StyleController { get; set; }
        /// <summary>Mono's Button draws its caption only where a line fits in the client area less 4 px a side, so on the
        /// 20-21 px high buttons of DevExpress designs it draws none: the caption is drawn here then.</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (string.IsNullOrEmpty(Text) || TextRenderer.MeasureText(e.Graphics, Text, Font).Height <= ClientSize.Height - 8) return;
            var r = Rectangle.Inflate(ClientRectangle, -4, 0);
            var img = Image;
            if (img != null && TextImageRelation == TextImageRelation.ImageBeforeText) { r.X += img.Width + 4; r.Width -= img.Width + 4; }
            else if (img != null && TextImageRelation == TextImageRelation.TextBeforeImage) r.Width -= img.Width + 4;
            int a = (int)TextAlign;
            var flags = (a & 0x111) != 0 ? TextFormatFlags.Left : (a & 0x444) != 0 ? TextFormatFlags.Right : TextFormatFlags.HorizontalCenter;
            flags |= (a & 0x007) != 0 ? TextFormatFlags.Top : (a & 0x700) != 0 ? TextFormatFlags.Bottom : TextFormatFlags.VerticalCenter;
            if (!ShowKeyboardCues) flags |= TextFormatFlags.HidePrefix;
            TextRenderer.DrawText(e.Graphics, Text, Font, r, Enabled ? ForeColor : SystemColors.GrayText, flags | TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis);
        }
    }

    /// <summary>A toggle button: Checked flips on click.</summary>
    public class CheckButton : SimpleButton
    {
        bool isChecked;
        public CheckButton() { }
        public CheckButton(bool check) { isChecked = check; }
        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                FlatStyle = value ? FlatStyle.Flat : FlatStyle.Standard;
                if (value && GroupIndex >= 0 && Parent != null)
                    foreach (Control c in Parent.Controls) { var cb = c as CheckButton; if (cb != null && cb != this && cb.GroupIndex == GroupIndex) cb.Checked = false; }
                CheckedChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public int GroupIndex { get; set; } = -1;
        public bool AllowAllUp { get; set; }
        public event EventHandler CheckedChanged;
        protected override void OnClick(EventArgs e)
        {
            if (!Checked || GroupIndex < 0 || AllowAllUp) Checked = !Checked;
            base.OnClick(e);
        }
    }

    /// <summary>A splitter.</summary>
    public class SplitterControl : Splitter, ISupportLookAndFeel
    {
        readonly UserLookAndFeel lookAndFeel;
        public SplitterControl() { lookAndFeel = new UserLookAndFeel(this); }
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
        bool ISupportLookAndFeel.IgnoreChildren { get { return false; } }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// ShowSplitGlyph changes nothing in this stub, whereas DevExpress draws a grip mark on the
        /// splitter when it is set.
        /// </summary>
        public bool ShowSplitGlyph { get; set; }
    }

    public class HScrollBar : System.Windows.Forms.HScrollBar
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel(null);
    }
    public class VScrollBar : System.Windows.Forms.VScrollBar
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel(null);
    }
}

namespace DevExpress.Utils
{
    public enum GroupElementLocation { Default = 0, BeforeText = 1, AfterText = 2 }
}
