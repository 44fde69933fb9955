Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.DirectoryServices
Imports DevExpress.XtraEditors
Imports GalbeRio

''' <summary>
''' Collects a documents folder on a local or removable drive, works out how far Windows Search
''' setup has progressed, writes the chosen configuration under a HKLM registry key, and then hands
''' off to a modal status dialog. Load stores the search version and service status in fields, and
''' btnOk_Click later turns them into the search engine status code that it writes to the registry.
''' The browse button and OK both use a WMI drive-type lookup to reject UNC paths and network
''' drives, and they record in shared flags whether a data folder and database file already exist.
''' The installer helpers read a download link from a web response's headers, stream the package
''' into the startup folder, run it silently, wait for it to exit and then delete it. Cancel kills
''' processes found by name and ends the application.
''' </summary>
Public Class frmSetup
    ''' <summary>
    ''' Set on Load and compared with "notFound" and "Stopped" in btnOk_Click; btnOk_Click treats
    ''' any other value as a running service.
    ''' </summary>
    Dim serviceStatus As String
    ''' <summary>
    ''' Search version read on Load; a value below 3 is handled the same as a missing service, both
    ''' here and in btnOk_Click.
    ''' </summary>
    Dim winSerRegV As Short
    ''' <summary>
    ''' Set by the browse handler and by OK. blnDBExists is recomputed only when the data folder
    ''' exists, so when the folder is missing it keeps its earlier value, which starts as False.
    ''' </summary>
    Dim blnDBExists, blnDocsExists As Boolean
    ''' <summary>
    ''' Created in btnOk_Click after the registry is written and shown modally at this form's
    ''' location.
    ''' </summary>
    Private frmSetupStatus As setupStatus
    ''' <summary>
    ''' Win32 error codes that UNCPath compares against the return value of WNetGetConnection.
    ''' </summary>
    Const ERROR_BAD_DEVICE As Long = 1200
    Const ERROR_CONNECTION_UNAVAIL As Long = 1201
    Const ERROR_EXTENDED_ERROR As Long = 1208
    Const ERROR_MORE_DATA = 234
    Const ERROR_NOT_SUPPORTED As Long = 50
    Const ERROR_NO_NET_OR_BAD_PATH As Long = 1203
    Const ERROR_NO_NETWORK As Long = 1222
    Const ERROR_NOT_CONNECTED As Long = 2250
    Const NO_ERROR = 0

    ''' <summary>
    ''' Uses the ANSI entry point to fill the StringBuilder with the remote name of a mapped local
    ''' device such as "Z:". cbRemoteName passes in the buffer size and can come back changed.
    ''' </summary>
    Private Declare Function WNetGetConnection _
    Lib "mpr.dll" _
    Alias "WNetGetConnectionA" _
    (ByVal lpszLocalName As String, _
     ByVal lpszRemoteName As System.Text.StringBuilder, _
     ByRef cbRemoteName As Integer) _
    As Integer

    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            winSerRegV = CheckWinSearchVersion()
            serviceStatus = CheckWinSearchServiceStatus()
            ' When the service is missing or older than version 3, the search-engine panel is
            ' hidden. Otherwise the plain panel is hidden and the search-engine panel is shown.
            If (serviceStatus = "notFound" OrElse winSerRegV < 3) Then
                Me.pnl_docs_ws_se.Visible = False
            Else
                Me.pnl_docs_ws.Visible = False
                Me.pnl_docs_ws_se.Visible = True
            End If
        Catch ex As Exception
            ' Every failure is logged, and the full exception text is shown only when the global
            ' show_error flag is on.
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when Directory.Exists confirms the folder. A missing folder or an
    ''' exception gives False, and the exception is logged first.
    ''' </summary>
    Public Function chkPathExist(ByVal strSelectedPath As String) As Boolean
        Try
            If Directory.Exists(strSelectedPath) Then
                chkPathExist = True
                Exit Function
            Else
                chkPathExist = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            chkPathExist = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Resolves the drive letter of strPath to the network share it is mapped to. The function's
    ''' result is whatever the buffer holds, whatever code the call returns. An exception is logged,
    ''' and the function then returns Nothing.
    ''' </summary>
    Public Function UNCPath(ByVal strPath As String, ByVal docspath As String) As String
        Dim lReturn As String
        Dim lResult As String
        Dim lSize As Integer = 255
        Try


            Dim lpRemoteName As System.Text.StringBuilder
            lpRemoteName = New System.Text.StringBuilder(lSize)
            ' Only the first two characters are passed, so "Z:\Docs" asks about "Z:". lSize goes
            ' in ByRef as 255.
            lReturn = WNetGetConnection(Strings.Left(strPath, 2), lpRemoteName, lSize)
            Select Case lReturn
                Case ERROR_BAD_DEVICE
                    lResult = "Error: Bad Device"
                Case ERROR_CONNECTION_UNAVAIL
                    lResult = "Error: Connection Un-Available"
                Case ERROR_EXTENDED_ERROR
                    lResult = "Error: Extended Error"
                Case ERROR_MORE_DATA
                    lResult = "Error: More Data"
                Case ERROR_NOT_SUPPORTED
                    lResult = "Error: Feature not Supported"
                Case ERROR_NO_NET_OR_BAD_PATH
                    lResult = "Error: No Network Available or Bad Path"
                Case ERROR_NO_NETWORK
                    lResult = "Error: No Network Available"
                Case ERROR_NOT_CONNECTED
                    lResult = "Error: Not Connected"
                Case NO_ERROR
            End Select
            ' A non-blank buffer holds the remote path, for example \\server\share. A blank one
            ' also logs the documents path for diagnosis, and the blank text is returned.
            If lpRemoteName.ToString.Trim <> "" Then
                UNCPath = lpRemoteName.ToString
            Else
                WriteLogServer("Docs Path is :" & docspath)
                UNCPath = lpRemoteName.ToString
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds a mask with one asterisk per character of val, so "abc" becomes "***".
    ''' </summary>
    Public Function getPasswordString(ByVal val As String) As String
        Dim result As String
        Try
            Dim i As Integer
            For i = 0 To val.Length - 1
                result = result + "*"
            Next
            getPasswordString = result
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns False for UNC paths and for paths on drives that WMI reports as type 4 (network).
    ''' Any exception also gives False, for example Substring throwing on a path shorter than two
    ''' characters.
    ''' </summary>
    Private Function chkNetworkValidation() As Boolean
        Dim strPath As String = Me.txtDocs_Location.Text.Trim
        Try
            If Me.txtDocs_Location.Text.Trim.StartsWith("\\") Then
                Return False
            End If

            ' For "D:\Docs" this passes "D:", which is the DeviceID format that Win32_LogicalDisk
            ' uses.
            Dim drive_type As String = GetDriveType(strPath.Substring(0, 2))
            If drive_type = "4" Then
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the Win32_LogicalDisk instance for the drive through WMI and returns its DriveType
    ''' code. The description text is used only in the log line. Because of On Error Resume Next, a
    ''' failed lookup does not throw, and callers get a value that matches none of the codes they
    ''' accept. Callers compare the result as a string, so a local disk comes back as "3".
    ''' </summary>
    Function GetDriveType(ByVal DriveLetter As String) As Integer
        On Error Resume Next
        Dim colDisks As Management.ManagementObject
        Dim strDesc, strDType As String
        colDisks = New Management.ManagementObject("win32_logicaldisk.deviceid=""" & DriveLetter & """")
        colDisks.Get()
        strDType = colDisks.Item("DriveType").ToString
        Select Case strDType
            Case "0" : strDesc = "Unknown"
            Case "1" : strDesc = "No Root Directory"
            Case "2" : strDesc = "Removable Disk"
            Case "3" : strDesc = "Local Disk"
            Case "4" : strDesc = "Network Drive"
            Case "5" : strDesc = "Compact Disc"
            Case "6" : strDesc = "RAM Disk"
            Case Else : strDesc = "Unknown"
        End Select
        colDisks = Nothing
        WriteLogServer("Disk drive type is " & strDType & " and description is " & strDesc)
        Return strDType
    End Function

    ''' <summary>
    ''' Copies the screen area under the form's bounds into a bitmap, saves it as a JPEG in a
    ''' subfolder of the temp path and returns the bitmap. Overlapping windows are captured too.
    ''' Save throws if that subfolder does not exist, and nothing here catches the error.
    ''' </summary>
    Private Function CaptureScreen() As Image
        Dim Left As Integer = Me.Location.X
        Dim Top As Integer = Me.Location.Y
        Dim Width As Integer = Me.Size.Width

        Dim myImage As Image
        Dim CapturedForm As New Rectangle(Left, Top, Width, Me.Size.Height)
        Dim form1gfx As Graphics
        Dim CapturedFormImage As New Bitmap(CapturedForm.Width, CapturedForm.Height)
        form1gfx = Graphics.FromImage(CapturedFormImage)
        With form1gfx
            .CopyFromScreen(Me.Location.X, Me.Location.Y, 0, 0, New Size(CapturedForm.Width, CapturedForm.Height))
        End With
        form1gfx.Dispose()
        CapturedFormImage.Save(Path.GetTempPath & "Melranex\DVConfigSummary.jpg", Imaging.ImageFormat.Jpeg)
        myImage = CapturedFormImage
        Return myImage
    End Function

    ''' <summary>
    ''' Chooses an installer by OS version and bitness, asks a web endpoint for the download link,
    ''' then downloads, runs and deletes the installer. Version 5.1 is XP, 5.2 is Server 2003 / XP
    ''' x64 and 6.0 is Vista.
    ''' </summary>
    Public Function InstallWindowsSearch() As Boolean
        Try
            Dim strLink As String
            Dim i As Integer
            Dim Request As HttpWebRequest
            Dim Response As HttpWebResponse
            Dim readin() As String

            Dim wcode As Integer
            Dim blnDownloaded As Boolean = True

            ' ProgramW6432 is defined only on 64-bit Windows, so a non-empty value selects the
            ' 64-bit package code.
            If (Trim(System.Environment.GetEnvironmentVariable("ProgramW6432")).Length > 0) Then
                wcode = 64
            Else
                wcode = 32
            End If

            Select Case System.Environment.OSVersion.Version.Major.ToString
                Case "5"
                    Select Case System.Environment.OSVersion.Version.Minor.ToString
                        Case "0"
                            ' Version 5.0 does nothing here, so the function returns the initial
                            ' True.
                            Exit Select
                        Case "1"
                            strLink = String.Empty
                            Try
                                ' url to request
                                Request = WebRequest.Create("http://downloads.vendor.example/windows search/WindowsSearchLink4.php?OS_str=XP&OS_type=" & wcode)

                                ' our response will be an HTTP response
                                Response = Request.GetResponse
                            Catch Ex As Exception
                                XtraMessageBox.Show("An error occurred while downloading file. Possibe causes:" & ControlChars.NewLine & _
                                     "1) File doesn't exist" & ControlChars.NewLine & _
                                    "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                InstallWindowsSearch = False
                                Exit Function
                            End Try
                            ' chunk our response into lines by splitting
                            readin = Split(Response.Headers.ToString, Chr(13) & Chr(10), , CompareMethod.Binary)

                            For i = 0 To readin.Length - 1
                                If readin(i) <> "" Then
                                    If StrComp(readin(i).Substring(0, 4).ToLower, "link", CompareMethod.Text) = 0 Then
                                        strLink = String.Empty
                                        strLink = readin(i).Substring(6)
                                        strLink = strLink.Trim
                                        Exit For
                                    End If
                                End If
                            Next
                            Response.Close()
                            Request.Abort()
                            Request = Nothing
                            ' If strLink still holds the String.Empty reference assigned before
                            ' the request, no link header was found and the method returns False.
                            If strLink IsNot String.Empty Then
                                ' DownloadWindowsSearch blocks until the installer exits, so the
                                ' file can be deleted afterwards. DoEvents lets pending UI
                                ' messages run first.
                                blnDownloaded = DownloadWindowsSearch(strLink, Application.StartupPath & "\WindowsDesktopSearch.exe")

                                Application.DoEvents()
                                If File.Exists(Application.StartupPath & "\WindowsDesktopSearch.exe") = True Then
                                    File.Delete(Application.StartupPath & "\WindowsDesktopSearch.exe")
                                End If
                            Else
                                InstallWindowsSearch = False
                                Exit Function
                            End If
                        Case "2"
                            strLink = String.Empty
                            Try
                                ' url to request
                                Request = WebRequest.Create("http://downloads.vendor.example/windows search/WindowsSearchLink4.php?OS_str=Win2K3&OS_type=" & wcode)
                                ' our response will be an HTTP response
                                Response = Request.GetResponse
                            Catch Ex As Exception
                                XtraMessageBox.Show("An error occurred while downloading file. Possibe causes:" & ControlChars.NewLine & _
                                "1) File doesn't exist" & ControlChars.NewLine & _
                                "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                InstallWindowsSearch = False
                                Exit Function
                            End Try

                            readin = Split(Response.Headers.ToString, Chr(13) & Chr(10), , CompareMethod.Binary)
                            For i = 0 To readin.Length - 1
                                If readin(i) <> "" Then

                                    If StrComp(readin(i).Substring(0, 4).ToLower, "link", CompareMethod.Text) = 0 Then
                                        strLink = String.Empty
                                        strLink = readin(i).Substring(6)
                                        strLink = strLink.Trim
                                        Exit For
                                    End If
                                End If
                            Next
                            Response.Close()
                            Request.Abort()
                            Request = Nothing
                            If strLink IsNot String.Empty Then
                                blnDownloaded = DownloadWindowsSearch(strLink, Application.StartupPath & "\WindowsDesktopSearch.exe")
                                Application.DoEvents()
                                If File.Exists(Application.StartupPath & "\WindowsDesktopSearch.exe") = True Then
                                    File.Delete(Application.StartupPath & "\WindowsDesktopSearch.exe")
                                End If
                            Else
                                InstallWindowsSearch = False
                                Exit Function
                            End If

                    End Select
                Case "6"
                    Select Case System.Environment.OSVersion.Version.Minor.ToString
                        Case "0"
                            strLink = String.Empty
                            Try
                                ' url to request
                                Request = WebRequest.Create("http://downloads.vendor.example/windows search/WindowsSearchLink4.php?OS_str=Vista&OS_type=" & wcode)

                                ' our response will be an HTTP response
                                Response = Request.GetResponse
                            Catch Ex As Exception
                                XtraMessageBox.Show("An error occurred while downloading file. Possibe causes:" & ControlChars.NewLine & _
                                     "1) File doesn't exist" & ControlChars.NewLine & _
                                    "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                InstallWindowsSearch = False
                                Exit Function
                            End Try
                            readin = Split(Response.Headers.ToString, Chr(13) & Chr(10), , CompareMethod.Binary)
                            For i = 0 To readin.Length - 1
                                If readin(i) <> "" Then
                                    If StrComp(readin(i).Substring(0, 4).ToLower, "link", CompareMethod.Text) = 0 Then
                                        strLink = String.Empty
                                        strLink = readin(i).Substring(6)
                                        strLink = strLink.Trim
                                        Exit For
                                    End If
                                End If
                            Next
                            Response.Close()
                            Request.Abort()
                            Request = Nothing
                            If strLink IsNot String.Empty Then
                                ' Vista gets a .msu update package instead of an .exe, under a
                                ' different file name in the startup folder.
                                blnDownloaded = DownloadWindowsSearch(strLink, Application.StartupPath & "\Windows6.0.msu")
                                Application.DoEvents()
                                If File.Exists(Application.StartupPath & "\Windows6.0.msu") = True Then
                                    File.Delete(Application.StartupPath & "\Windows6.0.msu")
                                End If
                            Else
                                InstallWindowsSearch = False
                                Exit Function
                            End If
                    End Select
                ' Major versions other than 5 and 6 return False. Major 6 with a minor version
                ' other than 0 falls through and returns True.
                Case Else
                    Return False
            End Select

            ' Reports the result of DownloadWindowsSearch, which covers both the download and the
            ' launch of the installer.
            Return blnDownloaded
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns an Object that holds a Boolean. It streams the
    ''' response to whereToSave in 4096-byte chunks, runs the saved file with "/Quiet" and waits for
    ''' it to exit. A failed request shows a message and returns False before any file is created.
    ''' </summary>
    Public Function DownloadWindowsSearch(ByVal fleName As String, ByVal whereToSave As String)
        Dim TotalSize As Integer
        Try
            Dim Size As Long
            Dim ContentSize As Integer
            Dim File As FileStream
            Dim Req As HttpWebRequest
            Dim Res As HttpWebResponse

            Dim Data() As Byte

            Try
                ' url to request
                Req = WebRequest.Create(fleName)

                ' our response will be an HTTP response
                Res = Req.GetResponse
            Catch Ex As Exception
                XtraMessageBox.Show("An error occurred while downloading file. Possibe causes:" & ControlChars.NewLine & _
                     "1) File doesn't exist" & ControlChars.NewLine & _
                    "2) Could not connect to the Internet", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            Size = Res.ContentLength

            ' FileMode.Create replaces any existing file of the same name.
            File = New FileStream(whereToSave, FileMode.Create)
            Try
1:          ReDim Data(4095)

            ' read data from the HTTP stream
            ContentSize = Res.GetResponseStream.Read(Data, 0, 4096)

            ' keep a running total of what has been read
            TotalSize += ContentSize
            ' anything read? then continue
            If ContentSize <> 0 Then

                ' write our read data into the file
                File.Write(Data, 0, ContentSize)
                ' Jumps back to label 1 until Read returns 0, which marks the end of the stream.
                ' DoEvents keeps the form repainting during a long download.
                Application.DoEvents()

                ' loop for more
                GoTo 1

            End If
            Res.GetResponseStream.Close()

            Finally
                ' flush the newly downloaded file to disk
                File.Close()
                ' Runs whether or not the read loop throws, so the file handle is released before
                ' the file is started or deleted.
                Res.Close()
            End Try

            Application.DoEvents()

            Try
                ' Process.Start uses the shell, so a .msu file is opened by its registered
                ' handler. WaitForExit blocks the UI thread until the installer finishes. A launch
                ' failure returns False.
                Dim myProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(whereToSave, "/Quiet")
                myProcess.WaitForExit()
            Catch
                Return False
            End Try
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the help page in the default browser. A failure is logged and shown only under
    ''' show_error.
    ''' </summary>
    Private Sub setupWC_HelpClick(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardButtonClickEventArgs)
        Try
            Process.Start("http://www.vendor.example/redir/dvp/Pro.ConfigWiz.Help.redir.htm")
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnDocs_LocationBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDocs_LocationBrowse.Click
        Try
            If Me.FolderBrowser.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim msg As String = Me.FolderBrowser.SelectedPath
                ' Selected paths longer than 52 characters switch the text box to right-to-left
                ' layout; shorter ones switch it back.
                If msg.ToString.Length > 52 Then
                    Me.txtDocs_Location.RightToLeft = Windows.Forms.RightToLeft.Yes
                Else
                    Me.txtDocs_Location.RightToLeft = Windows.Forms.RightToLeft.No
                End If
                ' UNC paths are rejected with the same SE25 message as mapped network drives, and
                ' the text box is cleared.
                If msg.StartsWith("\\") Then
                    XtraMessageBox.Show(Message("SE25"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtDocs_Location.Text = ""
                    Exit Sub
                End If

                Dim drive_type As String = GetDriveType(msg.Substring(0, 2))
                ' Only removable (2) and local (3) drives are accepted; network drives get SE25
                ' and every other type gets SE2.
                If drive_type = "3" OrElse drive_type = "2" Then
                    ' If the user picked a folder inside the data folder, the path is cut back to
                    ' its parent. For D:\Work followed by the data folder name, IndexOf points
                    ' just past "D:\Work\", and the -1 also drops that backslash, giving
                    ' "D:\Work". Directly under D:\ the result is "D:", so a backslash is added
                    ' back.
                    If InStr(msg, "DVPro Data") > 0 Then
                        msg = msg.Substring(0, msg.IndexOf("DVPro Data") - 1)
                        If msg.EndsWith(":") Then
                            msg = msg & "\"
                        End If
                    End If
                    txtDocs_Location.Text = msg.Trim
                    ' Checks for an existing data folder under the chosen location so the user is
                    ' told that existing data will be reused.
                    Dim dirDocs As New System.IO.DirectoryInfo(Me.txtDocs_Location.Text & "\DVPro Data")
                    If dirDocs.Exists Then
                        blnDocsExists = True
                        XtraMessageBox.Show(Message("SE15"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        blnDocsExists = False
                    End If
                    dirDocs = Nothing
                ElseIf drive_type = "4" Then
                    XtraMessageBox.Show(Message("SE25"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtDocs_Location.Text = ""
                    Exit Sub
                Else
                    XtraMessageBox.Show(Message("SE2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtDocs_Location.Text = ""
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs after every click, including the early Exit Sub paths.
            Me.FolderBrowser.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the location (not empty, then not on a network), records what already exists
    ''' there, and writes all setup choices to the registry. It then runs the status dialog and
    ''' closes this form with OK.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim wizardStep As Short
        Try
            If txtDocs_Location.Text.Trim = "" Then
                XtraMessageBox.Show(Message("SE5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If chkNetworkValidation() = False Then
                XtraMessageBox.Show(Message("SE25"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The database file is checked only when the data folder exists.
            Dim dirDocs As New System.IO.DirectoryInfo(Me.txtDocs_Location.Text & "\DVPro Data")
            If dirDocs.Exists Then
                blnDocsExists = True
                XtraMessageBox.Show(Message("SE15"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                If System.IO.File.Exists(Me.txtDocs_Location.Text & "\DVPro Data\DB\DVPro.mdf") Then
                    blnDBExists = True
                Else
                    blnDBExists = False
                End If
            Else
                blnDocsExists = False
            End If
            dirDocs = Nothing
            ' The form stays disabled until the status dialog returns, and the Catch below
            ' re-enables it on failure so the user can retry.
            Me.Enabled = False
            ' The SQL instance name is this machine's host name followed by a fixed named
            ' instance.
            Dim strInstName As String = System.Net.Dns.GetHostName.ToString.Trim & "\ZenvaVan"
            ' Appends the data folder name with or without a separator, so "D:\" and "D:\Work"
            ' become the data folder name under D:\ and D:\Work respectively.
            Dim strDocsl As String = IIf(txtDocs_Location.Text.Trim.ToString.EndsWith("\") = True, txtDocs_Location.Text.Trim & "DVPro Data", txtDocs_Location.Text.Trim & "\DVPro Data")

            ' Status code 2 means the search service is missing or too old, 1 means it is stopped
            ' and 0 means anything else.
            If serviceStatus = "notFound" OrElse winSerRegV < 3 Then
                wizardStep = 2
            ElseIf serviceStatus = "Stopped" Then
                wizardStep = 1
            Else
                wizardStep = 0
            End If

            ' Only code 2 takes the user's choice from the radio group. Codes 1 and 0 both leave
            ' the value at 0.
            Dim indexValue As Short
            If wizardStep = 2 Then
                indexValue = rg_docs_wc.SelectedIndex
            ElseIf wizardStep = 1 Then
                indexValue = 0
            End If

            ' CreateSubKey opens the key or creates it, and Using closes it before
            ' SetRegistryRights runs.
            Using regKey As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
                regKey.SetValue("InstallDBbyUs", True)
                ' Both password values are stored only after passing through Encrypt with fixed
                ' parameters.
                regKey.SetValue("Adminpwd", Encrypt(Trim("admin"), _
                                                   "<passphrase>", "<salt>", "MD5", _
                                                   9, "<init-vector>", 192))
                regKey.SetValue("SQLInstanceName", strInstName)
                regKey.SetValue("DBName", "DVPro")
                regKey.SetValue("DBExists", blnDBExists)
                regKey.SetValue("DocsLocation", strDocsl)
                regKey.SetValue("DocsLocation_Local", True)
                regKey.SetValue("DSusername", "")
                regKey.SetValue("DSpwd", Encrypt(Trim(""), _
                                            "<passphrase>", "<salt>", "MD5", _
                                            9, "<init-vector>", 192))
                regKey.SetValue("SearchEngineStatus", wizardStep)
                regKey.SetValue("SearchEngineUserInput", indexValue)

                ' Choice 1 writes False and choice 2 writes True. Choice 0 leaves any existing
                ' DonotPromptIdx value unchanged, and errors here are ignored.
                Try
                    Select Case indexValue
                        Case 1
                            regKey.SetValue("DonotPromptIdx", False)
                        Case 2
                            regKey.SetValue("DonotPromptIdx", True)
                    End Select
                Catch ex As Exception

                End Try
            End Using


            ' Runs after the key has been closed. This form is then hidden, and the modal status
            ' dialog opens in its place.
            SetRegistryRights()
            Me.Visible = False
            frmSetupStatus = New setupStatus(Me.Location)
            frmSetupStatus.ShowDialog()
            Me.Enabled = True
            ' Removes the DefaultFiles folder from the startup path once the status dialog closes.
            ' A missing folder or a locked file is ignored.
            Try
                My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\DefaultFiles", _
                              FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception

            End Try
            ' Setting DialogResult closes this form when it was shown modally, and returns OK to
            ' the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Me.Enabled = True
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Kills every process with the given name and then uses End, which stops the application at
    ''' once without raising the forms' closing events.
    ''' </summary>
    Private Sub btncancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            Dim processes() As Process
            Dim current As Process

            processes = Process.GetProcessesByName("dvPro")

            For Each current In processes
                current.Kill()
                current.Dispose()
            Next current
            End
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
