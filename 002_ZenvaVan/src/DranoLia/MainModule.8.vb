' Manages the program's trial and registration state, its two background Windows services, and a
' few per-user default settings, all through the registry and the module-level ServiceController
' objects serFirebird and docsIndexer. IsTrialPeriodExpired reads encrypted install values and
' sets the module-level leftDays, which SlientRegistration then shows on the registration form
' before writing that form's handle back to the registry. The service routines start the database
' service before the indexer and stop them in the reverse order, polling status every 100 ms. The
' optimisation pair disposes objDB before the services stop and builds a new one after they start
' again. Every protected registry value passes through Encrypt and Decrypt with the same fixed
' arguments, so a value written by one routine can be read by the others.
Option Strict Off
Option Explicit On 

Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Drawing

Namespace DranoLia
Partial Module MainModule

    ''' <summary>
    ''' Returns False only while the decrypted flag is "FALSE" and the stored install date still
    ''' falls inside the 30-day window; every other path, including any exception, reports expired.
    ''' It also sets leftDays, which callers read after a False result.
    ''' </summary>
    Public Function IsTrialPeriodExpired() As Boolean

        Try

            Dim InstallDate, InstallFlag, InstallVer As String
            Dim dtKeyDate, dtNow As Date
            Const trialdays As Short = 30

            Dim strVersion As String

            ' If the product key is absent, OpenSubKey returns Nothing and GetValue throws, so the
            ' Catch below reports expired.
            strVersion = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\Dvpro", False).GetValue("version")

            ' When the trial key does not exist yet, it is created with today's date and a "TRUE"
            ' flag, and the check reports expired at once; no InstallVer value is written on this
            ' path.
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK") Is Nothing Then

                InstallDate = Encrypt(Format(Today, "MM/dd/yyyy"), "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", InstallDate)
                InstallFlag = Encrypt("TRUE", "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", InstallFlag)
                Return True
            End If

            ' Registry value names are case-insensitive, so "InstallDate" here reads the value
            ' written above as "INSTALLDATE", and likewise for the flag.
            InstallDate = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK", False).GetValue("InstallDate")
            InstallDate = Decrypt(InstallDate, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)

            InstallFlag = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK", False).GetValue("InstallFlag")
            InstallFlag = Decrypt(InstallFlag, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)

            InstallVer = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK", False).GetValue("InstallVer")
            InstallVer = Decrypt(InstallVer, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)


            ' A missing value for any of the three settings counts as expired.
            If InstallDate Is Nothing Then Return True
            If InstallFlag Is Nothing Then Return True
            If InstallVer Is Nothing Then Return True


            Select Case InstallFlag

                Case "FALSE"

                    Dim strM As Byte
                    ' The stored text is in MM/dd/yyyy form, so the month is at offset 0, the day
                    ' at 3 and the year at 6; with Option Strict Off the substrings convert
                    ' implicitly, and non-numeric text throws into the Catch.
                    strM = InstallDate.Substring(0, 2)

                    Dim strD As Byte
                    strD = InstallDate.Substring(3, 2)

                    Dim strY As Short
                    strY = InstallDate.Substring(6, 4)

                    dtNow = Today

                    Dim dtOptimize As New Date(strY, strM, strD)

                    dtKeyDate = dtOptimize

                    ' leftDays is the number of days from today to the install date plus 30: an
                    ' install date of today gives 30, ten days ago gives 20, and thirty days ago
                    ' gives 0.
                    leftDays = DateDiff(DateInterval.Day, dtNow, dtKeyDate.AddDays(trialdays))

                    ' Zero or less means the window has passed. Above 31 means the stored date
                    ' lies more than a day in the future; five days ahead gives 35. Both cases
                    ' rewrite the flag to "TRUE", so later calls leave through the "TRUE" case
                    ' without date arithmetic.
                    If leftDays <= 0 Or leftDays > 31 Then

                        InstallFlag = Encrypt("TRUE", "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)
                        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", InstallFlag)
                        Return True
                    Else

                        Return False
                    End If

                Case "TRUE"
                    Return True

                Case Else

                    Return True

            End Select


        Catch ex As Exception

            ' A missing key, an unreadable value or a bad date all end here, and the trial is then
            ' treated as expired.
            WriteLog(ex.ToString())

            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            Return True

        End Try

    End Function

    ''' <summary>
    ''' Chooses the startup registration state. With no stored key, it builds the registration form
    ''' and fills in its trial labels. With a key, it decrypts and validates it, loads the company
    ''' name, and finally records in the registry whether a form was created.
    ''' </summary>
    Public Sub SlientRegistration()

        Try

            ' Under VB string comparison a missing value (Nothing) equals "", so an absent DVPKEY
            ' also takes the unregistered branch.
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY") = "" Then
                frmReg = New frmRegister(True)
                ' The labels are filled after this call because it is what sets leftDays.
                If Not IsTrialPeriodExpired() Then
                    frmReg.lblTrialPeriod.Text = "This trial period will expire in " & leftDays & " days"
                    frmReg.lblTrialPeriod1.Text = "This trial period will expire in " & leftDays & " days"
                Else
                    ' On expiry the trial button is hidden and the two remaining buttons are moved
                    ' to fixed positions to close the gap.
                    frmReg.btnTrail.Visible = False
                    frmReg.lblTrialPeriod.Text = "Your trial period has expired"
                    frmReg.lblTrialPeriod1.Text = "Your trial period has expired"
                    frmReg.btnSupport.Location = New Point(310, 7)
                    frmReg.btnOk.Location = New Point(392, 7)

                End If
            Else

                strEncryptedKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
                strDecryptedKey = Decrypt(strEncryptedKey, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)

                ' blnDecrypt is read straight after Decrypt; when it is True the registration form
                ' is created instead of the key being validated.
                If blnDecrypt = True Then

                    frmReg = New frmRegister(True)

                Else

                    ' The key is split into five 5-character groups at offsets 0, 5, 10, 15 and
                    ' 20, so it needs at least 25 characters; shorter text makes Substring throw
                    ' into the Catch. If ValidateKey rejects the key, End terminates the whole
                    ' application.
                    If ValidateKey(strDecryptedKey.Substring(0, 5), strDecryptedKey.Substring(5, 5), strDecryptedKey.Substring(10, 5), strDecryptedKey.Substring(15, 5), strDecryptedKey.Substring(20, 5)) = True Then

                        blnRegister = True
                        StrCompanyName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPUSER")
                        StrCompanyName = Decrypt(StrCompanyName, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)

                    Else
                        End
                    End If


                End If


            End If

            ' RegHandle holds the form's window handle, or the literal text "Nothing" when no form
            ' exists; reading Handle creates the window if needed. blnRegistration is set only in
            ' the form case.
            If frmReg IsNot Nothing Then
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("RegHandle", frmReg.Handle)
                blnRegistration = True
            Else
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("RegHandle", "Nothing")
            End If

        Catch ex As Exception

            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Sub

    Public Sub Start_Service()

        Try

            ' The database service starts before the indexer. Each wait loop polls every 100 ms
            ' until the service reports Running; the database wait also ends if it stops again.
            serFirebird.Refresh()
            If serFirebird.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                serFirebird.Start()
                serFirebird.Refresh()
                While serFirebird.Status <> ServiceProcess.ServiceControllerStatus.Running AndAlso serFirebird.Status <> ServiceProcess.ServiceControllerStatus.Stopped
                    Threading.Thread.Sleep(100)
                    serFirebird.Refresh()
                End While
            End If
            ' This fixed pause runs even when the database service was already running, so the
            ' indexer is never started immediately after the check.
            System.Threading.Thread.Sleep(100)
            Threading.Thread.SpinWait(10000)

            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                docsIndexer.Start()
                ' Unlike the database wait, this loop ends only when the service reports Running.
                While docsIndexer.Status <> ServiceProcess.ServiceControllerStatus.Running
                    Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Starts only the indexer. A service in a pending state is left alone because only Stopped
    ''' triggers Start.
    ''' </summary>
    Public Sub Start_OCR()

        Try

            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                docsIndexer.Start()
                While docsIndexer.Status <> ServiceProcess.ServiceControllerStatus.Running
                    Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While
            End If

            System.Threading.Thread.Sleep(100)

        Catch ex As Exception
            WriteLog(ex.ToString())
            ' When the service cannot be opened for lack of rights, the user is told to rerun
            ' elevated and the exception goes back to the caller; other errors are only logged and
            ' optionally shown.
            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer") > 0 Then
                XtraMessageBox.Show("Your UAC control is preventing Melranex from performing this operation. To perform this operation, exit the current instance from the File > Exit menu " + Chr(13) + Chr(10) + "and then restart Melranex by right-clicking on Melranex icon on the Desktop (or in start menu)  and selecting  'Run as Administrator' from the pop up menu.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Throw ex
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses WMI to switch a disabled indexer service to automatic start, then starts it; any error
    ''' Start_OCR passes back is caught here and only logged.
    ''' </summary>
    Public Sub Enable_OCR()
        Try
            Dim objService As New System.Management.ManagementObject("Win32_Service.Name='MelranexOCRPro'")
            objService.Get()
            If objService("StartMode").ToString = "Disabled" Then
                Dim objProperties As System.Management.ManagementBaseObject = objService.GetMethodParameters("ChangeStartMode")
                objProperties("StartMode") = "Automatic"
                Dim objResults As System.Management.ManagementBaseObject = objService.InvokeMethod("ChangeStartMode", objProperties, Nothing)
            End If
            objService.Dispose()
            Start_OCR()
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Stops the indexer first, then disables it through WMI.
    ''' </summary>
    Public Sub Disable_OCR()
        Try
            Stop_OCR()
            Dim objService As New System.Management.ManagementObject("Win32_Service.Name='MelranexOCRPro'")
            objService.Get()
            ' WMI reports automatic start as "Auto" while ChangeStartMode takes "Automatic"; a
            ' service in Manual mode is left unchanged.
            If objService("StartMode").ToString = "Auto" Then
                Dim objProperties As System.Management.ManagementBaseObject = objService.GetMethodParameters("ChangeStartMode")
                objProperties("StartMode") = "Disabled"
                Dim objResults As System.Management.ManagementBaseObject = objService.InvokeMethod("ChangeStartMode", objProperties, Nothing)
            End If
            objService.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Waits until the indexer reports Stopped; a service that is not Running, including one that
    ''' is still starting, is not stopped.
    ''' </summary>
    Public Sub Stop_OCR()
        Try

            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceProcess.ServiceControllerStatus.Running Then
                docsIndexer.Stop()
                While docsIndexer.Status <> ServiceProcess.ServiceControllerStatus.Stopped
                    Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While

            End If
            System.Threading.Thread.Sleep(100)

        Catch ex As Exception

            WriteLog(ex.ToString())
            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer") > 0 Then
                XtraMessageBox.Show("Your UAC control is preventing Melranex from performing this operation. To perform this operation, exit the current instance from the File > Exit menu " + Chr(13) + Chr(10) + "and then restart Melranex by right-clicking on Melranex icon on the Desktop (or in start menu)  and selecting  'Run as Administrator' from the pop up menu.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Throw ex
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Stops the indexer, then the database service, which is the reverse of the start order.
    ''' Callers passing True skip the objDB disposal and keep ownership of the connection
    ''' themselves.
    ''' </summary>
    Public Sub Stop_Service(Optional ByVal blnMainModule As Boolean = False)

        Try

            If blnMainModule = False Then
                ' The connection is closed before the database service stops so the service is not
                ' stopped underneath an open connection.
                objDB.Dispose()
            End If

            docsIndexer.Refresh()

            If docsIndexer.Status = ServiceProcess.ServiceControllerStatus.Running Then
                docsIndexer.Stop()
                While docsIndexer.Status <> ServiceProcess.ServiceControllerStatus.Stopped
                    Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While

            End If


            serFirebird.Refresh()
            If serFirebird.Status = ServiceProcess.ServiceControllerStatus.Running Then
                serFirebird.Stop()
                While serFirebird.Status <> ServiceProcess.ServiceControllerStatus.Stopped
                    Threading.Thread.Sleep(100)
                    serFirebird.Refresh()

                End While
            End If

            Threading.Thread.SpinWait(10000)

        Catch ex As Exception

            WriteLog(ex.ToString())
            ' The rights error shows the elevation dialog and is rethrown, so callers such as
            ' RestoreOptimization_StopService receive it.
            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer") > 0 Then
                XtraMessageBox.Show("Your UAC control is preventing Melranex from performing this operation. To perform this operation, exit the current instance from the File > Exit menu " + Chr(13) + Chr(10) + "and then restart Melranex by right-clicking on Melranex icon on the Desktop (or in start menu)  and selecting  'Run as Administrator' from the pop up menu.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Throw ex
            End If

            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Brings the services back up and replaces objDB with a fresh connection built from
    ''' connectionString.
    ''' </summary>
    Public Sub RestoreOptimization_StartService()

        Try

            ' Pending UI messages are processed before the blocking service waits begin.
            Application.DoEvents()

            Start_Service()

            ' The connection being replaced is closed, so it holds the database no longer.
            objDB.Dispose()
            objDB = New clsDBOperation(connectionString)

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Closes the connection and clears pools, stops both services, then starts the database
    ''' service again, so only the indexer remains stopped afterwards.
    ''' </summary>
    Public Sub RestoreOptimization_StopService()

        Try

            ' Errors while closing the connection are swallowed so they cannot prevent the
            ' services from being stopped.
            Try
                objDB.Dispose()
                ' Pooled connections stay attached where the database service is not restarted (Mono).
                FirebirdSql.Data.FirebirdClient.FbConnection.ClearAllPools()
            Catch ex As Exception

            End Try

            ' Called with the default False, so Stop_Service disposes objDB a second time.
            Stop_Service()

            serFirebird.Refresh()
            If serFirebird.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                serFirebird.Start()
                serFirebird.Refresh()
                While serFirebird.Status <> ServiceProcess.ServiceControllerStatus.Running AndAlso serFirebird.Status <> ServiceProcess.ServiceControllerStatus.Stopped
                    Threading.Thread.Sleep(100)
                    serFirebird.Refresh()
                End While

            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            ' Stop_Service has already shown the elevation dialog for this error, so here it is
            ' only rethrown.
            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer") > 0 Then
                Throw ex
            End If

            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Compares dbversion from the setting row with SR_NO = 1 against strSoftVersion. A mismatch
    ''' shows the GN7, GN8 and GN9 messages and ends the application, and a closed connection counts
    ''' as a match.
    ''' </summary>
    Private Function IsCorrectDB() As Boolean

        Try

            Try

                If objDB.blnConOpen = True Then

                    Try

                        strDBVersion = objDB.cmdExecuteScalar("Select dbversion from setting where SR_NO = 1", False)
                        If strSoftVersion <> strDBVersion Then
                            XtraMessageBox.Show(Message("GN7") & "V" & strDBVersion & Message("GN8") & "V" & strSoftVersion & Chr(13) + Chr(10) & Message("GN9"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End
                            Return False
                        End If

                        Return True

                    Catch ex As Exception
                        WriteLog(ex.ToString())
                    End Try

                Else
                    Return True
                End If

            Catch ex As Exception
                WriteLog(ex.ToString())

                If Show_Error Then
                    MsgBox(ex.ToString)
                End If

                Return True

            End Try

        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Writes defaults under the current user's key for the chosen module. The enum name is
    ''' lowercased before matching, so only "backup" and "export" write anything; CreateSubKey opens
    ''' the key or creates it.
    ''' </summary>
    Public Sub ApplicationDefaultSettings(ByVal strModule As Modules)

        Try

            Select Case strModule.ToString.ToLower

                Case "backup"

                    ' Backup and scheduled backup default to the user's Documents folder, and the
                    ' restore location starts empty.
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("BackupLocation", System.Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("RestoreLocation", "")
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("schBackupFileName", "Melranex Backup")
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("schBackupLocation", System.Environment.GetFolderPath(Environment.SpecialFolder.Personal))

                Case "export"

                    ' "-1" is written as the burning-device default and both write speeds start
                    ' empty.
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("BurningDevice", "-1")
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("FinalizeDisk", "false")
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("CDWriteSpeed", "")
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro").SetValue("DVDWriteSpeed", "")

            End Select


        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Shows the optimisation dialog when today is on or after the next-due date stored in
    ''' "optimize" in MM/dd/yyyy form. When the user confirms, that date moves forward by
    ''' optimizeDays.
    ''' </summary>
    Public Sub OptimizeRepo()

        Try

            Dim strOptimize_Date, strOptimize_Days As String
            Dim strOpt_DD, strOpt_MM, strOpt_YY As Integer
            Dim dtOptimize As System.DateTime

            strOptimize_Date = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("optimize")
            strOptimize_Days = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("optimizeDays")

            ' Mid is 1-based, so positions 1, 4 and 7 match the 0, 3 and 6 offsets used elsewhere;
            ' malformed text fails conversion and is only logged.
            strOpt_MM = Mid(strOptimize_Date, 1, 2)
            strOpt_DD = Mid(strOptimize_Date, 4, 2)
            strOpt_YY = Mid(strOptimize_Date, 7, 4)

            dtOptimize = New DateTime(strOpt_YY, strOpt_MM, strOpt_DD)

            If DateTime.Compare(Today.Date, dtOptimize) >= 0 Then

                Dim objOpt As frmOptimize

                objOpt = New frmOptimize

                If objOpt.ShowDialog = Windows.Forms.DialogResult.OK Then

                    ' The new due date counts from the stored date, not from today: a date 10 days
                    ' overdue with optimizeDays 7 becomes 3 days overdue, so the dialog appears
                    ' again on the next call.
                    dtOptimize = DateAdd(DateInterval.Day, CDbl(strOptimize_Days), dtOptimize)

                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimize", Format(dtOptimize, "MM/dd/yyyy"))
                End If

            End If


        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Reads the decrypted OFLAG state and sets the remaining OCR page allowance iOcrPg and the OCR
    ''' status bar items to match. An unknown state is reset to "TWO" with a stored count of 100.
    ''' </summary>
    Public Sub OCRLicenseKey()

        Try

            Dim strFlag As String
            Dim RegKey5(4), strOCRER As String
            Dim nn, pp As Int16

            strFlag = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")
            strFlag = Decrypt(strFlag, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)

            Select Case strFlag

                Case "ONE"

                    OCR_PageCount = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Opcnt")
                    OCR_PageCount = Decrypt(OCR_PageCount, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)

                    ' For "ONE" the stored value is pages used: "30" gives 70 remaining, and Val
                    ' of non-numeric text gives 0, so 100 remain.
                    If OCR_PageCount Is Nothing = False Then
                        iOcrPg = (100 - Val(OCR_PageCount))
                    End If

                Case "TWO"

                    ' "TWO" leaves no pages remaining.
                    iOcrPg = 0

                Case "THREE"

                    ' "THREE" is the registered state: the status item is hidden and the decrypted
                    ' OCRKey is read.
                    objMain.BarstaticOcr.Visibility = BarItemVisibility.Never
                    strOCRER = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKey")
                    strOCRER = Decrypt(strOCRER, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)

                    If strOCRER Is Nothing = False Then
                        pp = 0

                        ' The key is cut into 5-character groups stored in RegKey5, which has
                        ' indices 0 to 4, so a key of more than 25 characters overflows the array
                        ' and lands in the Catch.
                        For nn = 1 To CShort(strOCRER.Trim.Length) Step 5
                            RegKey5(pp) = Mid$(strOCRER, nn, 5)
                            pp += 1
                        Next nn

                        blnOCR_Register = True
                    Else
                        ' A missing key falls back to the unregistered state: both menu items are
                        ' shown, the count is set to 100 and OFLAG becomes "TWO", so the next call
                        ' takes the "TWO" case.
                        iOcrPg = 0
                        objMain.BarstaticOcr.Visibility = BarItemVisibility.Always
                        objMain.mnuActivateMelranexOCR.Visibility = BarItemVisibility.Always
                        OCR_PageCount = Encrypt("100", "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)
                        Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", OCR_PageCount)
                        Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", Encrypt("TWO", "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192))
                    End If


                Case Else

                    ' Any other flag value, including one that fails to decrypt, gets the same
                    ' reset except that the activation menu item is left as it is.
                    iOcrPg = 0
                    objMain.BarstaticOcr.Visibility = BarItemVisibility.Always
                    OCR_PageCount = Encrypt("100", "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", OCR_PageCount)
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", Encrypt("TWO", "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192))

            End Select

        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

End Module
End Namespace
