Imports System.Data.SqlClient
Imports Microsoft.Win32

' Mode "P" of Sub main: changes the password of the SQL Server "sa" login when the instance was
' installed by the program, and keeps the new one (encrypted) in the registry value Adminpwd.
Public Class frmChangeSapwd
    Inherits Form

    Friend WithEvents txtPassword As New TextBox With {.UseSystemPasswordChar = True, .Location = New Point(130, 15), .Width = 180}
    Friend WithEvents txtConfirm As New TextBox With {.UseSystemPasswordChar = True, .Location = New Point(130, 45), .Width = 180}
    Friend WithEvents btnOk As New Button With {.Text = "OK", .Location = New Point(150, 85)}
    ''' <summary>
    ''' Cancel closes the form through its DialogResult. OK has none, so the form stays open until
    ''' btnOk_Click sets DialogResult after a successful change.
    ''' </summary>
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(235, 85)}

    Public Sub New()
        Text = "Change SA Password"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(330, 125)
        Controls.Add(New Label With {.Text = "New password:", .Location = New Point(12, 18), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Confirm password:", .Location = New Point(12, 48), .AutoSize = True})
        Controls.AddRange(New Control() {txtPassword, txtConfirm, btnOk, btnCancel})
        AcceptButton = btnOk : CancelButton = btnCancel
        LoadApplicationIcon(Me)
    End Sub

    ''' <summary>
    ''' An empty password or a mismatch stops here, before the server or the registry is touched.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        If txtPassword.Text = "" OrElse txtPassword.Text <> txtConfirm.Text Then
            MessageBox.Show("The passwords are empty or do not match.", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            ' If the registry key is missing, OpenSubKey returns Nothing and the GetValue call
            ' throws. The Catch below logs and reports that error.
            sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
            ' Integrated Security connects as the current Windows account, which must be allowed
            ' to change the sa password.
            Using conn As New SqlConnection("Data Source=" & sqlInstanceName & ";Integrated Security=True")
                conn.Open()
                ' sp_password is called with a NULL old password. Passing the new one as a
                ' parameter keeps it out of the command text.
                Using cmd As New SqlCommand("EXEC sp_password NULL, @newPwd, 'sa'", conn)
                    cmd.Parameters.AddWithValue("@newPwd", txtPassword.Text)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' The registry is updated only after the server accepted the new password, so the
            ' stored value follows the server. The Encrypt arguments must match those of whatever
            ' code decrypts Adminpwd.
            Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("Adminpwd", Encrypt(Trim(txtPassword.Text), _
                                                   "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192))
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ' On failure the dialog stays open, so the user can try again or cancel.
            WriteLogServer(ex.ToString)
            MessageBox.Show("The SA password could not be changed: " & ex.Message, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
