Imports System.IO
Imports Microsoft.Win32
Imports System.Management
Imports OpenVault
Imports GalbeRio.ModMain
Imports System.DirectoryServices.AccountManagement
Imports System.ServiceProcess
Imports System.Text.RegularExpressions
Imports DBOperation
Imports System.Net
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
''' <summary>
''' Form that takes licence, contact and product-key details, checks them locally, and sends them to
''' the activation web service. On a success status it stores encrypted values in the registry,
''' updates the settings table and closes with OK. The mode given to the constructor ("S", "A" or
''' "OA") decides which fields are checked and which activation path runs.
''' </summary>
Public Class frmActivation
    Dim blnAddUser As Boolean
    Dim strFlag As String = String.Empty
    ''' <summary>
    ''' Set once by the constructor and read only by CmdActivate_Click to choose the checks and the
    ''' activation routine.
    ''' </summary>
    Dim strMode As String
#Region "Declares"
    ''' <summary>
    ''' Holds the decrypted stored primary key, filled by the OCR path just before it is added to
    ''' the request.
    ''' </summary>
    Dim strSerKey As String
    ''' <summary>
    ''' Holds the key text with every space removed. ActivateKey4 sets it before calling validKey,
    ''' which reads it and would throw on Trim if it were still Nothing.
    ''' </summary>
    Dim strInputKey As String
#End Region

    ''' <summary>
    ''' Takes the mode code that CmdActivate_Click switches on; a value other than S, A or OA makes
    ''' the Activate button do nothing.
    ''' </summary>
    Public Sub New(ByVal strModeTemp As String)
        MyBase.New()
        strMode = strModeTemp

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Runs the mode's field checks in order and stops at the first failure, showing a message and
    ''' usually focusing the offending field. It then hands off to the activation routine. Any
    ''' exception is logged and shown in detail only when show_error is set.
    ''' </summary>
    Private Sub CmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdActivate.Click
        Try
            Select Case strMode
                Case "S"
                    ' ValidateField has already moved focus to the first empty field, so only the
                    ' message is shown here.
                    If ValidateField() = False Then
                        XtraMessageBox.Show(Me, Message("LC6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    ElseIf Checkstring(txtLicenceto.Text.Trim, "&\/:*?<>|") = True Then
                        XtraMessageBox.Show(Me, Message("LC10") & vbCrLf & "&\/:*?<>|", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtLicenceto.Focus()
                        Return
                    ElseIf Not Trim(txtEmail.Text) = "" Then
                        If Not System.Text.RegularExpressions.Regex.Match(txtEmail.Text, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$").Success Then
                            XtraMessageBox.Show(Me, Message("LC7"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtEmail.Focus()
                            Return
                        End If
                    End If
                    ActivateKey4("S")
                Case "A"
                    ' Mode "A" needs only first and last names, checked in that order.
                    If txtFirst.Text.Trim = "" Then
                        XtraMessageBox.Show(Me, Message("LC6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFirst.Focus()
                        Return
                    ElseIf txtLast.Text.Trim = "" Then
                        XtraMessageBox.Show(Me, Message("LC6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtLast.Focus()
                        Return
                    Else
                        ActivateKey("A")
                    End If
                Case "OA"
                    ' Mode "OA" needs the same two names before the key is sent on the OCR path.
                    If txtFirst.Text.Trim = "" Then
                        XtraMessageBox.Show(Me, Message("LC6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFirst.Focus()
                        Return
                    ElseIf txtLast.Text.Trim = "" Then
                        XtraMessageBox.Show(Me, Message("LC6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtLast.Focus()
                        Return
                    Else
                        ActivateKey4("OA")
                    End If
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the shape of strInputKey, not its content. With a hyphen it must split into
    ''' exactly five parts; otherwise with a tilde likewise; otherwise it must be exactly 25
    ''' characters. For example "AAAAA-BBBBB-CCCCC-DDDDD-EEEEE" gives 5 parts and passes, while
    ''' "AB-CD" gives 2 and fails. On an exception it logs and falls out of the Try, returning the
    ''' Boolean default False.
    ''' </summary>
    Function validKey() As Boolean

        Try
            If strInputKey.Trim = "" Then
                txtkey.Focus()
                Return False
            End If
            ' Hyphen wins: a key containing both separators is judged by its hyphen split only,
            ' and ActivateKey4 splits it the same way.
            If InStr(strInputKey.Trim().ToString(), "-", CompareMethod.Text) > 0 Then
                If strInputKey.Trim.Split("-").Length > 5 Then

                    Return False
                End If
                If strInputKey.Trim.Split("-").Length < 5 Then
                    Return False

                End If
                Return True

            ElseIf InStr(strInputKey.Trim().ToString(), "~", CompareMethod.Text) > 0 Then
                If strInputKey.Trim.Split("~").Length > 5 Then

                    Return False
                End If
                If strInputKey.Trim.Split("~").Length < 5 Then
                    Return False

                End If

                Return True
            Else
                ' With no separator the key must be 25 characters, which ActivateKey4 then cuts
                ' into five groups of five.
                If strInputKey.Trim.Length < 25 Or strInputKey.Trim.Length > 25 Then
                    txtkey.Focus()
                    Return False
                End If

            End If
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Checks licensee, country, business type and email in that order. It focuses the first blank
    ''' one and returns False, and the caller shows the message. An exception is logged and yields
    ''' the default False.
    ''' </summary>
    Public Function ValidateField() As Boolean
        Try
            If txtLicenceto.Text.Trim = "" Then
                txtLicenceto.Focus()
                Return False
            ElseIf cmbCountry.Text.Trim = "" Then
                cmbCountry.Focus()
                Return False
            ElseIf cmbBussiType.Text.Trim = "" Then
                cmbBussiType.Focus()
                Return False
            ElseIf txtEmail.Text.Trim = "" Then
                txtEmail.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Normalises the key and splits it into five groups. The "OA" path re-checks it with
    ''' ValidateKeyDranoLiaOCR, and the "S" path with ValidateKeyDranoLia. Each path joins fields
    ''' with "**" into active_str, sends it as a GET query, and reads a one-character status from
    ''' the response headers. Status 1 stores encrypted values and closes the form; 2 or 3 shows a
    ''' message and keeps it open. Network, registry or index errors reach the outer Catch, which
    ''' shows LC4.
    ''' </summary>
    Function ActivateKey4(ByVal StrOption As String)
        Dim httpReq As HttpWebRequest
        ' Indices 0 to 4 give five slots. A Split replaces this array outright, while the
        ' no-separator case fills the slots in the loop below.
        Dim strSerialKeys(4) As String
        Dim strExpiredDate As String
        Dim userFirstName As String
        Dim wsStatus As String
        Dim i As Integer

        Dim ValueSPosition As Short

        Dim strEncryptedReg As String
        Dim strValueKey As String
        Dim strKeyCount As String
        Dim strKeyNo As String

        Dim Num As Short
        Dim j As Short
        Dim strKey As String
        Dim strWsRequest As String

        Try
            ' Removes every space, so "AAAAA BBBBB CCCCC DDDDD EEEEE" is treated as a 25-character
            ' key.
            strInputKey = Replace(txtkey.Text, " ", "")

            If validKey() = False Then
                XtraMessageBox.Show(Me, Message("LC5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            If InStr(strInputKey, "-") > 0 Then
                strSerialKeys = strInputKey.Trim.Split("-")
            ElseIf InStr(strInputKey, "~") > 0 Then
                strSerialKeys = strInputKey.Trim.Split("~")
            Else
                Num = 0
                ' Mid is 1-based, so j takes the values 1, 6, 11, 16 and 21 while Num goes 0 to 4.
                ' For example "ABCDEFGHIJ…" yields "ABCDE", then "FGHIJ", and so on.
                For j = 1 To strInputKey.Trim.Length Step 5
                    strSerialKeys(Num) = Mid(strInputKey, j, 5)
                    Num = Num + 1
                Next
            End If

            If StrOption = "OA" Then

                If Not ValidateKeyDranoLiaOCR(strSerialKeys(0), strSerialKeys(1), strSerialKeys(2), strSerialKeys(3), strSerialKeys(4)) Then
                    XtraMessageBox.Show(Me, Message("LC5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtkey.Focus()
                    Exit Function
                End If


                Select Case "OCR"

                    Case "OCR"
                        ' Reads DVPKEY, the value the "S" path writes encrypted with CpuId, and
                        ' decrypts it with the same CpuId. If the subkey is absent, OpenSubKey
                        ' returns Nothing and GetValue throws into the outer Catch.
                        strEncryptedKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
                        strSerKey = Decrypt(strEncryptedKey, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)

                        userFirstName = txtFirst.Text.Trim & " " & txtLast.Text.Trim

                        strKey = strSerialKeys(0).Trim & strSerialKeys(1).Trim & strSerialKeys(2).Trim & strSerialKeys(3).Trim & strSerialKeys(4).Trim
                        ' Carries a leading blank, the full name, four blank fields, the
                        ' 25-character key without separators, the decrypted primary key, the MAC
                        ' address and the PO suffix, all joined by "**".
                        strWsRequest = " " & "**" & userFirstName & "** ** ** ** **" & strKey & "**" & strSerKey & "**" & GetMACAddress() & "**PO"
                        httpReq = WebRequest.Create("http://activation.example/redir/ProductActivation.php?active_str=" & strWsRequest)
                        Dim httpResp As HttpWebResponse = httpReq.GetResponse()
                        ' Headers are split into lines, and the first non-blank one starting with
                        ' "status" in any case is used. Its character at index 8 is the code, so
                        ' "Status: 1" gives "1". A non-blank line shorter than six characters
                        ' makes Substring throw into the outer Catch.
                        Dim arrHtmlContentHeader() As String = Split(httpResp.Headers.ToString(), vbCrLf)
                        For i = 0 To arrHtmlContentHeader.Length - 1
                            If Not arrHtmlContentHeader(i) = "" Then
                                If StrComp(arrHtmlContentHeader(i).Substring(0, 6).ToLower(), "status", CompareMethod.Text) = 0 Then
                                    wsStatus = arrHtmlContentHeader(i).Substring(8, 1)
                                    Exit For
                                End If
                            End If
                        Next i
                        ' The response is closed and the request aborted before the status is
                        ' acted on, so the connection is released on every status.
                        httpResp.Close()
                        httpReq.Abort()
                        httpReq = Nothing
                        ' wsStatus is a string compared with integer cases, so VB converts it to a
                        ' number. If no status header was found it stays Nothing, converts to 0
                        ' and no case runs. A non-digit character throws into the outer Catch.
                        Select Case wsStatus
                            Case 1
                                ' Stores the key under OCRKEY, encrypted with CpuId, so decrypting
                                ' it takes the same processor id that the DVPKEY reads here rely
                                ' on.
                                strEncryptedKey = Encrypt(strKey, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRKEY", strEncryptedKey)

                                ' CreateSubKey opens SYSDK writable, creating it if missing,
                                ' before the encrypted OFLAG marker is set.
                                strExpiredDate = Encrypt("THREE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("OFLAG", strExpiredDate)

                                ' Enabling OCR in the settings table is best effort; a database
                                ' error is swallowed so activation still finishes.
                                Try
                                    objDB.cmdExecuteNonQuery("update setting set OCREnable = 1")
                                Catch exe As Exception
                                End Try

                                XtraMessageBox.Show(Me, Message("LC11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Updates labels on objSerMan to show the groups joined with " -
                                ' ". A failure is only logged because the key is already stored.
                                Try
                                    'Updating OCR key in manager
                                    objSerMan.lblOCRLicenseKey.Visible = True
                                    objSerMan.lblOCRPageRemaning.Visible = False

                                    objSerMan.lblOCRKey_Page.Text = String.Join(" - ", strSerialKeys)
                                Catch exps As Exception
                                    WriteLogServer(exps.ToString)
                                End Try
                                ' Setting DialogResult before Close lets the caller see OK.
                                Me.DialogResult = Windows.Forms.DialogResult.OK
                                Me.Close()
                            ' Statuses 2 and 3 leave the form open with focus on the key for
                            ' another try.
                            Case 2
                                XtraMessageBox.Show(Me, Message("LC2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtkey.Focus()
                                Exit Function
                            Case 3
                                XtraMessageBox.Show(Me, Message("LC3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtkey.Focus()
                                Exit Function
                        End Select

                    Case "ADD"
                        strKey = strSerialKeys(0).Trim & strSerialKeys(1).Trim & strSerialKeys(2).Trim & strSerialKeys(3).Trim & strSerialKeys(4).Trim
                        strKeyCount = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Key#")

                        ' Compares the key with each stored DVPro1 to DVPro(n-1), decrypting each
                        ' one, and stops with LC3 on a match. For example Key# 3 checks DVPro1 and
                        ' DVPro2; the string count is converted for the loop bound.
                        For i = 1 To strKeyCount - 1
                            strEncryptedKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPro" & i)
                            strValueKey = Decrypt(strEncryptedKey, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                            If strValueKey.Trim = strKey.Trim Then
                                XtraMessageBox.Show(Me, Message("LC3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If
                        Next

                        ValueSPosition = Val(Chr(Asc(Mid(strSerialKeys(4), 4, 1)) - 20))
                        ValueSPosition = ValueSPosition * 1000 + 100 * Val(Chr(Asc(Mid(strSerialKeys(3), 4, 1)) - 20)) + 10 * Val(Chr(Asc(Mid(strSerialKeys(1), 5, 1)) - 20)) + Val(Chr(Asc(Mid(strSerialKeys(0), 4, 1)) - 20))

                        strEncryptedKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
                        strSerKey = Decrypt(strEncryptedKey, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                        userFirstName = txtFirst.Text.Trim & " " & txtLast.Text.Trim
                        ' Same layout as the OCR request but ends with the SA suffix.
                        strWsRequest = " " & "**" & userFirstName & "** ** ** ** **" & strKey & "**" & strSerKey & "**" & GetMACAddress() & "**SA"
                        httpReq = WebRequest.Create("http://activation.example/redir/ProductActivation.php?active_str=" & strWsRequest)
                        Dim httpResp As HttpWebResponse = httpReq.GetResponse()
                        Dim arrHtmlContentHeader() As String = Split(httpResp.Headers.ToString(), vbCrLf)
                        For i = 0 To arrHtmlContentHeader.Length - 1
                            If Not arrHtmlContentHeader(i) = "" Then
                                If StrComp(arrHtmlContentHeader(i).Substring(0, 6).ToLower(), "status", CompareMethod.Text) = 0 Then
                                    wsStatus = arrHtmlContentHeader(i).Substring(8, 1)
                                    Exit For
                                End If
                            End If
                        Next i
                        httpResp.Close()
                        httpReq.Abort()
                        httpReq = Nothing
                        Select Case wsStatus
                            Case 1
                                strKey = strSerialKeys(0).Trim & strSerialKeys(1).Trim & strSerialKeys(2).Trim & strSerialKeys(3).Trim & strSerialKeys(4).Trim
                                ' Saves the key in slot DVPro<count> and then increments KEY#, so
                                ' each new key takes the next slot. For example KEY# 2 writes
                                ' DVPro2 and leaves KEY# at 3.
                                strKeyCount = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("KEY#")
                                strKeyNo = "DVPro" & strKeyCount
                                strEncryptedKey = Encrypt(strKey, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue(strKeyNo, strEncryptedKey)

                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("KEY#", strKeyCount + 1)

                                ' Records today's date as MM/dd/yyyy under INSTALLDATE and an
                                ' encrypted "FALSE" under INSTALLFLAG. These two use the fixed
                                ' pass phrase rather than CpuId, so they decrypt on any machine
                                ' holding that phrase.
                                strExpiredDate = Encrypt(Format(Today, "MM/dd/yyyy"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", strExpiredDate)
                                strExpiredDate = Encrypt("FALSE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", strExpiredDate)
                                XtraMessageBox.Show(Me, Message("LC8"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnTrail = False

                                Try
                                    ' Asks objSerMan to refresh its licence view. If that throws,
                                    ' the error is logged and UserCount runs instead.
                                    objSerMan.Licensekey(StrOption)
                                Catch ex As Exception
                                    WriteLogServer(ex.ToString)
                                    UserCount()
                                End Try

                                Me.DialogResult = Windows.Forms.DialogResult.OK
                                Me.Close()
                            Case 2
                                XtraMessageBox.Show(Me, Message("LC2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtkey.Focus()

                            Case 3
                                XtraMessageBox.Show(Me, Message("LC3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtkey.Focus()
                        End Select
                End Select
            ElseIf StrOption = "S" Then

                ' Stores the five groups joined without separators, while the request below sends
                ' strInputKey with its separators intact.
                strKey = strSerialKeys(0).Trim & strSerialKeys(1).Trim & strSerialKeys(2).Trim & strSerialKeys(3).Trim & strSerialKeys(4).Trim
                If Not ValidateKeyDranoLia(strSerialKeys(0), strSerialKeys(1), strSerialKeys(2), strSerialKeys(3), strSerialKeys(4)) Then
                    XtraMessageBox.Show(Me, Message("LC5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtkey.Focus()
                    Exit Function
                End If
                ValueSPosition = Val(Chr(Asc(Mid(strSerialKeys(4), 4, 1)) - 20))
                ValueSPosition = ValueSPosition * 1000 + 100 * Val(Chr(Asc(Mid(strSerialKeys(3), 4, 1)) - 20)) + 10 * Val(Chr(Asc(Mid(strSerialKeys(1), 5, 1)) - 20)) + Val(Chr(Asc(Mid(strSerialKeys(0), 4, 1)) - 20))
                ' Carries licensee, contact, email, business type, the cmbHere and txtHere values,
                ' the key, one blank, the MAC address and the PB suffix, all joined by "**".
                strWsRequest = txtLicenceto.Text + "**" + txtContactName.Text + "**" + txtEmail.Text + "**" + cmbBussiType.Text + "**" + cmbHere.Text + "**" + txtHere.Text & "**" + strInputKey.Trim + "** **" + GetMACAddress() + "**PB"
                httpReq = WebRequest.Create("http://activation.example/redir/ProductActivation.php?active_str=" & strWsRequest)
                Dim httpResp As HttpWebResponse = httpReq.GetResponse()
                Dim arrHtmlContentHeader() As String = Split(httpResp.Headers.ToString(), vbCrLf)
                For i = 0 To arrHtmlContentHeader.Length - 1
                    If Not arrHtmlContentHeader(i) = "" Then
                        If StrComp(arrHtmlContentHeader(i).Substring(0, 6).ToLower(), "status", CompareMethod.Text) = 0 Then
                            wsStatus = arrHtmlContentHeader(i).Substring(8, 1)
                            Exit For
                        End If
                    End If
                Next i
                httpResp.Close()
                httpReq.Abort()
                httpReq = Nothing

                Select Case wsStatus
                    Case 1
                        If StrOption = "S" Then
                            ' Processes pending window messages after the blocking request and
                            ' before the registry writes.
                            Application.DoEvents()
                            strEncryptedKey = Encrypt(strKey, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                            ' DVPKEY is encrypted with CpuId and later read back by the OA path;
                            ' DVPREG keeps the licensee name under the fixed pass phrase.
                            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVPKEY", strEncryptedKey)
                            strEncryptedReg = Encrypt(txtLicenceto.Text.Trim, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVPREG", strEncryptedReg)
                            strExpiredDate = Encrypt(Format(Today, "MM/dd/yyyy"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                            Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", strExpiredDate)
                            strExpiredDate = Encrypt("FALSE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                            Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", strExpiredDate)

                            Try
                                ' Builds the database object from sqlInstanceName and dbName with
                                ' Windows authentication, but only when none exists yet. Otherwise
                                ' the existing object is reused.
                                If objDB Is Nothing Then
                                    connectionString = "Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True"
                                    objDB = New clsSQLDBOperation(connectionString)

                                End If

                                ' Single quotes are doubled so a name like O'Neil is stored as
                                ' literal text. A failure is logged and activation continues.
                                objDB.cmdExecuteNonQuery("update setting set companyname='" & txtLicenceto.Text.Trim.Replace("'", "''") & "'")
                            Catch ex As Exception
                                WriteLogServer(ex.ToString)
                            End Try

                            XtraMessageBox.Show(Me, Message("LC1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            blnTrail = False
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        End If
                        ' Close does not leave the method, so execution reaches this block:
                        ' Licensekey still runs and DialogResult is set to OK again.
                        Try

                            objSerMan.Licensekey(StrOption)
                        Catch ex As Exception
                            WriteLogServer(ex.ToString)
                            UserCount()
                        End Try

                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Case 2
                        XtraMessageBox.Show(Me, Message("LC2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtkey.Focus()
                    Case 3
                        XtraMessageBox.Show(Me, Message("LC3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtkey.Focus()
                End Select
            End If

        Catch ex As Exception
            ' Every unhandled failure ends here. The user sees the generic LC4 message, and the
            ' exception text is shown only when show_error is set.
            WriteLogServer(ex.ToString)

            XtraMessageBox.Show(Me, Message("LC4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Function
#Region "Registration"
    Function ActivateKey(ByVal StrOption As String)

    End Function
#End Region
#Region "FUNCTION"
    ''' <summary>
    ''' Sets the title and applies strSkinName both as the default skin and to this form. It turns
    ''' off the default and XP look-and-feel flags so the form's own skin is used.
    ''' </summary>
    Private Sub frmAddKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strDVTitleServer & " - " & "Activate Key"
        LookAndFeel.SkinName = strSkinName
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(strSkinName)
        LookAndFeel.UseDefaultLookAndFeel = False
        LookAndFeel.UseWindowsXPTheme = False
        LoadApplicationIcon(Me)
    End Sub

    ''' <summary>
    ''' Returns True when StrValue contains any character of Pattern. Pattern is turned into a regex
    ''' character class, and one matching character anywhere is enough. For example "A&amp;B"
    ''' against "&amp;\/:*?&lt;&gt;|" matches on &amp; and returns True. An exception is logged and
    ''' returns the default False.
    ''' </summary>
    Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Dim isValid As Boolean
        Try
            ' The InStr positions are combined with bitwise And and Or, and a nonzero result
            ' returns True without a regex. The caller's pattern holds neither ] nor +, so both
            ' And terms are 0 and the regex path is taken.
            If InStr(StrValue, "]") And InStr(Pattern, "]") Or InStr(StrValue, "+") And InStr(Pattern, "+") Then
                Return True
            Else
                Pattern = Pattern.Replace("]", "")
                ' Backslashes are doubled so "\/" in the pattern stays two literal members of the
                ' class rather than an escape sequence.
                Pattern = Pattern.Replace("\", "\\")
                Pattern = Pattern.Replace(")", "))")
                Pattern = Pattern.Replace("(", "((")
                Pattern = Pattern.Replace("{", "{{")
                Pattern = Pattern.Replace("}", "}}")
                Pattern = Pattern.Replace("^", "^^")
                Pattern = Pattern.Replace("+", "")
                Pattern = Pattern.Replace(Chr(34), Chr(34) & Chr(34))
                ' Doubling (, ), {, } and quotes inside a character class only repeats members, so
                ' the set of matched characters is unchanged.
                Pattern = "([" & Pattern & "])"
                isValid = System.Text.RegularExpressions.Regex.Match(StrValue, Pattern).Success()
                If isValid Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Sets DialogResult to Cancel, which closes the form when it is shown as a dialog. Nothing is
    ''' written.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
