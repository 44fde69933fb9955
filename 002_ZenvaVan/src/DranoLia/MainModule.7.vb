' Shared helper routines for the main window, reading and writing module-level state such as
' objDB, objMain, strConnectMode and the Show_Error flag. They cover cabinet checks against the
' Drawer table and resetting the main form's panels. They also keep a size-capped log file under
' the user's application data folder and probe the database and socket connections at startup,
' reporting failures through message codes. The rest format byte sizes, navigate the explorer
' tree, refresh the status bar count, and check and load the product licence key. Most routines
' catch their own exceptions, pass the text to WriteLog, and show it in a message box only when
' Show_Error is set.
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports System.Net.Mail
Imports System.IO
Imports System.Configuration.Install
Imports System.Management
Imports System.Security.Cryptography
Imports Microsoft.Win32


Namespace DranoLia
Partial Module MainModule


    ''' <summary>
    ''' Removes from the caller's list, in place, every folder ID that no Drawer row references, and
    ''' returns True if at least one was removed. The loop runs from the last index down so RemoveAt
    ''' never shifts an entry that is still to be visited. For example, with [A, B, C] where only B
    ''' has no drawers, C is kept at k=2, B is removed at k=1 and A is kept at k=0, leaving [A, C]
    ''' and returning True. On an exception it logs and returns the Boolean default, False.
    ''' </summary>
    Public Function IsCabinetDeleted(ByVal arrFileFolderIDs As ArrayList) As Boolean
        Try
            Dim strChkQry As String = ""
            Dim blnRemove As Boolean = False
            For k As Long = arrFileFolderIDs.Count - 1 To 0 Step -1
                ' Single quotes are doubled so the ID stays inside the SQL string literal. The
                ' scalar count is compared to 0 through late binding, which Option Strict Off
                ' allows.
                If objDB.cmdExecuteScalar("Select count(DrawerID) from Drawer where FolderID = '" & Convert.ToString(arrFileFolderIDs(k)).Replace("'", "''") & "'") = 0 Then
                    arrFileFolderIDs.RemoveAt(k)
                    blnRemove = True
                End If
            Next

            If blnRemove Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Resets the main form to an empty state: clears the property grid, restores the profile panel
    ''' caption and tooltip, shows the no-preview image, disables the task menu and empties the
    ''' notes box. It declares no return type, so it returns an Object that is always Nothing.
    ''' </summary>
    Public Function SetMainForm()
        Try
            objMain.gdProperty.DataSource = Nothing
            CType(objMain.grpProfile, PanelControl).Text = "Profile"
            objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, "Profile")
            objMain.PicPrev.Image = SetNoPreviewImage()
            objMain.DisableTaskMenu()
            CType(objMain.txtNotes, TextEdit).Text = ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends one timestamped line to DVPro_Log.log in the application data folder. A new file
    ''' starts with a header line that carries the version value read from the HKLM registry key.
    ''' Any failure, such as a missing folder or registry value, is swallowed, so the entry is lost
    ''' without a message. The writer is closed in Finally on every path that opened it.
    ''' </summary>
    Public Sub WriteLog(ByVal action As String)
        Dim FileWrite As StreamWriter

        Try
            If Not File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") Then
                FileWrite = File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                FileWrite.WriteLine("[" & Now & "]  Software version " & Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString & "-----")
            Else
                ' FileLen returns bytes, so once the log grows past 1,000,000 bytes it is deleted
                ' and started again with a fresh header instead of being appended to.
                If FileLen(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") > 1000000 Then
                    File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                    FileWrite = File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                    FileWrite.WriteLine("[" & Now & "]  Software version " & Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString & "-----")
                Else
                    FileWrite = File.AppendText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                End If
            End If

            FileWrite.WriteLine("[" & Now & "] " & action)

        Catch ex As Exception

        Finally
            If FileWrite IsNot Nothing Then
                FileWrite.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Opens the database at startup. When the database asks for a password, the password dialog is
    ''' shown before the connection state is read. If the connection is still not open, the socket
    ''' error text is matched exactly against two known messages and mapped to message codes A179 or
    ''' A180. Any other wording, including localised text, falls to A181, and the application then
    ''' ends. The connection is closed in Finally on every path.
    ''' </summary>
    Public Function checkFirebird() As Boolean
        Dim strError As String
        Try
            objDB = New clsDBOperation(connectionString)
            If objDB.blnDBpwd = True Then
                objDB = Nothing
                Dim dbPwd As New frmDBpwd
                dbPwd.ShowDialog()
            End If
            If objDB.blnConOpen = False Then
                strError = socketException.Message
                Select Case strError
                    Case Is = "No connection could be made because the target machine actively refused it"
                        XtraMessageBox.Show(Message("A179"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

                    Case Is = "A connection attempt failed because the connected party did not properly " & _
                               "respond after a period of time, or established connection failed because " & _
                               "connected host has failed to respond"
                        XtraMessageBox.Show(Message("A180"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Case Else
                        XtraMessageBox.Show(Message("A181"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                End Select
                End
            End If
            checkFirebird = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            checkFirebird = False
        Finally
            objDB.closeConnection()
        End Try
    End Function


    ''' <summary>
    ''' Startup probe for file-server mode that checks both the database and the client socket,
    ''' using strConnectMode to choose what to report. Every failure path shows a message, sets
    ''' strConnectMode to 2 and returns False, so later calls no longer take the mode 1 branches. An
    ''' exception is logged and leaves the default return value, False. Unlike checkFirebird, this
    ''' function does not close the connection.
    ''' </summary>
    Public Function checkFirebird_FileServer() As Boolean
        Dim strError As String
        Try
            objDB = New clsDBOperation(connectionString)
            If objDB.blnDBpwd = True Then
                objDB = Nothing
                Dim dbPwd As New frmDBpwd
                dbPwd.ShowDialog()
            End If
            ' If the database is open, mode 1 succeeds right away. Any other mode goes on to
            ' report the socket error through codes A179 to A181 and falls back to mode 2.
            If objDB.blnConOpen = True Then
                mySocket = New clsClientSocket

                If strConnectMode = 1 Then
                    checkFirebird_FileServer = True
                    Exit Function
                End If

                strError = socketException.Message
                Select Case strError
                    Case Is = "No connection could be made because the target machine actively refused it"
                        XtraMessageBox.Show(Message("A179"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Case Is = "A connection attempt failed because the connected party did not properly " & _
                               "respond after a period of time, or established connection failed because " & _
                               "connected host has failed to respond"
                        XtraMessageBox.Show(Message("A180"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Case Else
                        XtraMessageBox.Show(Message("A181"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                End Select
                strConnectMode = 2

                checkFirebird_FileServer = False

            Else
                ' If the database did not open, mode 1 reports the Firebird exception. Any other
                ' mode reports the socket error using its own set of codes, A184 to A187.
                mySocket = New clsClientSocket
                If strConnectMode = 1 Then
                    strError = objDB.firebirdException.Message
                    ' Both tests compare fixed-length prefixes: 42 and 27 characters are exactly
                    ' the lengths of the two phrases. Any text after them, such as a host name or
                    ' file path, does not affect the match. Unmatched errors are shown as raw
                    ' text.
                    If Mid$(strError, 1, 42) = "Unable to complete network request to host" Then
                        XtraMessageBox.Show(Message("A182"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    ElseIf Mid$(strError, 1, 27) = "I/O error for file ReadFile" Then
                        XtraMessageBox.Show(Message("A183"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Else
                        XtraMessageBox.Show(strError, strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    End If
                    strConnectMode = 2
                    checkFirebird_FileServer = False
                    Exit Function
                End If
                strError = socketException.Message
                Select Case strError
                    Case Is = "No connection could be made because the target machine actively refused it"
                        XtraMessageBox.Show(Message("A184"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

                    Case Is = "A connection attempt failed because the connected party did not properly " & _
                               "respond after a period of time, or established connection failed because " & _
                               "connected host has failed to respond"
                        XtraMessageBox.Show(Message("A185"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

                    Case Is = "No such host is known"
                        XtraMessageBox.Show(Message("A186"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Case Else
                        XtraMessageBox.Show(Message("A187"), strDVTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                End Select
                strConnectMode = 2
                checkFirebird_FileServer = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function


    ''' <summary>
    ''' Formats a byte count using binary units with two decimals and a leading zero. The value is
    ''' divided by the unit of the first threshold it falls below. For example, 1536 is at least
    ''' 1024 but below 1048576, so it becomes 1536 / 1024 = "1.50 KB", while 512 gives "512.00
    ''' Bytes".
    ''' </summary>
    Public Function ConvertSize(ByVal sSize As Long) As String
        Try
            If sSize < 1024 Then
                Return FormatNumber(sSize, 2, TriState.True) & " Bytes"
            ElseIf sSize < 1048576 Then ' 2 ^ 20
                Return FormatNumber(sSize / 1024, 2, TriState.True) & " KB"
            ElseIf sSize < 1073741824 Then ' 2 ^ 30
                Return FormatNumber(sSize / 1048576, 2, TriState.True) & " MB"
            ElseIf sSize < 1099511627776 Then ' 2 ^ 40
                Return FormatNumber(sSize / 1073741824, 2, TriState.True) & " GB"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Expands the given node and searches only its direct children, not deeper levels, for one
    ''' whose Path column equals strPath. StrComp is called without a compare argument, so it
    ''' follows the project's Option Compare setting. The first match becomes the focused node and
    ''' the tab page is refilled. If nothing matches, the node is only expanded.
    ''' </summary>
    Public Sub FolderOpenByPath(ByVal node As TreeListNode, ByVal strPath As String)
        Try
            node.Expanded = True
            Dim tNodes As TreeListNodes = node.Nodes
            For Each tNode As TreeListNode In tNodes
                If StrComp(tNode.Item("Path").ToString, strPath) = 0 Then
                    objMain.trvExplorer.SetFocusedNode(tNode)
                    objMain.FillTabPage()
                    Exit For
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets the status bar count for the current tab. Ordinary folder tabs show the grid row count,
    ''' and in most cases a leading ".." parent row is not counted. For example, five rows headed by
    ''' ".." show "Total Objects: 4". Search tabs show the raw count, and New Tab and Task tabs show
    ''' an empty caption.
    ''' </summary>
    Public Sub StatusbarDisplay()
        Try
            If objMain.tcMain.SelectedTabPage.Tag <> "<New Tab>" AndAlso objMain.tcMain.SelectedTabPage.Tag <> "<Task>" AndAlso objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                If objMain.gvActiveView.RowCount = 0 Then
                    objMain.barStaticTotal.Caption = "Total Objects: 0 "
                    Exit Sub
                End If
                ' Nodes tagged DV or LC skip the ".." check and report the raw row count.
                If (objMain.trvExplorer.FocusedNode.Tag = "DV" Or objMain.trvExplorer.FocusedNode.Tag = "LC") Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                Else
                    If objMain.gvActiveView.GetRowCellValue(0, "Name") = ".." Then
                        objMain.barStaticTotal.Caption = "Total Objects: " & IIf((objMain.gvActiveView.RowCount - 1) < 0, 0, (objMain.gvActiveView.RowCount - 1))
                    Else
                        objMain.barStaticTotal.Caption = "Total Objects: " & CInt((objMain.gvActiveView.RowCount))
                    End If
                End If
            Else
                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & CInt((objMain.gvActiveView.RowCount))
                Else
                    objMain.barStaticTotal.Caption = ""
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks a licence key made of five 5-character groups; every failed rule returns False right
    ''' away. The catch block only shows the error and does not log it, returning the default,
    ''' False.
    ''' </summary>
    Public Function ValidateKey(ByVal strKey1 As String, ByVal strKey2 As String, ByVal strKey3 As String, ByVal strKey4 As String, ByVal strKey5 As String) As Boolean
        Dim strKey As String
        Dim strKey_A As String
        Dim strKey_B As String
        Dim strKey_C As String
        Dim intPos As Integer
        Try
            '----- Check Empty Value -----
            If Trim(strKey1) = "" Or Trim(strKey2) = "" Or Trim(strKey3) = "" Or Trim(strKey4) = "" Or Trim(strKey5) = "" Then
                ValidateKey = False
                Exit Function
            End If

            '----- Check length of key -----
            If Len(strKey1) <> 5 Or Len(strKey2) <> 5 Or Len(strKey3) <> 5 Or Len(strKey4) <> 5 Or Len(strKey5) <> 5 Then
                ValidateKey = False
                Exit Function
            End If

            '----- Check compare key and LSB of key5 -----
            If Not Mid(strKey1, 1, 1) = Microsoft.VisualBasic.Right(strKey5, 1) Then
                ' The first character of group 1 must equal the last character of group 5.
                ValidateKey = False
                Exit Function
            End If

            '----- Main validation -----
            strKey = strKey1 & strKey2 & strKey3 & strKey4 & strKey5

            ' Across the 25 joined characters, strKey_A takes positions 1-3, 6-7, 9, 14-16 and 19
            ' (ten characters). strKey_B takes positions 4-5, 8, 10-13, 17-18 and 20 (ten
            ' characters). strKey_C is positions 21-25.
            strKey_A = Mid(strKey, 1, 3) & Mid(strKey, 6, 2) & Mid(strKey, 9, 1) & Mid(strKey, 14, 3) & Mid(strKey, 19, 1)

            strKey_B = Mid(strKey, 4, 2) & Mid(strKey, 8, 1) & Mid(strKey, 10, 4) & Mid(strKey, 17, 2) & Mid(strKey, 20, 1)

            strKey_C = Microsoft.VisualBasic.Right(strKey, 5)

            ' Three cross checks come next: the first character of C must match the fifth of A,
            ' the second of C must match the first of B, and the last of C must match the first of
            ' A.
            If Not Mid(strKey_C, 1, 1) = Mid(strKey_A, 5, 1) Then
                ValidateKey = False
                Exit Function
            End If

            If Not Mid(strKey_C, 2, 1) = Mid(strKey_B, 1, 1) Then
                ValidateKey = False
                Exit Function
            End If

            If Not Microsoft.VisualBasic.Right(strKey_C, 1) = Mid(strKey_A, 1, 1) Then
                ValidateKey = False
                Exit Function
            End If

            ' Both strings start as Nothing, which VB concatenation treats as an empty string.
            Dim strToInt As String
            Dim strCompare As String

            ' Each character of B contributes the last digit of (its code minus the code of "A").
            ' For example, "D" gives 68-65=3, so "3". The digit "0" gives -17, whose last
            ' character is "7".
            For intPos = 1 To Len(strKey_B)
                strToInt = strToInt & Microsoft.VisualBasic.Right(CStr(Asc(Mid$(strKey_B, intPos, 1)) - Asc("A")), 1)
            Next
            ' Each character of A contributes the last digit of its own character code, and the
            ' two ten-digit strings must be identical. For example, "S" (83) in A pairs with "D"
            ' in B, since both give 3.
            For intPos = 1 To Len(strKey_A)
                strCompare = strCompare & Microsoft.VisualBasic.Right(CStr(Asc(Mid$(strKey_A, intPos, 1))), 1)
            Next

            If Not strToInt = strCompare Then
                ValidateKey = False
                Exit Function
            End If

            Dim intValue As Integer
            ' Sums the same ten B digits, so intValue lies between 0 and 90.
            For intPos = 1 To Len(strKey_B)
                intValue = intValue + CInt(Microsoft.VisualBasic.Right(CStr(Asc(Mid$(strKey_B, intPos, 1)) - Asc("A")), 1))
            Next
            strToInt = CStr(intValue)

            strKey_C = Mid(strKey_C, 3, 2)
            ' Characters 3 and 4 of C are converted with the same minus-"A" last-digit rule into a
            ' two-digit string. Reversed, that string must equal the decimal text of the sum. A
            ' sum below 10 has only one digit and so can never match.
            strKey_C = CStr(Microsoft.VisualBasic.Right((CStr(Asc(Mid(strKey_C, 1, 1)) - Asc("A"))), 1) & _
                        Microsoft.VisualBasic.Right((CStr(Asc(Mid(strKey_C, 2, 1)) - Asc("A"))), 1))

            If strToInt = ReverseString((strKey_C)) Then
                ValidateKey = True
            Else
                ValidateKey = False
            End If
        Catch ex As Exception
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns the input with its UTF-16 characters in reverse order, for example "12" becomes
    ''' "21". ValidateKey uses it for its final comparison.
    ''' </summary>
    Public Function ReverseString(ByVal strOrigionalText As String) As String
        Dim charArray As Char()
        Try


            charArray = strOrigionalText.ToCharArray()
            Array.Reverse(charArray)
            strOrigionalText = New String(charArray)
            Return strOrigionalText
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Checks the licence stored in the DVPKEY registry value at startup. With no key, it shows the
    ''' registration form, either with the remaining trial days or in expired form. With a key, it
    ''' decrypts it and either shows the form, ends the application, or marks the product
    ''' registered. Any exception is logged and also ends the application.
    ''' </summary>
    Public Sub ProductRegistration()
        Try
            ' Under Option Strict Off, a missing value (Nothing) compares equal to "", so an
            ' absent key and an empty key both lead to the registration form.
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY") = "" Then
                frmReg = New frmRegister
                If IsTrialPeriodExpired() = False Then

                    frmReg.lblTrialPeriod.Text = "This trial period will expire in " & leftDays & " days"
                    frmReg.lblTrialPeriod1.Text = "This trial period will expire in " & leftDays & " days"
                    frmReg.ShowDialog()
                    frmReg = Nothing
                Else
                    ' For an expired trial, the trial button is hidden and the Support and OK
                    ' buttons are moved to new fixed positions.
                    frmReg.btnTrail.Visible = False
                    frmReg.lblTrialPeriod.Text = "Your trial period has expired"
                    frmReg.lblTrialPeriod1.Text = "Your trial period has expired"
                    frmReg.btnSupport.Location = New Point(310, 7)
                    frmReg.btnOk.Location = New Point(392, 7)

                    frmReg.ShowDialog()

                    frmReg = Nothing
                End If
            Else
                strEncryptedKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
                strDecryptedKey = Decrypt(strEncryptedKey, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)

                ' When the module flag blnDecrypt is set, the form is shown again instead of
                ' validating the key.
                If blnDecrypt Then
                    frmReg = New frmRegister
                    frmReg.ShowDialog()
                    frmReg = Nothing
                ElseIf Not ValidateKey(strDecryptedKey.Substring(0, 5), strDecryptedKey.Substring(5, 5), _
                                         strDecryptedKey.Substring(10, 5), strDecryptedKey.Substring(15, 5), _
                                          strDecryptedKey.Substring(20, 5)) Then
                    End
                Else

                    ' The key has passed ValidateKey. Its 25 decrypted characters are split into
                    ' five groups of 5 starting at offsets 0, 5, 10, 15 and 20. A shorter key
                    ' makes Substring throw, and the catch block then ends the application.
                    blnRegister = True
                    StrCompanyName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPUSER")
                    If StrCompanyName Is Nothing Then
                    Else
                        ' The stored company name is decrypted with the same parameters as the
                        ' key, but only when the value is present and not empty.
                        If StrCompanyName <> "" Then
                            StrCompanyName = Decrypt(StrCompanyName, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                        End If
                    End If

                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            End
        End Try
    End Sub


End Module
End Namespace
