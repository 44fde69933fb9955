Imports Microsoft.Win32
Namespace ZenvaVan
Public Class frmChangePassword
    Private sUID As String

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the user id that scopes both the lookup and the update in cmdOk_Click; the
    ''' parameterless constructor leaves it Nothing.
    ''' </summary>
    Sub New(ByVal strUID As String)
        MyBase.New()
        sUID = strUID
        InitializeComponent()
        'End of Sub New()
    End Sub

    ''' <summary>
    ''' Receives the encrypted form of the new password once the change succeeds.
    ''' </summary>
    Friend strPassword As String
    ''' <summary>
    ''' Receives the trimmed plain-text new password so the caller can read it after the dialog
    ''' returns OK.
    ''' </summary>
    Friend StrUrPWD As String

    ''' <summary>
    ''' Validates the entered passwords and saves the new password.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim strExistPassword As String
        Dim strCheckPW As String
        Try
            ' The current-password check only runs while txtPass is shown; when it is hidden, only
            ' the new and confirm fields are validated.
            If Me.txtPass.Visible = True Then
                If Me.txtPass.Text.Trim = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A3"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.txtPass.Focus()
                    Exit Sub
                End If
                strCheckPW = Me.txtPass.Text.Trim

                ' Single quotes in the id are doubled so the value stays inside the SQL literal;
                ' only rows with delFlag '1' are matched.
                strExistPassword = CType(objDB.cmdExecuteScalar("Select PASSWARD from USERMASTER where USERID='" & Replace(sUID, "'", "''") & "'and delFlag='1'", False), String)
                strExistPassword = Decrypt(strExistPassword, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
            End If
            ' StrComp defaults to a binary, case-sensitive comparison, so "Abc" and "abc" count as
            ' different passwords.
            If StrComp(strCheckPW, strExistPassword) <> 0 And Me.txtPass.Visible = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A5"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPass.Focus()
                Exit Sub
            End If
            If txtNew.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A3"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNew.Focus()
                Exit Sub
            End If
            
            ' Both fields are trimmed before they are compared; on a mismatch the form stays open
            ' for another try.
            If txtNew.Text.Trim <> txtCon.Text.Trim Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A55"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNew.Focus()
            Else
                strPassword = Encrypt(Trim(txtNew.Text), "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)

                objDB.cmdExecuteNonQuery("Update USERMASTER set passward='" & strPassword & "'where USERID='" & Replace(sUID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                ' Try to save string data to a key in HKEY_LOCAL_MACHINE
                Try
                    ' The key is opened writable; if it does not exist, nothing is written.
                    Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                        If regKey IsNot Nothing Then regKey.SetValue("Zval", "FALSE")
                    End Using
                Catch regEx As Exception
                    WriteLog(regEx.ToString)
                End Try
                strExistPassword = strPassword
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A96"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                StrUrPWD = Trim(txtNew.Text)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' show_error chooses between the full exception text and a generic message.
            If show_error = True Then MsgBox(ex.ToString) Else DevExpress.XtraEditors.XtraMessageBox.Show("The password could not be changed.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'Description : use for cancel the changes in password.
        Try
            ' Setting DialogResult on a form shown with ShowDialog hides it and returns Cancel to
            ' the caller.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmChangePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        Me.Text = strDVTitleClient & " - " & "Change Password"
    End Sub
   
End Class
End Namespace
