' Form for editing a record passed in as a DataRow. The row-taking constructor stores the row, its
' ID value and a viewer flag before building the controls. The fields below hold datasets, tables
' and flags that the form's other methods share.
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' The row is read before InitializeComponent runs, so the row must contain an ID column or
    ''' indexing it throws.
    ''' </summary>
    Sub New(ByVal dtRow As DataRow, Optional ByVal fromviewer As Boolean = False)
        drObj = dtRow
        strFileFolderID = drObj("ID")
        blnfrmViewer = fromviewer
        InitializeComponent()
    End Sub
    Dim arr As New ArrayList
    Dim dslkp As New DataSet
    Dim dsUser As New DataSet
    Dim dsProp As New DataSet
    Dim dtRight As New DataTable("Fileright")
    Dim dtfolprof As New DataTable
    Public blnClose As Boolean = False
    Public blnVersionNote As Boolean = False
    Public blndefa As Boolean = False
    Dim lblacd As New Label
    Dim lblmod As New Label
    Dim blnRight As Boolean = False
    Dim strVersionOwner As String = ""

    Public Prop As New DataTable

    Dim StrDelete As String = ""
    Dim strtempuserid As String = ""
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    Dim dsAssgProp As New DataSet
    Dim blnCCSet As Boolean = False

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose, not when the finalizer
        ' calls with disposing False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
