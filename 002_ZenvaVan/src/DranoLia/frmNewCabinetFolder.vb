' Declares the state and controls for a DevExpress form that is built through InitializeComponent.
' The form has tabs for profile, security, audit and column settings. Its constructor takes a flag
' and a parent id and stores both before the form is built. Datasets and flags declared here are
' shared form-level state for the rest of the class. Dispose releases the designer component
' container and then the base form.
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Namespace DranoLia
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"
    ''' <summary>
    ''' These three datasets are created with the form, so they exist, empty, before any code fills
    ''' them.
    ''' </summary>
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    Dim dsAssgProp As New DataSet
    Dim blnDC As Boolean
    Dim blnDP As Boolean
    Dim blnFolder As Boolean
    ''' <summary>
    ''' These column-setting tab controls are declared with WithEvents, so handlers can be attached
    ''' to their events with Handles clauses.
    ''' </summary>
    Friend WithEvents tabpageColoumnSetting As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpColoumnSetting As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Dim StrParentId As String
#End Region

    ''' <summary>
    ''' The caller passes a flag, kept in blnFolder, and a parent id, kept in StrParentId.
    ''' </summary>
    Public Sub New(ByVal blnFd As Boolean, ByVal StrPID As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        blnFolder = blnFd
        ' Both fields are assigned before InitializeComponent runs, so code triggered while the
        ' controls are being built already sees the caller's values.
        StrParentId = StrPID
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not when disposing is
        ' False.
        If disposing Then
            ' The components container may never have been created, so it is checked for Nothing
            ' before being disposed.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's cleanup runs in both cases and comes after the components are released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls make up the tabs: profile labels, a security group with a rights list, grid
    ''' and user and group lists, and audit check boxes.
    ''' </summary>
    Friend WithEvents tabbctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblFolProf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpSecurity As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clboxRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents tabctrlUG As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ilbxUser As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents tabGroup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ilbxGroup As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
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

#Region "New Declarations"
    ''' <summary>
    ''' Unlike the other datasets, this one is not created with New, so it stays Nothing until some
    ''' code assigns it.
    ''' </summary>
    Dim dsFileright As DataSet
    Dim dsUser As New DataSet
    ''' <summary>
    ''' The table is named Fileright when it is created, so that name is what any dataset holding it
    ''' will see.
    ''' </summary>
    Dim dtRight As New DataTable("Fileright")
    Dim blnclbxRight As Boolean
    Dim blnRollback As Boolean
    Dim strMaxID As String
    Dim strFDMax As String
    Dim fileFolderid As String
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim dtProfile As New DataTable
    Dim drowProfile As DataRow
    Dim intloop As Integer
    ''' <summary>
    ''' blnFirst starts False, so code reading it before anything sets it sees False.
    ''' </summary>
    Dim blnFirst As Boolean = False
    Dim blnClickUser As Boolean
    Dim StrDelete As String = ""
#End Region

#Region "Customise/Add into Filecabinet/Folder"
    ''' <summary>
    ''' blnCCSet also starts False until other code in the class changes it.
    ''' </summary>
    Private blnCCSet As Boolean = False
    Dim strFrmHeight As Integer
#End Region
End Class
End Namespace
