#Region "Imports"

Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.IO
Imports DevExpress.XtraGrid
Imports OpenDialog
Imports System.ServiceProcess
Imports System.Management
Imports System.DirectoryServices
Imports InstallInfo
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports SDK8.Collection
Imports SDK8.XML
Imports SDK8
Imports DevExpress.XtraTreeList.Nodes
Imports GdPicture
Imports MelraNexIPC
Imports MCDBXLib
Imports GalbeRio
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraTreeList
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.Office.Interop
Imports OpenVault

#End Region

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits XtraForm


End Class
End Namespace
