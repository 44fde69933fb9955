Imports Microsoft.Win32
Imports System.Net
Namespace DranoLia
Public Class frmLogin
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Declare Local Variables"
    ''' <summary>
    ''' Set by the Boolean constructor; when True the form hides itself on load and again on its
    ''' second activation, then clears the flag.
    ''' </summary>
    Public blnDontShow As Boolean
    ''' <summary>
    ''' Counts Activated events so the hidden mode can react to the second activation only.
    ''' </summary>
    Public intVisible As Int16 = 0
#End Region
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    Public Sub New(ByVal visible As Boolean)
        MyBase.New()
        ' Stored before InitializeComponent, so the flag is already in place when the Load and
        ' Activated handlers read it.
        Me.blnDontShow = visible

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "Code for Connect Button Click"
    ''' <summary>
    ''' Login runs these steps in order: input check, a refusal if the user is marked logged in on
    ''' another machine, password check, saving the user id, marking the login, and an admin lookup.
    ''' Any failing step shows a message and leaves the form open.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        Try
            Dim strPasswdEncry As String, strPasswd As String, strPasswdDecry As String
            If validation() Then
                Exit Sub
            End If
            strUserName = txtUserName.Text.Trim
            strPasswd = txtPasswd.Text.Trim
            ' User names are compared upper-cased, with single quotes doubled so a name like
            ' O'Neil stays inside the literal. A count above zero means a live user is flagged
            ' logged in on a computer other than this one.
            If objDB.cmdExecuteScalar("select count(*) from usermaster where upper(username)='" & Replace(strUserName.ToUpper, "'", "''") & "' and DelFlag='1' and login='1' and computername<>'" & System.Environment.MachineName & "'", False) > 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A118"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            strPasswdEncry = objDB.cmdExecuteScalar("Select PASSWARD from USERMASTER where upper(USERNAME)='" & Replace(strUserName.ToUpper, "'", "''") & "' and DelFlag='1'", False)

            ' The code treats "-1" from cmdExecuteScalar as no matching row. The user-group lookup
            ' further down relies on the same convention.
            If strPasswdEncry = "-1" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A4"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtUserName.Text = ""
                Exit Sub
            End If

            strPasswdDecry = Decrypt(strPasswdEncry, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER_1", 192)
            ' The stored value is decrypted and compared case-sensitively against the trimmed
            ' input, so "Abc" against "abc" is rejected.
            If StrComp(strPasswd, strPasswdDecry, CompareMethod.Binary) <> 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPasswd.Text = ""
                Exit Sub
            End If

            strUserId = objDB.cmdExecuteScalar("select USERID from USERMASTER where upper(USERNAME)='" & Replace(strUserName.ToUpper, "'", "''") & "' and DelFlag='1'", False)
            ' If this key does not exist, OpenSubKey returns Nothing and SetValue throws. The
            ' Catch block then logs the error, the dialog result is not set and the form stays
            ' open.
            Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                regKey.SetValue("UserID", strUserId.Trim)
                If cbxRemPass.CheckState = CheckState.Checked Then
                    regKey.SetValue("RemPass", "TRUE")
                Else
                    regKey.SetValue("RemPass", "FALSE")
                End If
            End Using
            ' Records the login flag, machine name, the first address the host resolves to, and
            ' the time. The machine-name check above reads these fields on later logins.
            objDB.cmdExecuteNonQuery("update UserMaster set Login='1', ComputerName='" & System.Environment.MachineName & "',IPAddress = '" & Dns.GetHostByName(System.Environment.MachineName).AddressList(0).ToString & "', LogInTime =CAST('NOW' AS TIMESTAMP) where USERID='" & strUserId & "'", Nothing, Nothing)
            ' Any row in group GR01 makes the user an admin. blnIsAdmin is only ever set to True
            ' here, never reset.
            If CStr(objDB.cmdExecuteScalar("select userid from usergroup where userid='" & strUserId & "' and groupid='GR01'", False)) <> "-1" Then
                blnIsAdmin = True
            End If
            strConnectMode = CStr(1)
            ' Setting DialogResult before Close tells a caller using ShowDialog that the login
            ' succeeded.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Code for Cancel button click"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Function Validation for input check"
    ''' <summary>
    ''' Returns True when input is missing, meaning the caller should stop. If an exception is
    ''' caught, the function falls through and returns the Boolean default, False.
    ''' </summary>
    Private Function validation() As Boolean
        Try
            If txtUserName.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A2"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True

            End If
            If txtPasswd.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region
#Region "Frmlogin Load Event"
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = strDVTitle & " - Login"
            ' In hidden mode the window handle is written to the registry as DVHandle so it can be
            ' read from there.
            If blnDontShow Then
                Me.Visible = False
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                    key.SetValue("DVHandle", Me.Handle)
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Frmlogin Activated Event"
    Private Sub frmLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            intVisible += 1
            If blnDontShow Then
                ' A window can still be shown after Load, so the form hides itself again on the
                ' second activation. Clearing blnDontShow lets later activations leave it visible.
                If intVisible = 2 Then
                    Me.Visible = False
                    blnDontShow = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "WndProc"
    Private Shared WM_QUERYENDSESSION As Integer = &H11

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                ' On an end-session query, blnExit is set and Dispose is queued with BeginInvoke,
                ' so it runs after this message is handled rather than inside WndProc.
                Case WM_QUERYENDSESSION
                    blnExit = True
                    Me.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
        MyBase.WndProc(m)   ' Pass the message on to the parent.
    End Sub
#End Region

End Class
End Namespace
