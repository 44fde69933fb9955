' Handles the email alert edit button by opening the shared options form limited to email alerts,
' and declares a size-reporting delegate and an item-kind enum.
Imports System.IO
Imports Microsoft.Office.Interop
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Decalaration/Variable"
    Public Delegate Sub Display_Size(ByVal size As Long, ByVal fleCount As Long, ByVal fldCount As Long)
#End Region


#Region "Enum"
    Enum FileFolderType
        File
        Folder
        Cabinet
        None
    End Enum
#End Region


#Region "Event"
    Private Sub btnEditAlert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditAlert.Click
        Try
            ' An empty objMain.frmOpt means no options window is open; after the modal dialog
            ' closes, settings are reapplied and the shared reference cleared so the next click
            ' builds a new form.
            If objMain.frmOpt Is Nothing Then
                objMain.frmOpt = New frmOptions("General")
                objMain.frmOpt.ShowOnlyEmailAlerts()
                objMain.frmOpt.ShowDialog()

                SetEmailAlertSettings()
                blnEmailAlertSettingCheck = False
                objMain.frmOpt.Dispose()
                objMain.frmOpt = Nothing
            Else
                ' An already open options window is restored and activated instead of opening
                ' another.
                objMain.frmOpt.Activate()
                objMain.frmOpt.WindowState = FormWindowState.Normal
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
End Class
End Namespace
