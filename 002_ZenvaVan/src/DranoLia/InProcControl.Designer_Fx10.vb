Namespace DranoLia
Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

End Class
End Namespace
