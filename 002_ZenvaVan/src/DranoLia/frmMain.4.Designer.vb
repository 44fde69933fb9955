Namespace DranoLia
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lbDocuments As DevExpress.XtraEditors.ImageListBoxControl
End Class
End Namespace
