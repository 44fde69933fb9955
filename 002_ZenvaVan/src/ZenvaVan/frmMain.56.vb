#Region "Imports"
Imports DVProIPC
Imports GalbeRio.ModMain
Imports GalbeRio.ModStrings
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.ButtonPanel
Imports System.Drawing.Imaging
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports System.Deployment.Internal.CodeSigning
Imports DevExpress.XtraGrid.Views.Base
Imports GalbeRio.ModDVRecord
#End Region

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Declarations"


#End Region

End Class

End Namespace
