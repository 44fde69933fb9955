// Stand-in for DevExpress WinForms (DevExpress.Utils appearance types), written from the suite's callers.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True = 0, False = 1, Default = 2 }
    public enum HorzAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }
    public enum VertAlignment { Default = 0, Top = 1, Center = 2, Bottom = 3 }
    public enum WordWrap { Default = 0, Wrap = 1, NoWrap = 2 }
    public enum Trimming { Default = 0, None = 1, Character = 2, Word = 3, EllipsisCharacter = 4, EllipsisWord = 5, EllipsisPath = 6 }
    public enum FormatType { None = 0, Numeric = 1, DateTime = 2, Custom = 3 }
    public enum Locations { Default = 0, Left = 1, Top = 2, Right = 3, Bottom = 4 }
    public enum ToolTipIconType { None, Application, Asterisk, Error, Exclamation, Hand, Information, Question, Warning, WindLogo }
    public enum ToolTipType { Default, Standard, SuperTip, Flyout }
    public enum ToolTipLocation { Default, BottomLeft, BottomCenter, BottomRight, TopLeft, TopCenter, TopRight, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom }
    public enum ToolTipIconSize { Small, Large }

    /// <summary>Text layout options of an appearance.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public VertAlignment VAlignment { get; set; }
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }

        public void Assign(TextOptions o) { if (o == null) return; HAlignment = o.HAlignment; VAlignment = o.VAlignment; WordWrap = o.WordWrap; Trimming = o.Trimming; }

        public StringFormat GetStringFormat()
        {
            var sf = new StringFormat();
            sf.Alignment = ToAlign(HAlignment == HorzAlignment.Center ? 1 : HAlignment == HorzAlignment.Far ? 2 : 0);
            sf.LineAlignment = ToAlign(VAlignment == VertAlignment.Top ? 0 : VAlignment == VertAlignment.Bottom ? 2 : 1);
            if (WordWrap == WordWrap.NoWrap) sf.FormatFlags |= StringFormatFlags.NoWrap;
            switch (Trimming)
            {
                case Trimming.Character: sf.Trimming = StringTrimming.Character; break;
                case Trimming.Word: sf.Trimming = StringTrimming.Word; break;
                case Trimming.EllipsisCharacter: sf.Trimming = StringTrimming.EllipsisCharacter; break;
                case Trimming.EllipsisWord: sf.Trimming = StringTrimming.EllipsisWord; break;
                case Trimming.EllipsisPath: sf.Trimming = StringTrimming.EllipsisPath; break;
                case Trimming.None: sf.Trimming = StringTrimming.None; break;
            }
            return sf;
        }
        static StringAlignment ToAlign(int i) { return i == 1 ? StringAlignment.Center : i == 2 ? StringAlignment.Far : StringAlignment.Near; }

        public ContentAlignment ToContentAlignment()
        {
            int h = HAlignment == HorzAlignment.Center ? 1 : HAlignment == HorzAlignment.Far ? 2 : 0;
            int v = VAlignment == VertAlignment.Top ? 0 : VAlignment == VertAlignment.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (v * 4 + h));
        }
    }

    /// <summary>Which appearance values are in use.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseFont { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseImage { get; set; }
        public void Assign(AppearanceOptions o) { if (o == null) return; UseBackColor = o.UseBackColor; UseForeColor = o.UseForeColor; UseFont = o.UseFont; UseTextOptions = o.UseTextOptions; UseBorderColor = o.UseBorderColor; UseImage = o.UseImage; }
    }

    /// <summary>Colours, font and text options of an element; Changed fires so owners can repaint.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class AppearanceObject : IDisposable
    {
        Color backColor = Color.Empty, backColor2 = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty;
        Font font;
        Image image;
        public AppearanceObject() { Options = new AppearanceOptions(); TextOptions = new TextOptions(); }
        public AppearanceObject(AppearanceObject parent) : this() { ParentAppearance = parent; }
        public AppearanceObject ParentAppearance { get; set; }
        public event EventHandler Changed;
        protected void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }

        public Color BackColor { get { return backColor; } set { backColor = value; Options.UseBackColor = !value.IsEmpty; OnChanged(); } }
        public Color BackColor2 { get { return backColor2; } set { backColor2 = value; OnChanged(); } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; Options.UseForeColor = !value.IsEmpty; OnChanged(); } }
        public Color BorderColor { get { return borderColor; } set { borderColor = value; Options.UseBorderColor = !value.IsEmpty; OnChanged(); } }
        public Font Font { get { return font ?? ParentAppearance?.Font ?? DefaultFont; } set { font = value; Options.UseFont = value != null; OnChanged(); } }
        public Image Image { get { return image; } set { image = value; Options.UseImage = value != null; OnChanged(); } }
        public ContentAlignment ImageAlign { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object ImageList { get; set; }
        public LinearGradientMode GradientMode { get; set; }
        public AppearanceOptions Options { get; private set; }
        public TextOptions TextOptions { get; private set; }
        public string Name { get; set; }

        /// <summary>DevExpress's own default font (Tahoma 8.25), which the forms are laid out for.</summary>
        public static Font DefaultFont { get; } = new Font("Tahoma", 8.25f);
        public bool HasFont { get { return font != null; } }

        /// <summary>
        /// The cache argument is ignored here. A new SolidBrush is made on every call, and nothing
        /// in this stub disposes it. DevExpress instead takes the brush from the GraphicsCache,
        /// which owns it.
        /// </summary>
        public Brush GetForeBrush(Drawing.GraphicsCache cache) { return new SolidBrush(ForeColor.IsEmpty ? SystemColors.ControlText : ForeColor); }
        public Brush GetBackBrush(Drawing.GraphicsCache cache) { return new SolidBrush(BackColor.IsEmpty ? SystemColors.Window : BackColor); }
        public Color GetForeColor() { return ForeColor.IsEmpty ? SystemColors.ControlText : ForeColor; }
        public Color GetBackColor() { return BackColor.IsEmpty ? SystemColors.Window : BackColor; }
        public Font GetFont() { return Font; }
        public StringFormat GetStringFormat() { return TextOptions.GetStringFormat(); }

        public virtual void Assign(AppearanceObject source)
        {
            if (source == null) return;
            backColor = source.backColor; backColor2 = source.backColor2; foreColor = source.foreColor; borderColor = source.borderColor;
            font = source.font; image = source.image; ImageAlign = source.ImageAlign; GradientMode = source.GradientMode;
            Options.Assign(source.Options); TextOptions.Assign(source.TextOptions); OnChanged();
        }
        public void Combine(AppearanceObject source)
        {
            if (source == null) return;
            if (!Options.UseBackColor && source.Options.UseBackColor) BackColor = source.BackColor;
            if (!Options.UseForeColor && source.Options.UseForeColor) ForeColor = source.ForeColor;
            if (!Options.UseFont && source.Options.UseFont) Font = source.font;
        }
        public virtual void Reset() { backColor = backColor2 = foreColor = borderColor = Color.Empty; font = null; image = null; Options = new AppearanceOptions(); TextOptions = new TextOptions(); OnChanged(); }
        public AppearanceObject Clone() { var a = new AppearanceObject(); a.Assign(this); return a; }
        public void DrawBackground(Graphics g, Rectangle r)
        {
            if (BackColor.IsEmpty) return;
            if (!BackColor2.IsEmpty && r.Width > 0 && r.Height > 0)
                using (var b = new LinearGradientBrush(r, BackColor, BackColor2, GradientMode)) g.FillRectangle(b, r);
            else using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, r);
        }
        public void DrawBackground(Drawing.GraphicsCache cache, Rectangle r) { DrawBackground(cache.Graphics, r); }
        public void DrawString(Drawing.GraphicsCache cache, string text, Rectangle r)
        {
            using (var b = new SolidBrush(GetForeColor())) using (var sf = GetStringFormat()) cache.Graphics.DrawString(text ?? "", Font, b, r, sf);
        }
        public void DrawString(Drawing.GraphicsCache cache, string text, Rectangle r, Brush brush)
        {
            using (var sf = GetStringFormat()) cache.Graphics.DrawString(text ?? "", Font, brush, r, sf);
        }
        public void Dispose() { }
    }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class SerializableAppearanceObject : AppearanceObject
    {
        public SerializableAppearanceObject() { }
        public SerializableAppearanceObject(AppearanceObject parent) : base(parent) { }
    }

    public class AppearanceDefault
    {
        public AppearanceDefault() { }
        public AppearanceDefault(Color foreColor, Color backColor) { ForeColor = foreColor; BackColor = backColor; }
        public Color ForeColor { get; set; }
        public Color BackColor { get; set; }
        public Font Font { get; set; }
    }

    /// <summary>Display/edit format (FormatType + FormatString) used to turn values into text.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class FormatInfo
    {
        public FormatInfo() { FormatString = ""; }
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; }
        public IFormatProvider Format { get; set; }
        public void Assign(FormatInfo f) { if (f == null) return; FormatType = f.FormatType; FormatString = f.FormatString; Format = f.Format; }
        public bool IsEmpty { get { return FormatType == FormatType.None && string.IsNullOrEmpty(FormatString); } }
        public virtual string GetDisplayText(object val)
        {
            if (val == null || val is DBNull) return "";
            if (FormatType == FormatType.None || string.IsNullOrEmpty(FormatString)) return Convert.ToString(val);
            try
            {
                string fs = FormatString.Contains("{") ? FormatString : "{0:" + FormatString + "}";
                if (FormatType == FormatType.DateTime && !(val is DateTime))
                {
                    DateTime d; if (DateTime.TryParse(Convert.ToString(val), out d)) val = d;
                }
                else if (FormatType == FormatType.Numeric && val is string)
                {
                    decimal d; if (decimal.TryParse((string)val, out d)) val = d;
                }
                return string.Format(Format ?? System.Globalization.CultureInfo.CurrentCulture, fs, val);
            }
            catch (FormatException) { return Convert.ToString(val); }
        }
        public void Reset() { FormatType = FormatType.None; FormatString = ""; Format = null; }
    }

    public class DXMouseEventArgs : System.Windows.Forms.MouseEventArgs
    {
        public DXMouseEventArgs(System.Windows.Forms.MouseButtons buttons, int clicks, int x, int y, int delta) : base(buttons, clicks, x, y, delta) { }
        public DXMouseEventArgs(System.Windows.Forms.MouseEventArgs e) : base(e.Button, e.Clicks, e.X, e.Y, e.Delta) { }
        public bool Handled { get; set; }
        public static DXMouseEventArgs GetMouseArgs(System.Windows.Forms.MouseEventArgs e) { return e as DXMouseEventArgs ?? new DXMouseEventArgs(e); }
    }

    /// <summary>Keyboard shortcut (Keys) with display text.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class KeyShortcut
    {
        public static readonly KeyShortcut Empty = new KeyShortcut(System.Windows.Forms.Keys.None);
        public KeyShortcut() { }
        public KeyShortcut(System.Windows.Forms.Keys key) { Key = key; }
        public System.Windows.Forms.Keys Key { get; set; }
        public bool IsExist { get { return Key != System.Windows.Forms.Keys.None; } }
        public override string ToString()
        {
            if (!IsExist) return "";
            return new System.Windows.Forms.KeysConverter().ConvertToString(Key);
        }
    }
}
