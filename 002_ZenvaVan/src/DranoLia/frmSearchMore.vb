Imports System
Imports System.Management
Imports System.Data.OleDb
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
