Namespace ZenvaVan
Partial Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

End Class
End Namespace
