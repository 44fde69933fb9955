' Gives the main form a date-edit repository item whose events its methods can handle with Handles
' clauses.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports Microsoft.Office.Interop.Outlook
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Being WithEvents, handlers bound by Handles are attached whenever a new editor is assigned
    ''' here.
    ''' </summary>
    Private WithEvents dte As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
End Class
End Namespace
