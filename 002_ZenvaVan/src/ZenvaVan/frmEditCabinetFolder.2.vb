' Builds the edit form for a cabinet file or folder from a data row and keeps its form-level
' state. The row constructor picks the record key, remembers a link target for shortcut entries,
' builds the designer controls, then hides some tabs and check boxes. The parameterless
' constructor builds only the controls. Datasets, flags and counters declared here are shared with
' the rest of the partial class.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports GdPicture
Imports System.IO
Imports DevExpress.XtraGrid.Views.Layout
Imports System.Drawing.Drawing2D
Imports System.Threading

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'for DP4 we are commenting audit tabs
    Dim blnShowLookUp As Boolean = True
    Dim arr As New ArrayList()
    Dim dsUser As New DataSet
    Dim blnlkup As Boolean = False
    Dim dsProp As New DataSet
    Dim dsSection As New DataSet
    Dim dslkp As New DataSet
    Dim IsMultiple As Boolean = False
    Dim dtRight As New DataTable("Fileright")
    Dim dtfolprof As New DataTable
    Dim blnClose As Boolean = False
    Dim blnVersionNote As Boolean = False
    Dim blndefa As Boolean = False
    Dim blnRight As Boolean = False
    Dim strVersionOwner As String = ""
    Dim Prop As New DataTable
    Dim StrDelete As String = ""
    Dim blnIconChange As Boolean = False
    Dim strtempuserid As String = ""
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    Dim dsAssgProp As New DataSet
    Dim rpilookupedit As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Dim blnCCSet As Boolean = False
    Dim blnEmailAlertSettingCheck As Boolean = False
    Dim blnPPChange As Boolean = True
    Dim blnSecRadioChange As Boolean = False
    Dim blnAuditChange As Boolean = True
    Dim blnAuditSettingCheck As Boolean = False
    Dim blnProfSettingCheck As Boolean = False
    Dim dtProfile As New DataTable
    Dim dtProperty As New DataTable
    Dim strFileFolCollection As String = ""
    Dim RepoPict As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Dim imgSectionColor As New ImageList
    Dim CurrentColorIndex As Integer = 0
    Dim LinkFileId As String = ""
    ''' <summary>
    ''' Built once per instance from strDBServerName and dbName; connect timeout=0 makes SqlClient
    ''' wait without limit, and Integrated Security uses the Windows account of the process.
    ''' </summary>
    Dim connectionStringSize As String = "Data Source=" & strDBServerName & ";Initial Catalog=" & dbName & ";connect timeout=0;Integrated Security=True"
    Dim totalSize As Long = 0
    Dim fleCount As Long = 0
    Dim fldCount As Long = 0
    Dim blnFirstFolder As Boolean = True
    Dim blnStopFileSizeThread As Boolean = False

#Region " Windows Form Designer generated code "
    Sub New(ByVal dtRow As DataRow, Optional ByVal CallFromBottomPanel As Boolean = False)
        MyBase.New()
        display = New Display_Size(AddressOf du)
        drObj = dtRow
        ' The extension test ignores case, so "Plan.lnk" gives ".lnk", which becomes ".LNK" and
        ' matches; only then is LinkTo kept.
        If IO.Path.GetExtension(drObj("Name")).ToUpper = ".LNK" Then
            LinkFileId = drObj("LinkTo").ToString
        End If
        ' Ids beginning with "DR" are keyed by the PATH column instead of ID.
        If Not drObj("ID").ToString.StartsWith("DR") Then
            strFileFolderID = drObj("ID")
        Else
            strFileFolderID = drObj("PATH")
        End If
        Me.CallFromBottomPanel = CallFromBottomPanel
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AppyZenvaVan4()
    End Sub
    ''' <summary>
    ''' Touches designer controls, so it must run after InitializeComponent; tab indexes 3 and 6
    ''' need at least seven pages and hide the fourth and seventh.
    ''' </summary>
    Private Sub AppyZenvaVan4()
        tabctrlNew.TabPages(3).PageVisible = False
        tabctrlNew.TabPages(6).PageVisible = False
        lblChOut.Visible = False
        lblCkOut.Visible = False
        chkSecurity.Visible = False
        chkSecurityE.Visible = False
        chkChangedOwner.Visible = False
        chkChangedOwnerE.Visible = False
    End Sub
    ''' <summary>
    ''' Binds display to dv instead of du and sets neither drObj nor strFileFolderID, and the tabs
    ''' stay visible.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        display = New Display_Size(AddressOf dv)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal, not from a finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region
End Class
End Namespace
