' Activates the OCR add-on from a key typed into the form. btnActivate_Click strips spaces from
' the key and checks its layout with validKey. It then splits the key into five 5-character groups
' in strArrKey and tests them with ValidateKeyOCRProf. A key that passes is sent with the user's
' name, the decrypted main key and the MAC address to an activation service. The one-digit status
' the service returns in its response headers decides what happens next. On success, the encrypted
' key and flags go to the registry and database, and the main form's OCR menu items are hidden.
Imports Microsoft.Win32
Imports System.Net
Imports DevExpress.XtraEditors
Namespace DranoLia
Public Class frmOCRRegister
    ''' <summary>
    ''' Holds the typed key with spaces removed; validKey and the split step in btnActivate_Click
    ''' both read it, so it must be set before either runs.
    ''' </summary>
    Dim strOCRKey As String
    ''' <summary>
    ''' Five slots, indexes 0 to 4, one per 5-character key group; when the key has dashes, the
    ''' array is replaced by the result of Split.
    ''' </summary>
    Dim strArrKey(4) As String

    Private Sub btnActivate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnActivate.Click
        Try
            ' When UAC is on, only an administrator gets past this check, since later steps write
            ' under HKEY_LOCAL_MACHINE.
            Dim objRegANDUser As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\system")
            If objRegANDUser IsNot Nothing AndAlso (Not objRegANDUser.GetValue("EnableLUA") Is Nothing) Then
                If objRegANDUser.GetValue("EnableLUA").ToString = "1" Then
                    Dim identity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
                    Dim principal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(identity)
                    If Not principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
                        XtraMessageBox.Show(Message("A215"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If

            ' Spaces are removed first, so "ABCDE FGHIJ ..." is measured as 25 characters, not 29.
            strOCRKey = Replace(txtOCR.Text, " ", "")
            If validKey() = False Then
                XtraMessageBox.Show(Me, "Invalid License Key", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' A dashed key is split on its dashes; otherwise the 25 characters are cut into fixed
            ' chunks.
            If InStr(strOCRKey, "-") > 0 Then
                strArrKey = strOCRKey.Trim.Split("-")
            Else
                Dim iCnt As Int16 = 0, adr As Int16

                ' Stepping by 5 from 1 gives start positions 1, 6, 11, 16 and 21, filling
                ' strArrKey(0) through strArrKey(4).
                For adr = 1 To strOCRKey.Trim.Length Step 5
                    strArrKey(iCnt) = Mid(strOCRKey, adr, 5)
                    iCnt = iCnt + 1
                Next
            End If

            If ValidateKeyOCRProf(strArrKey(0), strArrKey(1), strArrKey(2), strArrKey(3), strArrKey(4)) = False Then
                XtraMessageBox.Show(Me, "Invalid License Key", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtOCR.Focus()
                Exit Sub
            End If

            ' The wait dialog stays up across the registry read and the blocking web request, and
            ' is closed only after the headers are parsed.
            Dim waitDialog As New DevExpress.Utils.WaitDialogForm("", "Activating Melranex OCR..." & vbCrLf & "Please wait...", New System.Drawing.Size(250, 75), Me)

            'reading key from registry
            Dim strKey As String
            ' The main product key stored at install is read and decrypted so it can be sent along
            ' with the OCR key.
            Dim OReg As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
            strKey = OReg.GetValue("DVPKEY")

            'decrypting the existing key 
            strKey = Decrypt(strKey, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)

            'get user name
            Dim strUser As String
            strUser = txtFName.Text.Trim + " " + txtLname.Text.Trim

            Dim URL As String
            Dim strURL As String = ""
            ' The four fields are joined with "**" in the order user name, main key, OCR key, MAC
            ' address, and passed as a single query-string value.
            strURL = strUser + "**" + strKey + "**" + strOCRKey + "**" + GetMACAddress()

            URL = "https://activation.example/activation/dvp/ocractivation_prof.php?active_str=" + strURL
            Dim objRequest As WebRequest = WebRequest.Create(URL)
            Dim objResponse As HttpWebResponse = objRequest.GetResponse
            Dim strStatus As String = ""
            Dim arrStatus() As String

            ' Response headers are split on CRLF and scanned for the first line starting with
            ' "status".
            arrStatus = Split(objResponse.Headers.ToString, Chr(13) & Chr(10))
            For i As Int16 = 0 To arrStatus.Length - 1
                If arrStatus(i) = "" Then Continue For
                If StrComp(arrStatus(i).Substring(0, 6).ToLower, "status", CompareMethod.Text) = 0 Then
                    ' For a header line "Status: 1", index 8 is the character after "Status: ", so
                    ' strStatus becomes "1".
                    strStatus = arrStatus(i).Substring(8, 1)
                    Exit For
                End If
            Next
            waitDialog.Close()

            ' Status 1 activates, 2 means the key was refused, and 3 means it was already used;
            ' any other value ends without a message.
            Select Case strStatus
                Case 1
                    ' The OCR key as typed, spaces removed, is encrypted with the same parameters
                    ' used to decrypt the main key, then saved as OCRKEY.
                    strKey = Encrypt(strOCRKey, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                    'save the valid active key code to registry
                    Dim RegKey As RegistryKey
                    RegKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                    RegKey.SetValue("OCRKEY", strKey) 'write license Key
                    XtraMessageBox.Show(Me, "Congratulations! You have successfully activated and registered this product.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Sets the global OCR registration flag and hides the activation menu item and
                    ' status-bar entry on the main form.
                    blnOCR_Register = True
                    objMain.mnuActivateMelranexOCR.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    objMain.BarstaticOcr.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Try
                        ' A failed database update is ignored, so activation still finishes and
                        ' the form closes.
                        objDB.cmdExecuteNonQuery("update setting set OCREnable = 1", Nothing, Nothing)
                    Catch ex As Exception

                    End Try

                    'saving OCR active flag to registry
                    Dim strFlag As String
                    strFlag = Encrypt("THREE", "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                    Dim SReg As RegistryKey
                    ' CreateSubKey opens this key or creates it if absent, unlike the OpenSubKey
                    ' calls above, which expect their keys to exist.
                    SReg = Registry.LocalMachine.CreateSubKey("Software\SYSDK")
                    SReg.SetValue("OFLAG", strFlag) 'write intial OCR active flag to registry 
                    Me.Close()
                Case 2
                    XtraMessageBox.Show(Me, "Sorry! We could not activate this key. For further assistance, please contact us" & _
                    vbCrLf & "by opening a support ticket from the support section of our website.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtOCR.Focus()
                Case 3
                    XtraMessageBox.Show(Me, "Our records indicate that this copy has already been activated before." & _
                    vbCrLf & "For further assistance, please contact us by opening a support ticket" & _
                    vbCrLf & "from the support section of our website.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtOCR.Focus()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Checks only the shape of the key: either exactly five dash-separated parts, or, without
    ''' dashes, exactly 25 characters. The content is tested later by ValidateKeyOCRProf.
    ''' </summary>
    Public Function validKey() As Boolean
        Try
            If strOCRKey.Trim = "" Then
                txtOCR.Focus()
                Return False
            Else
                If InStr(strOCRKey.Trim.ToString, "-", CompareMethod.Text) > 0 Then
                    ' Four dashes give five parts; the length of each part is not checked here.
                    If (strOCRKey.Trim.Split("-").Length > 5) OrElse (strOCRKey.Trim.Split("-").Length < 5) Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                If (strOCRKey.Trim.Length < 25) OrElse (strOCRKey.Trim.Length > 25) Then
                    txtOCR.Focus()
                    Return False
                Else
                    Return True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Same checksum scheme as ValidateKeyOCRProf, with two differences. The first character of
    ''' group 1, not the second, must equal the last character of group 5. And the last character of
    ''' group 5 must equal character 1 of strKey7 rather than character 2.
    ''' </summary>
    Public Function ValidateKeyDVP3(ByVal strKey1 As String, ByVal strKey2 As String, ByVal strKey3 As String, ByVal strKey4 As String, ByVal strKey5 As String) As Boolean
        Dim i, intCount As Integer
        Dim strKey6, strKey7, strKey8, strRightKey7 As String
        Dim strKey11, strKey12 As String
        If Trim(strKey1) = "" Or Trim(strKey2) = "" Or Trim(strKey3) = "" Or Trim(strKey4) = "" Or Trim(strKey5) = "" Then
            ValidateKeyDVP3 = False
            Exit Function
        End If
        If Not Len(strKey1) = 5 Or Not Len(strKey2) = 5 Or Not Len(strKey3) = 5 Or Not Len(strKey4) = 5 Or Not Len(strKey5) = 5 Then
            ValidateKeyDVP3 = False
            Exit Function
        End If
        If Not Mid(strKey1, 1, 1) = Strings.Right(strKey5, 1) Then
            ValidateKeyDVP3 = False
            Exit Function
        End If
        strKey6 = strKey1 & strKey2 & strKey3 & strKey4 & strKey5
        strKey7 = Mid(strKey6, 1, 3) & Mid(strKey6, 6, 2) & Mid(strKey6, 9, 1) & Mid(strKey6, 14, 3) & Mid(strKey6, 19, 1)
        strKey8 = Mid(strKey6, 4, 2) & Mid(strKey6, 8, 1) & Mid(strKey6, 10, 4) & Mid(strKey6, 17, 2) & Mid(strKey6, 20, 1)
        strRightKey7 = Strings.Right(strKey6, 5)
        If Not Mid(strRightKey7, 1, 1) = Mid(strKey7, 5, 1) Then
            ValidateKeyDVP3 = False
            Exit Function
        End If
        If Not Mid(strRightKey7, 2, 1) = Mid(strKey8, 1, 1) Then
            ValidateKeyDVP3 = False
            Exit Function
        End If
        If Not Strings.Right(strRightKey7, 1) = Mid(strKey7, 1, 1) Then
            ValidateKeyDVP3 = False
            Exit Function
        End If
        For i = 1 To Len(strKey8)
            strKey11 = strKey11 & Strings.Right(Asc(Mid(strKey8, i, 1)) - 65, 1)
        Next
        For i = 1 To Len(strKey7)
            strKey12 = strKey12 & Strings.Right(Asc(Mid(strKey7, i, 1)), 1)
        Next
        If Not strKey11 = strKey12 Then
            ValidateKeyDVP3 = False
            Exit Function
        End If
        For i = 1 To Len(strKey8)
            intCount = intCount + CInt(Strings.Right(Asc(Mid(strKey8, i, 1)) - 65, 1))
        Next
        strKey11 = intCount
        strRightKey7 = Mid(strRightKey7, 3, 2)
        strRightKey7 = Strings.Right(Asc(Mid(strRightKey7, 1, 1)) - 65, 1) & Strings.Right(Asc(Mid(strRightKey7, 2, 1)) - 65, 1)
        If Not strKey11 = ReverseString(strRightKey7) Then
            ValidateKeyDVP3 = False
            Exit Function
        End If

        ValidateKeyDVP3 = True
    End Function
    ''' <summary>
    ''' Checksum test over the 25 joined characters. Positions 1 to 20 are dealt into two
    ''' 10-character strings, strKey7 and strKey8. Positions 21 to 25, the fifth group, must match
    ''' chosen characters of those strings and an encoded digit sum.
    ''' </summary>
    Public Function ValidateKeyOCRProf(ByVal strKey1 As String, ByVal strKey2 As String, ByVal strKey3 As String, ByVal strKey4 As String, ByVal strKey5 As String) As Boolean
        Dim i, intCount As Integer
        Dim strKey6, strKey7, strKey8, strRightKey7 As String
        Dim strKey11, strKey12 As String
        If Trim(strKey1) = "" Or Trim(strKey2) = "" Or Trim(strKey3) = "" Or Trim(strKey4) = "" Or Trim(strKey5) = "" Then
            ValidateKeyOCRProf = False
            Exit Function
        End If
        If Not Len(strKey1) = 5 Or Not Len(strKey2) = 5 Or Not Len(strKey3) = 5 Or Not Len(strKey4) = 5 Or Not Len(strKey5) = 5 Then
            ValidateKeyOCRProf = False
            Exit Function
        End If

        ' Compares position 2 of the whole key with position 25.
        If Not Mid(strKey1, 2, 1) = Strings.Right(strKey5, 1) Then
            ValidateKeyOCRProf = False
            Exit Function
        End If
        strKey6 = strKey1 & strKey2 & strKey3 & strKey4 & strKey5
        ' strKey7 takes positions 1-3, 6-7, 9, 14-16 and 19; strKey8 takes the other positions up
        ' to 20: 4-5, 8, 10-13, 17-18 and 20.
        strKey7 = Mid(strKey6, 1, 3) & Mid(strKey6, 6, 2) & Mid(strKey6, 9, 1) & Mid(strKey6, 14, 3) & Mid(strKey6, 19, 1)
        strKey8 = Mid(strKey6, 4, 2) & Mid(strKey6, 8, 1) & Mid(strKey6, 10, 4) & Mid(strKey6, 17, 2) & Mid(strKey6, 20, 1)

        strRightKey7 = Strings.Right(strKey6, 5)

        ' Position 21 must equal strKey7 character 5, which is key position 7.
        If Not Mid(strRightKey7, 1, 1) = Mid(strKey7, 5, 1) Then
            ValidateKeyOCRProf = False
            Exit Function
        End If
        ' Position 22 must equal strKey8 character 1, which is key position 4.
        If Not Mid(strRightKey7, 2, 1) = Mid(strKey8, 1, 1) Then
            ValidateKeyOCRProf = False
            Exit Function
        End If
        ' Position 25 must equal strKey7 character 2, which is key position 2.
        If Not Mid(strRightKey7, 5, 1) = Mid(strKey7, 2, 1) Then
            ValidateKeyOCRProf = False
            Exit Function
        End If

        ' Each strKey8 character becomes the last digit of its character code minus 65, so "K"
        ' (75) gives "0". strKey7 characters give the last digit of the plain code, so "F" (70)
        ' also gives "0". The two 10-digit strings must match digit for digit.
        For i = 1 To Len(strKey8)
            strKey11 = strKey11 & Strings.Right(Asc(Mid(strKey8, i, 1)) - 65, 1)
        Next
        For i = 1 To Len(strKey7)
            strKey12 = strKey12 & Strings.Right(Asc(Mid(strKey7, i, 1)), 1)
        Next
        If Not strKey11 = strKey12 Then
            ValidateKeyOCRProf = False
            Exit Function
        End If

        ' Sums the same ten digits from strKey8; the total is compared as text, so it can be from
        ' 0 to 90.
        For i = 1 To Len(strKey8)
            intCount = intCount + CInt(Strings.Right(Asc(Mid(strKey8, i, 1)) - 65, 1))
        Next

        strKey11 = intCount
        strRightKey7 = Mid(strRightKey7, 3, 2)
        ' Positions 23 and 24 each become one digit, the last digit of code minus 65. Reversed,
        ' they must spell the sum: for a sum of 37, position 23 "H" gives 7 and position 24 "D"
        ' gives 3, so "73" reversed is "37". Only a two-digit sum can match this two-character
        ' string.
        strRightKey7 = Strings.Right(Asc(Mid(strRightKey7, 1, 1)) - 65, 1) & Strings.Right(Asc(Mid(strRightKey7, 2, 1)) - 65, 1)

        If Not strKey11 = ReverseString(strRightKey7) Then
            ValidateKeyOCRProf = False
            Exit Function
        End If

        ValidateKeyOCRProf = True
    End Function

    ''' <summary>
    ''' Returns the characters of the input in reverse order; used to compare the two check digits
    ''' from the fifth group with the digit sum.
    ''' </summary>
    Public Function ReverseString(ByVal strOrigionalText As String) As String
        Try
            Dim strReverseText() As Char = strOrigionalText.ToCharArray
            Array.Reverse(strReverseText)
            strOrigionalText = New [String](strReverseText)
            Return strOrigionalText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    Private Sub frmOCRRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Applies the shared application icon to this form when it loads.
        LoadApplicationIcon(Me)
    End Sub

    Private Sub txtOCR_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOCR.EditValueChanged

    End Sub
End Class
End Namespace
