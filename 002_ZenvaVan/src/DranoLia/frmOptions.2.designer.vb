Namespace DranoLia
Partial Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lblFlag As Label
    Friend WithEvents tpRepository As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gbxOptimization As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblOptimize As Label
    Friend WithEvents cmdOptimize As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbOptInterval As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbxOptimize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblOptimization As Label
    Friend WithEvents gbxBackupRestore As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdRestore As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblBackupRestore As Label
    Friend WithEvents gbxRepositoryLocation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdBrowseRepLocation As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtRepository As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServerStatus As Label
    Friend WithEvents gbxArchive As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdArchive As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rbtnArchive As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblArchive As Label
    Friend WithEvents lbl6 As Label
    Friend WithEvents lblPurge As Label
    Friend WithEvents grpRebuiltIndex As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label1 As Label
    Friend WithEvents btnIndex As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cbxIndexPrompt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tpIndexing As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GrpIndex As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkIndex_Disable As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnReindex As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label5 As Label
    Friend WithEvents GrpOCR As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblOCRCount As Label
    Friend WithEvents lblOCRStatus As Label
    Friend WithEvents chkOCR As CheckBox
    Friend WithEvents chkDblClickCheckout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckinSub As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
