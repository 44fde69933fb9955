Namespace DranoLia
Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnsnapshot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnbookmark As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents txtsubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txttitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lstnticon As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblnticon As System.Windows.Forms.Label
    Friend WithEvents grplocation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spnY As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnx As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lbly As System.Windows.Forms.Label
    Friend WithEvents lblx As System.Windows.Forms.Label
    Friend WithEvents grpsize As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spnwd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnht As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblWd As System.Windows.Forms.Label
    Friend WithEvents lblHt As System.Windows.Forms.Label
    Friend WithEvents grpobject As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnapply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clrflclr As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents btnImgFrmFile As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblFlClr As System.Windows.Forms.Label
    Friend WithEvents spnPenWd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents btnfontstyle As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents clrpnclr As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents lblpnclr As System.Windows.Forms.Label
    Friend WithEvents lblpnwd As System.Windows.Forms.Label
    Friend WithEvents lblfont As System.Windows.Forms.Label
    Friend WithEvents lblanncontent As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblsub As System.Windows.Forms.Label
    Friend WithEvents lblimage As System.Windows.Forms.Label
    Friend WithEvents lbltxtchrspac As System.Windows.Forms.Label
    Friend WithEvents spnchrspc As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCheck_In As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCheck_In As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AxVSPDFEdit1 As AxVSPDFEditorX.AxVSPDFEdit
    Friend WithEvents tbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMerge As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnReorder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnExportJpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeletePg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnextractText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPrintOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnCheckIn As DevExpress.XtraBars.BarLargeButtonItem
End Class
End Namespace
