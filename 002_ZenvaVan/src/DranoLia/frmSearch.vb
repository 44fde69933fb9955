' Declares a DevExpress search form: the controls it hosts and the fields that carry search state
' between its event handlers and the code that opens it. The constructor first builds the controls
' through the designer call. It then splits the incoming path on '>' into strSearchPath and clears
' strSearchQuery. Dispose releases the designer's component container before the base form tears
' itself down. The Public fields, such as strSearchQuery, strOwnerID and blnAllVersion, can be
' read or set by other code through the form instance, so a caller can collect the search settings
' from it.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System

Imports FirebirdSql.Data.FirebirdClient
Imports System.Collections.Generic

Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Created together with the form, so it starts as an empty DataSet rather than Nothing.
    ''' </summary>
    Dim dsProfProp As New DataSet
    Public strFlagName As String
    ''' <summary>
    ''' Stays Nothing unless the designer code assigns a container, which is why Dispose checks it
    ''' before calling Dispose.
    ''' </summary>
    Dim components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses. Assigning a new
    ''' control to one of these fields moves those handlers onto the new instance.
    ''' </summary>
    Friend WithEvents grpSearchOpt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpSearchText As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents cbkFileName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbkDescription As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbkInsideFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbkversionnote As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rdoVersion As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblLookin As System.Windows.Forms.Label
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cbkDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents rdoDate As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdDateMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents rdoDays As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDaysTitle As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbkSize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdProfileSearch As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfileSearch As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtpThrough As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lkupOwner As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupCheckout As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpSize As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpDate As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spnSize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnDays As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cmbSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ToolTipCtlProfile_Search As DevExpress.Utils.ToolTipController
    Friend WithEvents txtSearchText As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents ChkAnnotation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents imlImage As System.Windows.Forms.ImageList
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lkupProperty As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblCondition As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents rdoCondition As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmbCriteria As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbProptyVal As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rdoAdvCond As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GrpFlag As DevExpress.XtraEditors.GroupControl
    Friend WithEvents imgCmbFlag As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbkFlag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup

    ''' <summary>
    ''' Declared with upper bound 2, which gives three slots, but the constructor replaces the whole
    ''' array with the Split result. Its length therefore follows the path: "Root&gt;Sub&gt;Doc"
    ''' gives three elements and "Root&gt;Sub" gives only two.
    ''' </summary>
    Public strSearchPath(2) As String
    ''' <summary>
    ''' These start as empty strings rather than Nothing, so string methods can be called on them
    ''' before anything assigns them.
    ''' </summary>
    Public strCheckoutby As String = ""
    Public strDateCond As String = ""

    Public dsPropertySearch As New DataSet

    ''' <summary>
    ''' The constructor sets this to "" again, so each new form starts with no query.
    ''' </summary>
    Public strSearchQuery As String = ""
    Public strSearchFolderQuery As String
    Public blnAdvSearch As Boolean
    Public strProfID As String
    Private strpropID As String
    Private strDataType As String
    Private cmbTemp As DevExpress.XtraEditors.Repository.RepositoryItem
    Private gvProfile1 As DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' Int16 holds only -32768 to 32767, and assigning a value outside that range raises an
    ''' OverflowException.
    ''' </summary>
    Private intSSno As Int16
    Private strContectSearch As String

    Private blnMostRecVer As Boolean
    Private blnDateSearch As Boolean
    Private blnSizeSearch As Boolean
    Private blnProfPropSearch As Boolean
    Public blnAllVersion As Boolean
    Public strOwnerID As String = ""

    Private blnImgShow As Boolean

    Private dtSearchTab As DataTable
    Private strSearchText As String = ""
    Private myClsGrid As clsGrid
    Private dsFlag As DataSet

    Public Sub New(ByVal SearchPath As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Split removes the '>' separators and keeps the segments in order, so "A>B" becomes {"A",
        ' "B"}. A path with no '>' gives a single element holding the whole string. A Nothing
        ' argument throws before any field is set.
        strSearchPath = SearchPath.ToString.Split(">"c)
        strSearchQuery = ""

    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. The managed container is released
        ' only then, never from the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is set, so the form's own handle and
        ' resources are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
