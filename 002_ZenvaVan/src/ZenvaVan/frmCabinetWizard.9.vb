Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DirectoryService = System.DirectoryServices
Imports System.Data.SqlClient

Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declarations"

#End Region

#Region "Methods"

    ''' <summary>
    ''' blnwf is stored before AppyZenvaVan4 runs, so anything that call reads from the field sees
    ''' the value passed in, not the default False.
    ''' </summary>
    Public Sub New(ByVal blnwf As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.blnwf = blnwf
        ' InitializeComponent has already run at this point, so the designer controls exist when
        ' this call runs.
        AppyZenvaVan4()
    End Sub

#End Region

End Class
End Namespace
