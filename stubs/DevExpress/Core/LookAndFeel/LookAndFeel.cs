// Stand-in for DevExpress WinForms (DevExpress.LookAndFeel, DevExpress.Skins, DevExpress.UserSkins), written from
// the suite's callers. Skins are plain: names are kept and reported, nothing is re-rendered.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using DevExpress.Utils.Drawing;

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat = 0, UltraFlat = 1, Style3D = 2, Office2003 = 3, Skin = 4 }

    /// <summary>The plain painters of a look and feel.</summary>
    public class BaseLookAndFeelPainters
    {
        public ObjectPainter GroupPanel { get; } = new ObjectPainter(PainterKind.Panel);
        public ObjectPainter Border { get; } = new ObjectPainter(PainterKind.Border);
        public ObjectPainter Button { get; } = new ObjectPainter(PainterKind.Button);
    }

    /// <summary>Style and skin name of a control; follows Default unless UseDefaultLookAndFeel is off.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class UserLookAndFeel : IDisposable
    {
        static readonly UserLookAndFeel defaultLookAndFeel = new UserLookAndFeel(null) { UseDefaultLookAndFeel = false, style = LookAndFeelStyle.Skin, skinName = "DevExpress Style" };
        static readonly BaseLookAndFeelPainters painters = new BaseLookAndFeelPainters();
        LookAndFeelStyle style = LookAndFeelStyle.Skin;
        string skinName = "DevExpress Style";
        bool useDefault = true;
        public UserLookAndFeel(object ownerControl) { OwnerControl = ownerControl; }
        public static UserLookAndFeel Default { get { return defaultLookAndFeel; } }
        public object OwnerControl { get; private set; }
        public UserLookAndFeel ParentLookAndFeel { get; set; }

        public event EventHandler StyleChanged;
        void OnChanged() { StyleChanged?.Invoke(this, EventArgs.Empty); }

        public LookAndFeelStyle Style { get { return style; } set { style = value; OnChanged(); } }
        public string SkinName { get { return skinName; } set { skinName = value; OnChanged(); } }
        public bool UseDefaultLookAndFeel { get { return useDefault; } set { useDefault = value; OnChanged(); } }
        public bool UseWindowsXPTheme { get; set; }

        UserLookAndFeel Active { get { return useDefault && this != defaultLookAndFeel ? (ParentLookAndFeel ?? defaultLookAndFeel).Active : this; } }
        public LookAndFeelStyle ActiveStyle { get { return Active.style; } }
        public string ActiveSkinName { get { return Active.skinName; } }
        public BaseLookAndFeelPainters Painter { get { return painters; } }

        public void SetSkinStyle(string skinName) { this.skinName = skinName; style = LookAndFeelStyle.Skin; useDefault = false; OnChanged(); }
        public void SetStyle(LookAndFeelStyle style, bool useWindowsXPTheme, bool useDefaultLookAndFeel) { this.style = style; UseWindowsXPTheme = useWindowsXPTheme; useDefault = useDefaultLookAndFeel; OnChanged(); }
        public void SetFlatStyle() { SetStyle(LookAndFeelStyle.Flat, false, false); }
        public void SetUltraFlatStyle() { SetStyle(LookAndFeelStyle.UltraFlat, false, false); }
        public void SetDefaultStyle() { useDefault = true; OnChanged(); }
        public void Assign(UserLookAndFeel source)
        {
            if (source == null) return;
            style = source.style; skinName = source.skinName; useDefault = source.useDefault; UseWindowsXPTheme = source.UseWindowsXPTheme; OnChanged();
        }
        public void Reset() { style = LookAndFeelStyle.Skin; skinName = "DevExpress Style"; useDefault = true; OnChanged(); }
        public void Dispose() { }
    }

    /// <summary>Component giving access to UserLookAndFeel.Default.</summary>
    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) : this() { container?.Add(this); }
        public UserLookAndFeel LookAndFeel { get { return UserLookAndFeel.Default; } }
    }

    public interface ISupportLookAndFeel
    {
        UserLookAndFeel LookAndFeel { get; }
        bool IgnoreChildren { get; }
    }
}

