' Dialog that asks for a server name, rejects a blank entry, then saves the trimmed name to
' strServerName and the registry before closing with OK.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain
Imports Microsoft.Win32
Namespace ZenvaVan
Public Class frmServerName
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' A blank or whitespace-only name shows a message and keeps the dialog open with
            ' nothing saved.
            If Not validation() Then Return

            strServerName = txtServerName.Text.Trim()

            ' CreateSubKey opens the key or creates it if absent; any exception here goes to the
            ' Catch, so DialogResult stays unset.
            Using rk As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
                rk.SetValue("Server", strServerName)
            End Using

            ' Setting DialogResult closes a modally shown form and tells the caller the name was
            ' stored.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub

    Private Function validation() As Boolean
        Try
            If txtServerName.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                Return True
            End If
        Catch
            ' Any exception counts as invalid input.
            Return False
        End Try
    End Function


    Private Sub frmServerName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
