Namespace DranoLia
''' <summary>
''' Asks for the Windows account (user name and password) a scheduled backup task runs under
''' (frmBackupRestore, schedule full or incremental backup).
''' </summary>
Public Class frmUserInformation
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The controls are built by their field initializers, which run before the constructor body
    ''' places them.
    ''' </summary>
    Friend WithEvents txtUserName As New TextBox With {.Width = 170}
    Friend WithEvents txtPassword As New TextBox With {.Width = 170, .UseSystemPasswordChar = True}
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    ''' <summary>
    ''' Cancel carries DialogResult.Cancel itself and is also the form's CancelButton, so both a
    ''' click and Esc close with Cancel. OK has no DialogResult of its own and closes only through
    ''' cmdOK_Click.
    ''' </summary>
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        MyBase.New()
        Me.Text = "User Information"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' The client area is 300 by 115, and the labels, boxes and buttons below are placed at
        ' fixed points inside it.
        Me.ClientSize = New Size(300, 115)
        Me.Controls.Add(New Label With {.Text = "User name:", .Location = New Point(12, 15), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = "Password:", .Location = New Point(12, 45), .AutoSize = True})
        txtUserName.Location = New Point(110, 12)
        txtPassword.Location = New Point(110, 42)
        ' The user name is prefilled with the current Windows account name.
        txtUserName.Text = Environment.UserName
        cmdOK.Location = New Point(120, 80)
        cmdCancel.Location = New Point(205, 80)
        Me.Controls.AddRange(New Control() {txtUserName, txtPassword, cmdOK, cmdCancel})
        ' Enter also runs cmdOK_Click, so the empty-name check applies to Enter too.
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub

    Private Sub frmUserInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The task needs an account: an empty user name is not accepted.
        If txtUserName.Text.Trim = "" Then
            txtUserName.Focus()
            Exit Sub
        End If
        ' Setting DialogResult closes the modal dialog with OK. The password may be left empty,
        ' and both text boxes are Friend, so code in the same assembly can read the values.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace
