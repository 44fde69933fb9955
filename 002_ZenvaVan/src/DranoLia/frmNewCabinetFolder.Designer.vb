Namespace DranoLia
Partial Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents chkCheckedin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents pictIcon As DevExpress.XtraEditors.PictureEdit
    Public WithEvents cmdAdvance As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblAssign As System.Windows.Forms.Label
    Friend WithEvents lblAuditEvents As System.Windows.Forms.Label
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents imgDIcon As DevExpress.Utils.ImageCollection
End Class
End Namespace
