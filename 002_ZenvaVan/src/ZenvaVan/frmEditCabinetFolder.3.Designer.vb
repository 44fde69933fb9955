Namespace ZenvaVan
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDescr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblline3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblline2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCkOut As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblChOut As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFileFol As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblbyte As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCrt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblContain As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCreate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSizelable As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblline1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSubsettingSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkAuditSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents hkLinkTo As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAuditEvents As DevExpress.XtraEditors.LabelControl
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents imglist As DevExpress.Utils.ImageCollection
    Friend WithEvents pnlAuditSetting As DevExpress.XtraEditors.PanelControl
End Class
End Namespace
