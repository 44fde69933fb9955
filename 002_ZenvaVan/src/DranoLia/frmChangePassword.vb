#Region "Namespace"
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
#End Region

Namespace DranoLia
Public Class frmChangePassword

#Region "Variable Declaration"
    ''' <summary>
    ''' User ID whose password is checked and updated. Only the second constructor sets it.
    ''' </summary>
    Private sUID As String
    ''' <summary>
    ''' Encrypted form of the new password, assigned after a successful change.
    ''' </summary>
    Friend strPassword As String
    ''' <summary>
    ''' New password as plain trimmed text, set on success so the caller can read it once the dialog
    ''' returns OK.
    ''' </summary>
    Friend StrUrPWD As String
#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The ID is stored before InitializeComponent so it is ready when the event handlers run.
    ''' </summary>
    Public Sub New(ByVal strUID As String)
        MyBase.New()
        Me.sUID = strUID
        InitializeComponent()
    End Sub
#End Region

#Region "Control Event"
    ''' <summary>
    ''' When the current-password box is shown, its entry must match the stored password. Then the
    ''' new password must be non-blank and equal its confirmation, both compared after trimming. On
    ''' success the encrypted password is saved and the dialog closes with OK.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            Dim strPewd As String
            Dim strCpewd As String
            If txtPass.Visible = True Then
                If txtPass.Text.Trim = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPass.Focus()
                    Exit Sub
                End If
                strCpewd = txtPass.Text.Trim
                ' Reads the stored password for this user where delflag is '1', with single quotes
                ' doubled so the ID stays inside the SQL literal.
                strPewd = CStr(objDB.cmdExecuteScalar("Select PASSWARD from USERMASTER where USERID='" & Replace(sUID, "'", "''") & "'and delflag='1'", False))
                strPewd = Decrypt(strPewd, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
            End If
            ' If txtPass is hidden, the And is False, so the current-password check is skipped.
            If StrComp(strCpewd, strPewd) <> 0 And txtPass.Visible = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPass.Focus()
                Exit Sub
            End If
            If txtNew.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNew.Focus()
                Exit Sub
            End If
            If txtNew.Text.Trim <> txtCon.Text.Trim Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A95"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNew.Focus()
            Else
                ' Uses the same parameters as the Decrypt call above, so the next check can
                ' decrypt the saved value.
                strPassword = Encrypt(Trim(txtNew.Text), "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                objDB.cmdExecuteNonQuery("Update USERMASTER set passward='" & Replace(strPassword, "'", "''") & "'where USERID='" & Replace(sUID, "'", "''") & "'", Nothing, Nothing)
                Dim regKey As RegistryKey
                ' Opens the current user's key as writable and sets RemPass to FALSE after the
                ' change.
                regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVPro", True)
                regKey.SetValue("RemPass", "FALSE")
                regKey.Close()
                strPewd = strPassword
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A96"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' In a modal dialog, setting DialogResult closes the form only after this handler
                ' returns, so StrUrPWD is still assigned in time.
                Me.DialogResult = DialogResult.OK
                Me.StrUrPWD = Trim(txtNew.Text)
            End If
        Catch ex As Exception
            ' Every failure is logged. Show_Error chooses between the full exception text and a
            ' generic message.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("The password could not be changed.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region


    Private Sub frmChangePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title combines the shared application title with this dialog's purpose.
        LoadApplicationIcon(Me)
        Me.Text = strDVTitle & " - Change Password"
    End Sub


  End Class
End Namespace
