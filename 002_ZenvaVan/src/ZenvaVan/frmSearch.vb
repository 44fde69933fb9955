' Holds the state of a search dialog built on a DevExpress form: WithEvents panels, combo boxes,
' check boxes, radio groups and buttons, plus string, Boolean and DataSet fields that carry query
' text and search options. The constructor splits a '>'-separated search path into strSearchPath,
' stores the edit and refine flags, and then calls AppyZenvaVan4. Dispose releases the components
' container and then defers to the base form.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Microsoft.Office.Interop
Imports OpenVault
Imports DVProIPC.IPCProtocol
Imports GalbeRio

Namespace ZenvaVan
    Partial Public Class frmSearch
        Inherits DevExpress.XtraEditors.XtraForm
        ''' <summary>
        ''' Both DataSets are created with the form, so code that reads them never finds Nothing
        ''' even before anything has filled them.
        ''' </summary>
        Dim dsProfProp As New DataSet()
        Dim dsSearch As New DataSet()
        Friend WithEvents pnlAdvSearch As DevExpress.XtraEditors.PanelControl
        Public strFlagName As String
        Friend WithEvents cmdGlobalClose As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents pnlProfDetails As DevExpress.XtraEditors.PanelControl
        Friend blnFreeSearch As Boolean
        Friend WithEvents lkpPropval As DevExpress.XtraEditors.LookUpEdit
        Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
        Friend WithEvents MruEditPropVal As DevExpress.XtraEditors.MRUEdit
        Friend WithEvents cmbCriteria As DevExpress.XtraEditors.ComboBoxEdit
        Friend WithEvents chkProfileSearch As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
        Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
        Friend WithEvents cmbsearchfor As DevExpress.XtraEditors.ComboBoxEdit
        Friend WithEvents txtFreeTextSearch As DevExpress.XtraEditors.MRUEdit
        Friend WithEvents chkTextField As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkContent As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents btnFreeTextSearch As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents HlnkAdvSearch As DevExpress.XtraEditors.HyperLinkEdit
        Friend WithEvents pnlFreeTextSearch As DevExpress.XtraEditors.PanelControl
        Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
        Friend WithEvents btnAdvSave As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents btnSimSave As DevExpress.XtraEditors.SimpleButton
        ''' <summary>
        ''' Unlike the other WithEvents controls, this button is created by its own initializer,
        ''' which runs before the constructor body, so the field is already set before
        ''' InitializeComponent is called.
        ''' </summary>
        Friend WithEvents btnSelect1 As New DevExpress.XtraEditors.SimpleButton

        Private components As System.ComponentModel.IContainer

        Friend WithEvents grpSearchOpt As DevExpress.XtraEditors.GroupControl
        Friend WithEvents grpSearchText As DevExpress.XtraEditors.GroupControl
        Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
        Friend WithEvents lblLine As DevExpress.XtraEditors.LabelControl
        Friend WithEvents cbkFileName As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents cbkDescription As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents cbkInsideFile As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents cbkversionnote As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents rdoVersion As DevExpress.XtraEditors.RadioGroup
        Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
        Friend WithEvents lblLookin As DevExpress.XtraEditors.LabelControl
        Friend WithEvents lblOwner As DevExpress.XtraEditors.LabelControl
        Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
        Friend WithEvents btnEdit As DevExpress.XtraEditors.ButtonEdit
        Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
        Friend blnedit As Boolean
        Friend blnrefine As Boolean
        ''' <summary>
        ''' This three-slot array is only a starting value; the constructor replaces it with the
        ''' result of Split, whose length is the number of '&gt;' separators plus one.
        ''' </summary>
        Public strSearchPath() As String = New String(2) {}
        Public strCheckoutby As String = ""
        Public strDateCond As String = ""
        ''' <summary>
        ''' This DataSet is created at declaration and is public, so outside code can read or fill
        ''' it without checking for Nothing.
        ''' </summary>
        Public dsPropertySearch As DataSet = New DataSet()
        Private strSearchTextForVN As String

        Public strSearchQuery As String = ""
        Public strSearchFolderQuery As String
        Public blnSaveSearch As Boolean
        Public strProfID As String
        Private strpropID As String
        Private strDataType As String
        Private strfilequeryformat As String = ""
        Private strfldrqueryformat As String = ""
        Dim cmbTemp As DevExpress.XtraEditors.Repository.RepositoryItem
        Dim gvProfile1 As DevExpress.XtraGrid.Views.Grid.GridView
        ''' <summary>
        ''' Int16 limits this value to the range -32768 to 32767.
        ''' </summary>
        Private intSSno As Int16
        Private strContectSearch As String
        Dim blnMostRecVer As Boolean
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
        Private blnLinqProfile As Boolean = False

        ''' <summary>
        ''' SearchPath must not be Nothing, since calling ToString on it would throw a
        ''' NullReferenceException before any field is set.
        ''' </summary>
        Public Sub New(ByVal SearchPath As String, ByVal blnedit As Boolean, ByVal blnrefine As Boolean)
            InitializeComponent()
            ' For example, "Root>Projects>Specs" becomes {"Root", "Projects", "Specs"}, while a
            ' path with no '>' gives a one-element array holding the whole string.
            Me.strSearchPath = SearchPath.ToString().Split(">"c)
            strSearchQuery = ""
            ' The parameters share their names with the fields, so the Me qualifier is what sends
            ' each value to the field rather than assigning the parameter to itself.
            Me.blnedit = blnedit
            Me.blnrefine = blnrefine
            ' This call comes last, after the controls are initialized and the path and both flags
            ' are stored.
            AppyZenvaVan4()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The container is disposed only on an explicit Dispose call and only when it was
            ' created, because disposing is False when this runs from finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' The base call runs in every case, so the form's own resources are released whether
            ' or not the container existed.
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
