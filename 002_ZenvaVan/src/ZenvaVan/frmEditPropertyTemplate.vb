' Designer-side part of a DevExpress XtraForm that releases the designer's component container
' when the form is disposed and declares the form's buttons, check boxes and grid repository
' editors, alongside private data sets, ID strings and Boolean flags held as form-level state.
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True), not during
        ' finalization, and the Nothing check skips a form with no designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, after the component list.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit

    Dim dsTemplate As DataSet
    Dim blnfrmEditMode As Boolean
    Dim strTemplateID As String
    Dim strTemplateType As String
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Unlike the check edits, these combo repository items lack WithEvents, so Handles clauses
    ''' cannot attach to their events.
    ''' </summary>
    Dim rpiCmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim rpiCmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents rpiChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim blnClickUser As Boolean
    Dim strOwnID As String
    Dim blnclbxRight As Boolean
    Dim dsFileright As DataSet
    Dim blnclbxOtherRight As Boolean
    Dim blnOwnerChange As Boolean
    Dim blnAlertSettingCheck As Boolean
    Dim blnSecurity As Boolean
End Class
End Namespace
