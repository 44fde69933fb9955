Namespace DranoLia
Partial Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnPgLytCont As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPglytSingle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AxVSPDFEditViewer As AxVSPDFEditorX.AxVSPDFEdit
    Friend WithEvents btnxtraspc As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnPrevPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFileName As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnProp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnprint As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
