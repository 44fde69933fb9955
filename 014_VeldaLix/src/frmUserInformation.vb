' Asks for the Windows account a scheduled backup task runs under (FrmAdvSetting.10 reads
' txtUserName and txtPassword after OK).
Public Class frmUserInformation
    Inherits Form

    Friend WithEvents txtUserName As New TextBox With {.Location = New Point(110, 40), .Width = 200}
    Friend WithEvents txtPassword As New TextBox With {.UseSystemPasswordChar = True, .Location = New Point(110, 70), .Width = 200}
    ''' <summary>
    ''' OK has no DialogResult of its own, so btnOk_Click can refuse an empty user name before the
    ''' dialog closes.
    ''' </summary>
    Friend WithEvents btnOk As New Button With {.Text = "OK", .Location = New Point(150, 105)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(235, 105)}

    Public Sub New()
        Text = "User Information"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(330, 145)
        Controls.Add(New Label With {.Text = "The scheduled backup runs under this Windows account.", .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = "User name:", .Location = New Point(12, 43), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Password:", .Location = New Point(12, 73), .AutoSize = True})
        Controls.AddRange(New Control() {txtUserName, txtPassword, btnOk, btnCancel})
        AcceptButton = btnOk : CancelButton = btnCancel
        ' For example, domain "CORP" and user "backup" give "CORP\backup".
        txtUserName.Text = Environment.UserDomainName & "\" & Environment.UserName
        LoadApplicationIcon(Me)
    End Sub

    ''' <summary>
    ''' Only the user name is required, and a name of spaces alone is refused. An empty password is
    ''' accepted.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        If txtUserName.Text.Trim = "" Then
            MessageBox.Show("Enter a user name.", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
