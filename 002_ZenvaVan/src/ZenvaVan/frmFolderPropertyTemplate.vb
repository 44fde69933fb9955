' Designer half of a DevExpress form that holds an image collection, a check-box editor item and
' several form-level data tables and datasets. The constructor builds the controls, and Dispose
' releases the designer's component container before the base form cleans up.
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports System.Data
Imports DevExpress.XtraTreeList
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents imgUser As DevExpress.Utils.ImageCollection

    Dim dtFolder As New DataTable
    Dim dsTemplate As New DataSet
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim dtProfile As New DataTable
    Dim dtRight As New DataTable

    ''' <summary>
    ''' Unlike the tables above, these two start as Nothing, so they must be assigned before use.
    ''' </summary>
    Dim CurSelection As OtherTemplate
    Dim dsFileright As DataSet

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on explicit disposal.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
 End Class
End Namespace
