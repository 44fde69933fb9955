' Designer part of the task form: it disposes the designer component container along with the
' form, and declares the event-bound editors for forwarding, completion and notes, plus form-level
' state fields.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports OpenVault


Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is False when called from a finalizer, and managed objects must not
        ' be touched then; components stays Nothing if the designer created no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form still frees its handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents chkForwardTo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMarkDone As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtForwardedNote As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmbForwardUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnAddnotes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pictNotesExpand As DevExpress.XtraEditors.PictureEdit

#Region " Global Variables "
    Dim strTaskType As String
    Dim blnNewTask As Boolean
    Dim strTaskId As String
    Dim strUserOROwnerName As String
    Dim blnFormLoad As Boolean
    Dim chStatus As Char
    Dim fromTaskReminder As Boolean
    Dim blnDueDateChanged As Boolean
    Dim blnReminderChanged As Boolean
    Dim dr As System.Data.DataRow
    Dim i As Integer
    Dim iconCounter As Integer

#End Region

End Class
End Namespace
