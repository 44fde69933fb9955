Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The False path runs from the finalizer, where other managed objects may already be
        ' finalized, so the component container is disposed only when Dispose is called
        ' explicitly.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths and even when components is Nothing, so the form's own
        ' handle and child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Fields declared with Dim are Private and belong to each form instance, so every new form
    ''' starts with empty state. Strings and object references start as Nothing, Booleans as False
    ''' and numbers as 0.
    ''' </summary>
    Dim TemplateID As String
    Dim blnclbxOtherRight As Boolean
    Dim blnShowLookUp As Boolean
    Dim strFormMode As String
    Dim strFolderTemplateID As String
    Dim strFolderID As String
    ''' <summary>
    ''' The DataSet and DataTable fields stay Nothing until code assigns them, so any use before
    ''' that point raises NullReferenceException.
    ''' </summary>
    Dim dsFolderTemplate As DataSet
    Dim blnFillTemplate As Boolean
    Dim intID As Integer
    Dim dsProp As DataSet
    Dim blnApplyAllFolder As Boolean
    Dim dtProperty As DataTable
    Dim blnhandle As Boolean
    ''' <summary>
    ''' Int16 only holds -32768 to 32767. Under Visual Basic's default overflow checking, arithmetic
    ''' past that range throws OverflowException rather than wrapping.
    ''' </summary>
    Dim inthandle As Int16
    Dim dslkp As DataSet
    Dim WithEvents rpilookupedit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    ''' <summary>
    ''' The two combo-box repository items are not WithEvents, so their events can only be handled
    ''' through AddHandler.
    ''' </summary>
    Dim rpiCmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim rpiCmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim dtProfile As DataTable
    Dim WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim dsFileright As DataSet
    Dim dtRight As DataTable
    Dim dsUser As DataSet
    Dim StrDelete As String
    Dim strtempuserid As String
    Dim blnclbxRight As Boolean
    Dim blnOwnerChange As Boolean
    Dim blnClickUser As Boolean
    Dim blnSecurity As Boolean
    Dim blnRight As Boolean
    Dim dsAvailProp As DataSet
    Dim dsAssgProp As DataSet
    Dim dsDefProp As DataSet
    Dim blnDP As Boolean
    Dim blnCCSet As Boolean
    Dim blnDC As Boolean
    Dim blnColoumnChoser As Boolean
    Dim strFileFolderID As String
    Dim ExitEvent As Boolean
    Dim Extn As String
End Class
End Namespace
