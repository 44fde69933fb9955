Imports System.Drawing.Imaging
Imports DVPIEnums
Imports System.Threading
Imports DevExpress.XtraBars
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DocsVaultCommon.objCommonVariables
Imports DocsVaultCommon
Imports DocsVaultCommon.CommonDBFunctions
Imports System.IO.Directory
Imports dvPro.dvObjects
Imports System.Data.SqlClient
Imports dvPro.ConnectionBroker.Manager

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
