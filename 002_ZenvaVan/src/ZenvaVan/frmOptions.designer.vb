Imports DevExpress.XtraTab
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Editors
Imports DevExpress.XtraVerticalGrid.Rows

Namespace ZenvaVan
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tpOthers As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tcProfileProp As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tcGroupUser As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents grpCheckOut As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpCheckIn As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkOpenFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInclFlder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowDlg As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDelFilesChkFold As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNewVer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKeepFilesChkOut As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpCDBurning As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpProfile As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpProperty As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdProperty As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProperty As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdAddProf As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProf As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDeleteProf As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDelProp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpGroup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdGroup As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroup As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdAddGroup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDeleteGroup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditGroup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdUser As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUser As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDeleteUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdViewGroup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdViewUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MCDBurner As AxMCDBXLib.AxMCDBControl
    Friend WithEvents cmbDevice As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtChkFld As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rbtnOpen As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents grpCheckoutLocation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpStartup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cbxStartMelranex As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpMSOfficePlugins As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkIntegrateMSOffice As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpDisplay As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkRowColor As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPdfOpen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAutoTask2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAutoTask As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpFileTasks As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpDisplayTask As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpFavouriteTaskUsers As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbUsers As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbMembers As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblAvailableUsers As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFavoriteUsers As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbDVD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblDVD As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbCD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblCD As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbxPopUpReminders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents spinMarkDone As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cbxSysTrayNotification As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxDirectBurn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxVerifyData As DevExpress.XtraEditors.CheckEdit

End Class
End Namespace
