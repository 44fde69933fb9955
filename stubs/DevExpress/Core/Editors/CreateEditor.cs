// Stand-in for DevExpress WinForms (RepositoryItem.CreateEditor), written from the suite's callers: the editor a grid
// cell or bar item uses for a repository item, with a copy of its settings and its event handlers.
using DevExpress.XtraEditors;

namespace DevExpress.XtraEditors.Repository
{
    public partial class RepositoryItem
    {
        /// <summary>An editor of the given kind with these settings.</summary>
        protected BaseEdit CreateEditor<T>() where T : BaseEdit, new()
        {
            var e = new T();
            e.Properties.Assign(this);
            e.InplaceType = true;
            return e;
        }
    }
    public partial class RepositoryItemTextEdit { public override BaseEdit CreateEditor() { return CreateEditor<TextEdit>(); } }
    public partial class RepositoryItemMemoEdit { public override BaseEdit CreateEditor() { return CreateEditor<MemoEdit>(); } }
    public partial class RepositoryItemButtonEdit { public override BaseEdit CreateEditor() { return CreateEditor<ButtonEdit>(); } }
    public partial class RepositoryItemPopupBase { public override BaseEdit CreateEditor() { return CreateEditor<PopupBaseEdit>(); } }
    public partial class RepositoryItemComboBox { public override BaseEdit CreateEditor() { return CreateEditor<ComboBoxEdit>(); } }
    public partial class RepositoryItemMRUEdit { public override BaseEdit CreateEditor() { return CreateEditor<MRUEdit>(); } }
    public partial class RepositoryItemFontEdit { public override BaseEdit CreateEditor() { return CreateEditor<FontEdit>(); } }
    public partial class RepositoryItemImageComboBox { public override BaseEdit CreateEditor() { return CreateEditor<ImageComboBoxEdit>(); } }
    public partial class RepositoryItemLookUpEditBase { public override BaseEdit CreateEditor() { return CreateEditor<LookUpEditBase>(); } }
    public partial class RepositoryItemLookUpEdit { public override BaseEdit CreateEditor() { return CreateEditor<LookUpEdit>(); } }
    public partial class RepositoryItemGridLookUpEdit { public override BaseEdit CreateEditor() { return CreateEditor<GridLookUpEdit>(); } }
    public partial class RepositoryItemDateEdit { public override BaseEdit CreateEditor() { return CreateEditor<DateEdit>(); } }
    public partial class RepositoryItemTimeEdit { public override BaseEdit CreateEditor() { return CreateEditor<TimeEdit>(); } }
    public partial class RepositoryItemSpinEdit { public override BaseEdit CreateEditor() { return CreateEditor<SpinEdit>(); } }
    public partial class RepositoryItemHyperLinkEdit { public override BaseEdit CreateEditor() { return CreateEditor<HyperLinkEdit>(); } }
    public partial class RepositoryItemColorEdit { public override BaseEdit CreateEditor() { return CreateEditor<ColorEdit>(); } }
    public partial class RepositoryItemPopupContainerEdit { public override BaseEdit CreateEditor() { return CreateEditor<PopupContainerEdit>(); } }
    public partial class RepositoryItemCheckEdit { public override BaseEdit CreateEditor() { return CreateEditor<CheckEdit>(); } }
    public partial class RepositoryItemPictureEdit { public override BaseEdit CreateEditor() { return CreateEditor<PictureEdit>(); } }
    public partial class RepositoryItemProgressBar { public override BaseEdit CreateEditor() { return CreateEditor<ProgressBarControl>(); } }
    public partial class RepositoryItemMarqueeProgressBar { public override BaseEdit CreateEditor() { return CreateEditor<MarqueeProgressBarControl>(); } }
    public partial class RepositoryItemTrackBar { public override BaseEdit CreateEditor() { return CreateEditor<TrackBarControl>(); } }
    public partial class RepositoryItemZoomTrackBar { public override BaseEdit CreateEditor() { return CreateEditor<ZoomTrackBarControl>(); } }
    public partial class RepositoryItemRadioGroup { public override BaseEdit CreateEditor() { return CreateEditor<RadioGroup>(); } }
}
