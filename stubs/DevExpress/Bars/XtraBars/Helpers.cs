// Stand-in for DevExpress WinForms (DevExpress.XtraBars.Helpers), written from the suite's callers.
using DevExpress.LookAndFeel;

namespace DevExpress.XtraBars.Helpers
{
    /// <summary>Fills a sub-menu with the skin names; a click applies the skin to the default look and feel.</summary>
    public static class SkinHelper
    {
        public static void InitSkinPopupMenu(BarSubItem item)
        {
            foreach (var name in new[] { "Caramel", "Money Twins", "Lilian", "The Asphalt World", "iMaginary", "Coffee", "Liquid Sky", "London Liquid Sky", "Glass Oceans", "Stardust" })
            {
                var b = new BarCheckItem { Caption = name };
                b.ItemClick += (s, e) => UserLookAndFeel.Default.SkinName = name;
                item.AddItem(b);
            }
        }
    }
}
