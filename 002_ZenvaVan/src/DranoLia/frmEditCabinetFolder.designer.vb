Namespace DranoLia
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ilbxUser As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ilbxGroup As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents chkSecSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkAuditSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents cmbProfile As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pbxFolder As System.Windows.Forms.PictureBox
    Friend WithEvents imgIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents lblLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents hkLinkTo As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAssign As System.Windows.Forms.Label
    Friend WithEvents lblAuditEvents As System.Windows.Forms.Label
    Friend WithEvents imgDIcon As DevExpress.Utils.ImageCollection
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents imglist As DevExpress.Utils.ImageCollection
    Friend WithEvents pnlAuditSetting As DevExpress.XtraEditors.PanelControl
End Class
End Namespace
