// Stand-in for DevExpress WinForms (DevExpress.XtraEditors.PopupContainerControl), written from the suite's callers.
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>The panel a PopupContainerEdit shows as its dropdown.</summary>
    public class PopupContainerControl : PanelControl
    {
        public PopupContainerControl() { Visible = false; }
        public PopupContainerEdit OwnerEdit { get; internal set; }
    }
}
