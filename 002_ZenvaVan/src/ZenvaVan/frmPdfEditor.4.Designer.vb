Namespace ZenvaVan
Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpImage As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnFFButton As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFFText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFFcombo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFFList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFFCheck As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFFRadio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFFEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuAllPagesExtract As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExtract As DevExpress.XtraBars.PopupMenu
    Friend WithEvents AxVSPDFEdit1 As AxVSPDFEditorX.AxVSPDFEdit
    Friend WithEvents txtappcontents As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtsubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txttitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents clrflclr As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents btnImgFrmFile As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblFlClr As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnPenWd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents btnfontstyle As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents clrpnclr As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents lblpnclr As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblpnwd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblfont As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblanncontent As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbltitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblsub As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbltxtchrspac As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnchrspc As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnwd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnht As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblWd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnY As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnx As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lbly As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblx As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tbStamp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents popRotateRight As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mnuAllPages As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRotateLeft As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mnuAllPagesL As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupCut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarSubItem9 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem10 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnGotoPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGroup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnUnGroup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSnapshot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBringFront As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
