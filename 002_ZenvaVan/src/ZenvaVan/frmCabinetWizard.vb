' Declares fields for a DevExpress form: boolean flags, two check-edit repository items, several
' check boxes and panels, and the component container. Its Dispose override frees that container
' only on explicit disposal and then always passes the call to the base form.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraTab
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Designer"
    Dim blnwf As Boolean
    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can hook these items' events; they stay Nothing
    ''' until assigned.
    ''' </summary>
    Dim WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    Dim blnClickUser As Boolean
    Dim blnclbxOtherRight As Boolean
    Dim blnclbxRight As Boolean
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrintE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverwriteE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotesE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlAudit As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAlertsEvents As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlsectionNote As DevExpress.XtraEditors.PanelControl
    Dim blnDC, blnDP As Boolean


#End Region
#Region "Property Control Definition"


#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed components are left
        ' alone; components is Nothing if nothing was added to it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path so the base form still releases its handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
End Namespace
