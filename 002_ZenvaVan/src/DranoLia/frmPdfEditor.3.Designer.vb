Namespace DranoLia
Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnstampcom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampCon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstampdrf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents sfd1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnannotation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnhigh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSpltfl As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExtractPgs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMerge As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btndeletepg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExtracttext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnexprtJPG As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents fldimage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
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
End Class
End Namespace
