' Collects the Firebird install folder and SYSDBA password, checks both, and saves them for later
' runs. The OK handler first requires that the folder contains bin\fbserver.exe. It then tests the
' password with FirebirdOpen, and again by opening DVPro.fdb through clsDBOperation. Only after
' both checks pass is the password encrypted and written, with the folder, to the registry. The
' caller reads the outcome from DialogResult. Use the constructor that takes a path, or strDBPath
' stays Nothing and the connection string has no database folder.
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft
Imports Microsoft.Win32
Namespace DranoLia
Public Class frmDBpwd
    Inherits System.Windows.Forms.Form
    Dim dbpwd As String
    ''' <summary>
    ''' Folder that holds DVPro.fdb; only the path constructor sets it.
    ''' </summary>
    Dim strDBPath As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal strPath As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        strDBPath = strPath
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim strenPWD As String
            If txtFirePath.Text.Trim = "" Then
                MessageBox.Show("Please specify the Firebird folder path", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            Else
                If Not System.IO.File.Exists(txtFirePath.Text.Trim & "\bin\fbserver.exe") Then
                    MessageBox.Show("Please specify the correct Firebird folder path", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
            End If
            ' Either password check failing stops the save, so the registry is never touched with
            ' an unverified password.
            If FirebirdOpen(txtFirePath.Text.Trim, txtpwd.Text.Trim) = False Then

                MessageBox.Show("Password is incorrect", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                dbpwd = txtpwd.Text.Trim
                ' With strServerName "localhost" and strDBPath "C:\Data", this gives
                ' "Server=localhost;Database=C:\Data\DVPro.fdb;User=SYSDBA;" followed by whatever
                ' PasswordPair returns.
                connectionString = "Server=" & strServerName & ";Database=" & strDBPath & "\DVPro.fdb;User=SYSDBA;" & PasswordPair(dbpwd)
                objDB = New clsDBOperation(connectionString)
                If CBool(objDB.blnDBpwd) Then
                    MessageBox.Show("Invalid Password.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If

                objDB.closeConnection()
                ' Closing alone can leave the test connection in the provider's pool; ClearPool
                ' discards it.
                FbConnection.ClearPool(objDB.fbcon)
                strenPWD = Encrypt(dbpwd, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)
                ' OpenSubKey returns Nothing when the key is absent, so SetValue then throws and
                ' the Catch below handles it. Values written before a failure stay written, and
                ' DialogResult is not set.
                Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("software\Melranex\DVPro", True)
                    regKey.SetValue("DBpwd", strenPWD)
                End Using
                Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                    ' A trailing backslash is stored so readers can append file names directly.
                    regKey.SetValue("FirebirdPath", txtFirePath.Text.Trim & "\")
                End Using
                Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("software\Melranex\DVPro", True)
                    regKey.SetValue("DBpwd", strenPWD)
                End Using
                ' Setting DialogResult closes a form shown with ShowDialog.
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            ' Failures are always logged; they are shown only when Show_Error is on.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Try
            Dim intHandle As Integer
            ' This local hides the field, so browsing never changes the database folder.
            Dim strDBPath As String
            intHandle = Me.Handle.ToInt32
            strDBPath = NormalBrowseFolder()
            If strDBPath <> "" Then
                txtFirePath.Text = strDBPath.Trim
            End If
            Application.DoEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub frmDBpwd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        Me.Text = strDVTitle & " - Firebird Password"
    End Sub
End Class
End Namespace
