Imports System.Windows.Forms
Imports Microsoft.Win32
Imports DevExpress.XtraEditors

Namespace DranoLia
Public Class frmServerName

#Region "Button Clicks"

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Try
            If Not validation() Then Exit Sub

            ' Set before the registry write, so it keeps the new name even if saving fails.
            strServerName = txtServerName.Text.Trim ' Retaining server name in variable
            ' The key is created when missing; if it is not writable the exception is logged and
            ' DialogResult stays unset, so the dialog remains open.
            Using reg As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")                                 ' Open subkey
                reg.SetValue("Server", strServerName)                                           ' save server name on registry
            End Using

            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Functions"

    Private Function validation() As Boolean
        Try
            ' Whitespace-only input counts as empty.
            If txtServerName.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A1"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information) ' messagebox displays error
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    Private Sub frmServerName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