namespace DevExpress.Skins
{
    /// <summary>A registered skin (by name).</summary>
    public class SkinContainer
    {
        public SkinContainer(string skinName) { SkinName = skinName; }
        public string SkinName { get; private set; }
        public override string ToString() { return SkinName; }
    }
    public class SkinContainerCollection : IEnumerable
    {
        readonly List<SkinContainer> list = new List<SkinContainer>();
        public int Count { get { return list.Count; } }
        public SkinContainer this[int index] { get { return list[index]; } }
        public SkinContainer this[string name] { get { return list.Find(s => string.Equals(s.SkinName, name, StringComparison.OrdinalIgnoreCase)); } }
        internal void Add(string name) { if (this[name] == null) list.Add(new SkinContainer(name)); }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    /// <summary>The list of skins the application registered.</summary>
    public class SkinManager
    {
        static readonly SkinManager defaultManager = new SkinManager();
        static bool formSkins;
        readonly SkinContainerCollection skins = new SkinContainerCollection();
        SkinManager()
        {
            foreach (var n in new[] { "DevExpress Style", "Caramel", "Money Twins", "Lilian", "The Asphalt World", "iMaginary", "Black", "Blue", "Office 2007 Blue", "Office 2007 Black", "Office 2007 Silver", "Office 2007 Green", "Office 2007 Pink", "Office 2010 Blue", "Office 2010 Black", "Office 2010 Silver", "Seven", "Seven Classic", "VS2010" })
                skins.Add(n);
        }
        public static SkinManager Default { get { return defaultManager; } }
        public SkinContainerCollection Skins { get { return skins; } }
        public void RegisterSkin(string name) { skins.Add(name); }
        public static void EnableFormSkins() { formSkins = true; }
        public static void DisableFormSkins() { formSkins = false; }
        public static bool AllowFormSkins { get { return formSkins; } }
        public static void EnableMdiFormSkins() { }
    }


    public class CommonSkins
    {
        public const string SkinForm = "Form";
        public const string SkinButton = "Button";
        public const string SkinGroupPanel = "GroupPanel";
        public const string SkinGroupPanelLeft = "GroupPanelLeft";
        /// <summary>The (plain) skin of a look and feel.</summary>
        public static Skin GetSkin(DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel) { return new Skin(lookAndFeel == null ? "DevExpress Style" : lookAndFeel.ActiveSkinName); }
    }

    /// <summary>A skin: its elements by name, with system colours.</summary>
    public class Skin
    {
        public Skin(string name) { Name = name; }
        public string Name { get; private set; }
        public SkinElement this[string elementName] { get { return new SkinElement(elementName); } }
    }
    public class SkinElement
    {
        public SkinElement(string name) { ElementName = name; Color = new SkinColor(name); }
        public string ElementName { get; private set; }
        public SkinColor Color { get; private set; }
    }
    public class SkinColor
    {
        readonly string element;
        public SkinColor(string element) { this.element = element; }
        public System.Drawing.Color GetBackColor() { return element == CommonSkins.SkinForm ? System.Drawing.SystemColors.Control : System.Drawing.SystemColors.ControlLight; }
        public System.Drawing.Color GetBackColor2() { return System.Drawing.SystemColors.Control; }
        public System.Drawing.Color GetForeColor() { return System.Drawing.SystemColors.ControlText; }
        public System.Drawing.Color BackColor { get { return GetBackColor(); } }
        public System.Drawing.Color BackColor2 { get { return GetBackColor2(); } }
        public System.Drawing.Color ForeColor { get { return GetForeColor(); } }
    }
}

namespace DevExpress.UserSkins
{
    /// <summary>Registers the bonus skins by name.</summary>
    public static class BonusSkins
    {
        public static void Register()
        {
            foreach (var n in new[] { "Coffee", "Liquid Sky", "London Liquid Sky", "Glass Oceans", "Stardust", "Xmas 2008 Blue", "Valentine", "McSkin", "Summer 2008", "Pumpkin", "Dark Side", "Springtime", "Darkroom", "Foggy", "High Contrast", "Sharp", "Sharp Plus", "Blueprint", "Whiteprint" })
                DevExpress.Skins.SkinManager.Default.RegisterSkin(n);
        }
    }
    public static class OfficeSkins
    {
        public static void Register() { }
    }
}
