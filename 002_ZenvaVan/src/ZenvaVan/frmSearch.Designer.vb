Namespace ZenvaVan
Partial Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents cbkDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoDate As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdDateMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents rdoDays As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblFrom As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblthru As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDaysTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbldays As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbkSize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtpFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtpThrough As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lkupOwner As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupCheckout As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents grpSize As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpDate As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spnSize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnDays As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cmbSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ToolTipCtlProfile_Search As DevExpress.Utils.ToolTipController
    Friend WithEvents txtSearchText As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents ChkAnnotation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents imlImage As System.Windows.Forms.ImageList
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupProperty As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GrpFlag As DevExpress.XtraEditors.GroupControl
    Friend WithEvents imgCmbFlag As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents lblflag As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbkflag As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
