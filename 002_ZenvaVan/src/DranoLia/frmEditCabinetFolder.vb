' Declares the state and control references for a DevExpress XtraForm whose tab pages cover
' general details, profile, security, audit trail and column choosing. Class-level Dim fields are
' private to the class and start at their type defaults, so every Boolean flag begins False, every
' Integer 0, and every String, DataRow, DataSet and array Nothing until assigned. Fields marked
' WithEvents let methods of this class attach to their events through Handles clauses, while plain
' Dim fields can only be wired with AddHandler.
Imports FirebirdSql.Data.FirebirdClient
Imports System.ComponentModel

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports dvpAudittrail
Imports DevExpress.XtraEditors.Controls

Namespace DranoLia

Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Varaible Declaration"
    Dim blnfrmViewer As Boolean
    ''' <summary>
    ''' Because this is WithEvents, assigning a new RepositoryItemDateEdit to dte detaches
    ''' Handles-based handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Private WithEvents dte As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Dim strFileFolderID As String
    ''' <summary>
    ''' Starts as Nothing, so reading a column through drObj before a row is assigned raises a
    ''' NullReferenceException.
    ''' </summary>
    Dim drObj As DataRow
    ''' <summary>
    ''' One Dim line declares three separate String fields, each starting as Nothing rather than an
    ''' empty string.
    ''' </summary>
    Dim sqlStr, strPropNm, strDType As String
    Dim FlProfVar As String
    Dim grdld As Boolean
    Dim tableName As String
    Dim blnDC As Boolean 'Property Control deleted
    Dim blnDP As Boolean 'Property deleted
    ''' <summary>
    ''' Friend WithEvents makes this check edit visible within the assembly and hookable by Handles
    ''' clauses, unlike the two combo box items that follow.
    ''' </summary>
    Friend WithEvents rpiAddChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Declared with Dim rather than WithEvents, so rpiCmbt and rpiCmbs cannot be the target of a
    ''' Handles clause; their events need AddHandler.
    ''' </summary>
    Dim rpiCmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim rpiCmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents rpiChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim blnrqdfld As Boolean ' Required field value
    Dim blnGenProf As Boolean  ' blnGenProf is used to check if "Generate Profile" is true
    Dim blnNoProfile As Boolean ' Set True if No profile control is added on first time
    Dim intpflag As Integer 'Variable used in to check whether the File profile is having control or not while navigating Prev/Next File
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Dim intPID As Integer
    Dim strPropid, strProfid As String
    Dim strPropVal, strDataType, strProf As String
    ''' <summary>
    ''' Nothing until a DataSet is assigned, so accessing its Tables first would throw.
    ''' </summary>
    Dim dsFileright As DataSet
    Dim blnclbxRight As Boolean
    ''' <summary>
    ''' These Boolean fields all start False when the form is constructed and keep their values for
    ''' the form's lifetime.
    ''' </summary>
    Dim blnGeneral As Boolean
    Dim blnProfile As Boolean
    Dim blnSecurity As Boolean
    Dim blnAudittrail As Boolean
    Dim blnColoumnChoser As Boolean
    Dim blnRollback As Boolean
    Dim strOwnID As String
    Dim strOwner As String
    Dim blnaddbox As Boolean
    Dim strFileName As String
    Dim strExt As String
    Dim drwr As String
    ''' <summary>
    ''' Declared with no size, so strPath is Nothing until assigned; indexing it or reading Length
    ''' before then throws a NullReferenceException.
    ''' </summary>
    Dim strPath() As String
    Dim strOldObjectName As String
    Dim blndt As Boolean
    Dim blnClickUser As Boolean
    Dim blnOwnerChange As Boolean
    ''' <summary>
    ''' From here the fields follow the designer pattern of Friend WithEvents: reachable from other
    ''' code in the same assembly and usable in Handles clauses.
    ''' </summary>
    Friend WithEvents tabColumnChoser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ChkPropertyDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkSubFolder As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Each grid control is paired with its own GridView field, which is the object whose row and
    ''' cell events are handled.
    ''' </summary>
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpDefProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpAssgProp As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' A lookup editor repository item kept as a field so its WithEvents events can be handled
    ''' alongside the other editors.
    ''' </summary>
    Friend WithEvents rpilookupedit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The main tab control; the tab pages declared around it are held as separate fields so each
    ''' page can be referenced directly.
    ''' </summary>
    Friend WithEvents tabctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents lblFolProf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpSecurity As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clboxRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' A second, nested tab control whose two pages, tabUser and tabGroup, are declared immediately
    ''' after it.
    ''' </summary>
    Friend WithEvents tabctrlUG As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabGroup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' A block of check edits on the audit page; as WithEvents fields each one can have its
    ''' CheckedChanged event handled through a Handles clause.
    ''' </summary>
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRoute As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestore As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRename As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2Trash As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabPageGeneral As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' The three command buttons are WithEvents so their Click events can be bound with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkProfileSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtVer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    ''' <summary>
    ''' An ImageComboBoxEdit shows an image beside each item, unlike the plain text editors declared
    ''' above it.
    ''' </summary>
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents lblline3 As System.Windows.Forms.Label
    Friend WithEvents lblline2 As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblCkOut As System.Windows.Forms.Label
    Friend WithEvents lblChOut As System.Windows.Forms.Label
    Friend WithEvents lblFileFol As System.Windows.Forms.Label
    Friend WithEvents lblbyte As System.Windows.Forms.Label
    Friend WithEvents lblCrt As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents lblContain As System.Windows.Forms.Label
    Friend WithEvents lblCreate As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblline1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A standard Windows Forms PictureBox rather than a DevExpress control, so it uses the
    ''' System.Windows.Forms event model.
    ''' </summary>
    Friend WithEvents pictFolfil As System.Windows.Forms.PictureBox
    Friend WithEvents lbl As System.Windows.Forms.Label

End Class
End Namespace
