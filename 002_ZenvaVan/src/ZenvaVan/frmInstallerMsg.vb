' Closes the installer message form when its OK button is clicked.
#Region "Namespace"
Imports System.Data.SqlClient
#End Region
Namespace ZenvaVan
Public Class frmInstallerMsg

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

End Class
End Namespace
