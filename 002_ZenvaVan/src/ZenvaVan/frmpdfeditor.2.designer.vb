Namespace ZenvaVan
Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampfnl As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampforcom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem19 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampInfo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampNAprv As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampNtpub As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampPrel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampvoid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampDynAprv As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampDynConf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStampDynaRcvd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampDynaRvwd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStampDynaRvsd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampPub As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnannotation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnhigh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSpltfl As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExtractPgs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMerge As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btndeletepg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExtracttext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnexprtJPG As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSavenEdit As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtncut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtncopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtndelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btndeleteobj As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnredo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnundo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtndeleteobj As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnselecttext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnselectObject As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnrotateleft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnrotateright As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnzoomin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnzoomout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnfitwidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnActualSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnfitWindows As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnprevpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bstpageno As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents tbtnNextpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSingle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtncontinuous As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnnotes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnHighlight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnzoomout1 As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
