Namespace DranoLia
Partial Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarbtnStatusbar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barScanStatus As DevExpress.XtraBars.BarManager
    Friend WithEvents barStatus As DevExpress.XtraBars.Bar
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarbtnPageCount As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdSaveTo As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents grpScanner As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkMakeNewFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spnNoOfPages As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblpages As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblSelScan As System.Windows.Forms.Label
    Friend WithEvents cmdPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SpinEdit1 As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents CheckEdit2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtflname As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LnkChngScanner As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lnkAdvSetting As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents ImglstScan1 As DevExpress.Utils.ImageCollection
    Friend WithEvents chkblnkpage As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpOCR As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkOCR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblscan As System.Windows.Forms.Label
    Friend WithEvents lblscan1 As System.Windows.Forms.Label
    Friend WithEvents rdgnew_apndScan As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdflname As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pnlPrevBtns As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtPageNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnNextPg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imglstPreview As DevExpress.Utils.ImageCollection
    Friend WithEvents btnPrevPg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnActualSize As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFitWidth As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFitwin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnZoomout As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnzoomin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Imglstscan2 As DevExpress.Utils.ImageCollection
End Class
End Namespace
