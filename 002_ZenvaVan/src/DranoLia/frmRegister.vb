Imports Microsoft.Win32
Imports System.Management
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports System.ComponentModel

Namespace DranoLia
''' <summary>
''' Runs the product's license activation dialog, which collects the user's details and a
''' 25-character key, checks them, and sends them to an activation web service. The OK button works
''' in two stages: the first click swaps the welcome panel for the activation panel, and the second
''' validates the input. Validation runs in this order: key format (validKey), form fields
''' (checkValidate), then the key groups (ValidateKey). The service answers with a numeric status
''' header. On success the encrypted key, user name and install markers go into HKLM, and the
''' Closing handler then uses blnOK, blnRegIn and blnSilent to decide whether the application keeps
''' running or ends.
''' </summary>
Public Class frmRegister
    ''' <summary>
    ''' Set to True by a successful activation or by choosing the trial; frmRegister_Closing reads
    ''' it to decide whether to end the process.
    ''' </summary>
    Private blnOK As Boolean = False
    Private strFlag As String
    Dim dlg As WaitDialogForm
    Private strKey As String
    ''' <summary>
    ''' Holds the five key groups, indexes 0 to 4, filled in btnOk_Click before ValidateKey is
    ''' called.
    ''' </summary>
    Private strArrKey(4) As String
    ''' <summary>
    ''' Only the second constructor sets this. When True, a successful close records RegHandle and
    ''' shows the main window.
    ''' </summary>
    Private blnSilent As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal SlientMode As Boolean)
        blnSilent = SlientMode
        InitializeComponent()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim dlg As WaitDialogForm = Nothing
        Try
            ' Every later write goes to HKLM, so when UAC is on (EnableLUA = "1") a user without
            ' the Administrator role is stopped here, before any input is checked.
            If Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\system").GetValue("EnableLUA") IsNot Nothing Then
                If Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\system").GetValue("EnableLUA").ToString() = "1" Then
                    Dim ObjPrin As New System.Security.Principal.WindowsPrincipal(System.Security.Principal.WindowsIdentity.GetCurrent())
                    If Not ObjPrin.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
                        XtraMessageBox.Show(Message("A215"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If
            ' First stage: the welcome panel is still showing, so this click only reveals the
            ' activation controls and relabels the button.
            If grpWelcome.Visible = True Then
                GrpActivation.Visible = True
                btnPurchaseOnline.Visible = True
                btnSupport.Visible = True
                grpWelcome.Visible = False
                btnOk.Text = "&Activate"
                txtStrKey.Focus()
            Else
                ' Spaces are removed, so a key typed in five space-separated groups counts the
                ' same as one unbroken 25-character key.
                strKey = Replace(txtStrKey.Text, " ", "")
                If validKey() = False Then
                    XtraMessageBox.Show(Me, "Invalid License Key", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If checkValidate() = False Then
                    Exit Sub
                End If

                Dim intAR As Short
                ' Without dashes, the key is cut into 5-character slices at positions 1, 6, 11, 16
                ' and 21, giving five groups from a 25-character key.
                If InStr(strKey, "-") > 0 Then
                    strArrKey = strKey.Trim.Split("-")
                Else
                    intAR = 0
                    For intPos As Short = 1 To strKey.Trim.Length Step 5
                        strArrKey(intAR) = Mid(strKey, intPos, 5)
                        intAR = intAR + 1
                    Next
                End If

                ' The key groups are checked locally before anything is sent to the server.
                If ValidateKey(strArrKey(0), strArrKey(1), strArrKey(2), strArrKey(3), strArrKey(4)) = False Then
                    XtraMessageBox.Show(Me, "Invalid License Key", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtStrKey.Focus()
                    Exit Sub
                End If
                dlg = New WaitDialogForm("", "Activating Melranex..." & vbCrLf & "Please wait...", New System.Drawing.Size(250, 75), Me)
                ' Fields are joined with "**" in a fixed order, ending with the MAC address, and
                ' the whole string is escaped into a single query parameter.
                Dim str_activeStr As String = txtFName.Text & "**" & txtLname.Text & "**" & cmbCountry.Text & "**" & cmbOccuption.Text & "**" & txtEmail.Text & "**" & strKey & "**" & cmbHere.Text & "**" & txtHere.Text & "**" & GetMACAddress()
                Dim oHttpWebRequest As HttpWebRequest = HttpWebRequest.Create("https://www.vendor.example/activation/dvp/activation.php?active_str=" & System.Uri.EscapeDataString(str_activeStr))
                Dim oHttpWebResponse As HttpWebResponse = oHttpWebRequest.GetResponse() ' send the request

                ' The raw header block is split into lines, and the first line starting with
                ' "status" in any letter case gives the result code.
                Dim SplitHead As String() = Split(oHttpWebResponse.Headers.ToString, vbCrLf)
                Dim Status As String
                Dim i As Integer
                For i = 0 To SplitHead.Length - 1
                    If SplitHead(i) = "" Then
                    ElseIf StrComp(SplitHead(i).Substring(0, 6).ToLower, "status", CompareMethod.Text) = 0 Then
                        ' For a header line "Status: 1", index 8 is the character after "Status:
                        ' ", so Status becomes "1".
                        Status = SplitHead(i).Substring(8, 1)
                        Exit For
                    End If
                Next i
                dlg.Close()
                ' The string status is compared with numeric cases: 1 means activated, 2 means the
                ' key was rejected, and 3 means it was already activated. Any other value just
                ' leaves the dialog open.
                Select Case Status
                    Case 1
                        ' Only encrypted forms go into the registry (DVPKEY, DVPUSER), while the
                        ' plain key and name are kept in the in-memory globals for the running
                        ' session.
                        strEncryptedKey = Encrypt(strKey, "<PASS_PHRASE>", "<SALT_VALUE>", _
                                "MD5", 9, "<INIT_VECTOR>", 192)

                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVPKEY", strEncryptedKey)
                        StrCompanyName = Encrypt(txtFName.Text & " " & txtLname.Text, _
                    "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, _
                    "<INIT_VECTOR>", 192)

                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVPUSER", StrCompanyName)
                        ' When the dialog was opened from inside the running application, the OCR
                        ' activation menu is enabled at once.
                        If blnRegIn Then
                            objMain.mnuActivateMelranexOCR.Enabled = True
                        End If
                        strDecryptedKey = strKey
                        StrCompanyName = txtFName.Text & " " & txtLname.Text


                        strFlag = Encrypt(Format(Today, "MM/dd/yyyy"), _
                            "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, _
                            "<INIT_VECTOR>", 192)
                        ' CreateSubKey opens the key or creates it if missing. The current date is
                        ' stored in MM/dd/yyyy form.
                        Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", strFlag)

                        strFlag = Encrypt("FALSE", _
                            "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, _
                            "<INIT_VECTOR>", 192)
                        Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", strFlag)


                        ' Setting blnOK before Close makes the Closing handler keep the
                        ' application alive instead of ending it.
                        blnOK = True
                        blnRegister = True
                        XtraMessageBox.Show(Me, "Congratulations! You have successfully activated and registered this product.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                    Case 2
                        XtraMessageBox.Show(Me, "Sorry! We could not activate this key. For further assistance, please contact us" & vbCrLf & "by opening a support ticket from the support section of our website.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtStrKey.Focus()
                    Case 3
                        XtraMessageBox.Show(Me, "Our records indicate that this copy has already been activated before." & vbCrLf & "For further assistance, please contact us by opening a support ticket" & vbCrLf & "from the support section of our website.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtStrKey.Focus()

                End Select
            End If
        Catch ex As Exception
            ' dlg is still Nothing if the failure came before the wait dialog was created. Any
            ' exception, including registry errors, ends in the same "server cannot be reached"
            ' message.
            If dlg IsNot Nothing Then
                dlg.Close()
            End If
            XtraMessageBox.Show(Me, "Activation server cannot be reached. Please check the internet connection and try again", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a non-empty key that is either split by dashes into exactly five parts
    ''' or has exactly 25 characters. For example, "AAAAA-BBBBB" gives two parts and fails.
    ''' </summary>
    Public Function validKey() As Boolean
        Try
            If strKey.Trim = "" Then
                txtStrKey.Focus()
                Return False
            End If
            If InStr(strKey.Trim.ToString(), "-", CompareMethod.Text) > 0 Then
                If strKey.Trim.Split("-").Length = 5 Then

                Else
                    Return False
                End If
            Else
                If strKey.Trim.Length < 25 OrElse strKey.Trim.Length > 25 Then
                    txtStrKey.Focus()
                    Return False
                Else

                End If
            End If


            Return True
        Catch ex As Exception
            ' On an exception the error is logged and the function returns its default value,
            ' False.
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Function
    ''' <summary>
    ''' Fields are checked in this order, and the first empty one gets focus and a message. The
    ''' email must also match the pattern.
    ''' </summary>
    Private Function checkValidate() As Boolean
        Try

            If txtFName.Text.Trim = "" Then
                txtFName.Focus()
                XtraMessageBox.Show(Me, "Please enter first name", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If txtLname.Text.Trim = "" Then
                txtLname.Focus()
                XtraMessageBox.Show(Me, "Please enter last name", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If cmbCountry.Text.Trim = "" Then
                cmbCountry.Focus()
                XtraMessageBox.Show(Me, "Please select a country", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If cmbOccuption.Text.Trim = "" Then
                cmbOccuption.Focus()
                XtraMessageBox.Show(Me, "Please select profession", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If cmbHere.Text.Trim = "" Then
                cmbHere.Focus()
                XtraMessageBox.Show(Me, "Please enter where did you hear about us", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If txtHere.Text.Trim = "" Then
                txtHere.Focus()
                XtraMessageBox.Show(Me, "Please enter specific information", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If txtEmail.Text.Trim = "" Then
                txtEmail.Focus()
                XtraMessageBox.Show(Me, "Please enter email", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Trim(txtEmail.Text) <> "" Then

                Dim r As Match = Regex.Match(txtEmail.Text, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
                If r.Success = False Then

                    XtraMessageBox.Show(Me, "Invalid email address", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtEmail.Focus()
                    ' Selects the whole email text so the user can retype it at once.
                    SendKeys.Send("{home}+{end}")
                    Return False

                End If
            End If
            Return True
        Catch ex As Exception
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Trial mode sets blnOK without activating, so closing continues into the application.
    ''' </summary>
    Private Sub btnTrail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrail.Click
        blnOK = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' If the dialog was not opened from inside the application and nothing succeeded, the main
    ''' form, printer driver and tray icon are torn down, then End stops the process.
    ''' </summary>
    Private Sub frmRegister_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If blnRegIn = False Then
            If blnOK = False Then
                Try
                    ' The teardown runs only while blnRegistration is True, and any failure in it
                    ' is ignored so that End still runs.
                    If blnRegistration = True Then
                        objMain.dvNotify.Icon = Nothing
                        cdi.RestoreDefaultPrinter()
                        cdi.DriverEnd()
                        cdi = Nothing
                        objMain.Dispose()
                    End If
                Catch ex As Exception
                End Try
                End
            Else
                ' Silent mode records RegHandle as "Nothing", clears blnRegistration and brings
                ' the main window forward.
                If blnSilent Then
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("RegHandle", "Nothing")
                    blnRegistration = False
                    objMain.Visible = True
                    objMain.setFocus()
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            ' blnRegIn is cleared before Close is called again, so any later close goes through
            ' the outer branch.
            blnRegIn = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Ends the process only when the dialog was not opened from inside the application and no
    ''' activation or trial was chosen. Otherwise the click does nothing.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If blnRegIn = False Then
            If blnOK = False Then
                End
            End If
        End If
    End Sub

    Private Sub btnPurchaseOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchaseOnline.Click
        Try
            ' Opens the page in the default browser. Any failure to launch is reported as a
            ' connection problem.
            Process.Start("http://www.vendor.example/redir/dvp/get_activ_key.php")
        Catch ex As Exception
            XtraMessageBox.Show(Me, "Activation server cannot be reached .Please check the internet connection and try again", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub

    Private Sub btnSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupport.Click
        Try
            Process.Start("http://www.vendor.example/redir/dvp/support.html")
        Catch ex As Exception
            XtraMessageBox.Show(Me, "Activation server cannot be reached .Please check the internet connection and try again", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub

    Private Sub lnkAgree_OpenLink(ByVal sender As Object, ByVal e As OpenLinkEventArgs) Handles lnkAgree.OpenLink
        Try
            ' The license text beside the executable is opened with its associated program, and a
            ' message is shown if the file is absent.
            If File.Exists(Application.StartupPath & "\license.txt") Then
                Process.Start(Application.StartupPath & "\license.txt")
                Exit Sub
            End If
            XtraMessageBox.Show(Me, "File not found", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The caption comes from the shared title string that the message boxes also use.
            Me.Text = strDVTitle
        Catch ex As Exception
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

End Class
End Namespace
