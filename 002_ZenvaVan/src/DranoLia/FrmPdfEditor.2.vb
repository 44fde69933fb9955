' Declares the instance flags and counters of this partial frmPdfEditor form, all starting False
' or zero except blnFrstSrch, and a constructor that builds the base XtraForm before creating the
' designer controls.
Imports System.ComponentModel
Imports System.Security
Imports System.Security.Permissions
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting
Imports FirebirdSql.Data.FirebirdClient
Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Dim blnPswdProt As Boolean = False

    Dim dragging As Boolean = False

    Dim blnFrstSrch As Boolean = True

    ''' <summary>
    ''' These four flags are Public, so code outside the class can read or change them; fields
    ''' declared with Dim stay private to the form.
    ''' </summary>
    Public blnfrmfind As Boolean = False

    Public blnfrmReorder As Boolean = False

    Public blnfrmFlProp As Boolean = False

    Public blnfrmGoto As Boolean = False
    Dim blnNavigation As Boolean = False

    ''' <summary>
    ''' Both counters start at zero for each new form instance.
    ''' </summary>
    Dim cntStickyNotes As Integer = 0
    Dim cntstamps As Integer = 0

    Dim blnCamera As Boolean = False

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class
End Namespace
