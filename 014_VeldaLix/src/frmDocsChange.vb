Imports GalbeRio.ModMain
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.IO
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports System.DirectoryServices
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports DBOperation.clsSQLDBOperation
Imports Microsoft.SqlServer.Management.Common
Imports System.Runtime.InteropServices
Imports System.Data.Sql
Imports System.Management
''' <summary>
''' Lets an administrator move the document repository to a new local folder or network share, and
''' also its database files when the setup installed the SQL Server instance, then re-points the
''' Windows services at the new location. The browse handler and chkNetowrkPathValidation turn the
''' chosen folder into docsPath and blnDocsExists. btnOK_Click then calls moverepository, which
''' detaches, copies and re-attaches the database through dbDetach, copyDirectory, dbattach and
''' dbExist. moverepository reports its outcome in the fields blnDBExists, chkCopyEroor and
''' blnMoverepositoryMessage, which btnOK_Click reads right after the call, before it updates the
''' registry and restarts the SQL, OCR and file-server services.
''' </summary>
Public Class frmDocsChange
    ''' <summary>
    ''' True when the chosen target already holds the data subfolder. btnOK_Click uses it to decide
    ''' whether the subfolder name is appended, and moverepository uses it to decide whether an
    ''' existing repository is reused or a new one is created.
    ''' </summary>
    Dim blnDocsExists As Boolean
    Dim DSusername As String, DSpwd As String
    ''' <summary>
    ''' Written to the DocsLocation_Local registry value: True for a local drive and False for a
    ''' network share. The service start routines read it back to choose the logon account.
    ''' </summary>
    Dim blnDocsLocal_Network As Boolean
    ''' <summary>
    ''' Target path built by the browse handler or by chkNetowrkPathValidation. For a mapped drive
    ''' it holds the UNC form, while txtDocsLocation keeps the drive-letter form.
    ''' </summary>
    Dim docsPath As String

    ''' <summary>
    ''' These four values are read from the application's registry key once, when the form is
    ''' constructed. Registry writes made later in btnOK_Click, such as a new DocsLocation, are
    ''' therefore not seen through these fields while the form is alive.
    ''' </summary>
    Dim sqlinstance As String = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName"), String)
    Dim databasename As String = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName"), String)
    ''' <summary>
    ''' strdocs is the current repository root. The new choice is compared against it,
    ''' moverepository copies DB and Docs from it, and btnOK_Click re-attaches the database from it
    ''' when a move is abandoned.
    ''' </summary>
    Dim strdocs As String = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"), String)
    ''' <summary>
    ''' True when the setup installed the SQL Server instance. Only then does moverepository move
    ''' the database and startsqlservices reconfigure the SQL service; otherwise only the Docs
    ''' folder is copied.
    ''' </summary>
    Dim sqlinstancebyus As Boolean = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs"), Boolean)
    Private mySearcher As DirectorySearcher
    ''' <summary>
    ''' chkTxtbxes holds chkValidation's 0, 1 or 2 result for the network credential boxes.
    ''' </summary>
    Private chkLogon As Integer, chkTxtbxes As Integer
    ''' <summary>
    ''' WMI object for the service being reconfigured; each start routine replaces it before calling
    ''' Change.
    ''' </summary>
    Private services As Management.ManagementObject
    ''' <summary>
    ''' ServiceControllers created by the start routines, one per service name, and reused only
    ''' within the call that creates them.
    ''' </summary>
    Public docsFileServer, docsSQL, docsOCRSB, docsJob As ServiceController
    Private strDomain As String()
    Dim connWait As DevExpress.Utils.WaitDialogForm
    ''' <summary>
    ''' Repository subfolder names: documents live in Docs, and the database .mdf and .ldf files
    ''' live in DB.
    ''' </summary>
    Dim documentFolderName As String = "Docs"
    Dim databaseFolderName As String = "DB"
    ''' <summary>
    ''' Cleared by moverepository when the user answers No to a confirmation; btnOK_Click then stops
    ''' without writing the registry.
    ''' </summary>
    Dim blnMoverepositoryMessage As Boolean = True
    ''' <summary>
    ''' Copy of the DocsLocation_Local registry value, taken inside each service start routine at
    ''' the moment it runs.
    ''' </summary>
    Dim blnRepositoryLocation As Boolean
    ''' <summary>
    ''' Encrypted password previously saved as DSpwd; the start routines decrypt it to log a service
    ''' on as the current Windows user.
    ''' </summary>
    Dim strEncryotLogonPwd As String
    Dim strEncLogonPwd As String
    ''' <summary>
    ''' Name of the throw-away folder chkNetowrkPathValidation creates and deletes to prove the
    ''' current user can write at the target.
    ''' </summary>
    Dim strTempNetworkFolder As String = "dvWriteChk"
    ''' <summary>
    ''' Cleared by startsqlservices just before it rethrows an inner failure, so its outer handler
    ''' does not show ER12 a second time.
    ''' </summary>
    Dim blnForException As Boolean = True
    ''' <summary>
    ''' DonotPromptIdx flag re-read in btnOK_Click. While it is False, indexing is removed from the
    ''' old Docs folder and created on the new one.
    ''' </summary>
    Dim idxvalue As Boolean
    ''' <summary>
    ''' Set False by moverepository when copying to the new location fails; btnOK_Click then
    ''' re-attaches the database from strdocs and stops.
    ''' </summary>
    Dim chkCopyEroor As Boolean = True
    ''' <summary>
    ''' Set False through dbExist when the database found at the target is rejected; btnOK_Click
    ''' then re-attaches the old database and stops.
    ''' </summary>
    Dim blnDBExists As Boolean = True

    ''' <summary>
    ''' Checks and normalizes a folder picked in the browser dialog. In local mode only drive types
    ''' 2 and 3 are accepted, and any data-subfolder part is stripped from the selection.
    ''' txtDocsLocation shows the parent folder, and docsPath becomes the parent plus the data
    ''' subfolder name. In network mode the work is handed to chkNetowrkPathValidation. Picking the
    ''' current location is refused with SE18.
    ''' </summary>
    Private Sub btnDocsBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDocsBrowse.Click
        Try
            If FolderBrowser.ShowDialog = DialogResult.OK Then
                docsPath = FolderBrowser.SelectedPath
                ' The data subfolder name is appended with or without a separator, so that a drive
                ' root such as "D:\" and a folder such as "D:\Store" both compare correctly
                ' against strdocs.
                If docsPath.ToString.EndsWith("\") Then
                    If strdocs = docsPath + "DVPro Data" Then
                        XtraMessageBox.Show(Message("SE18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Else
                    If strdocs = docsPath + "\DVPro Data" Then
                        XtraMessageBox.Show(Message("SE18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                ' Paths longer than 52 characters switch the text box to right-to-left layout;
                ' shorter ones switch it back.
                If docsPath.ToString.Length > 52 Then
                    txtDocsLocation.RightToLeft = Windows.Forms.RightToLeft.Yes
                Else
                    txtDocsLocation.RightToLeft = Windows.Forms.RightToLeft.No
                End If
                If rgDocsLocation.SelectedIndex = 0 Then    'local drive
                    'Checking path for drive and Network path
                    If docsPath.StartsWith("\\") Then
                        'if path is Network path Show messagebox and return
                        XtraMessageBox.Show(Message("SE1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtDocsLocation.Text = ""
                        Exit Sub
                    Else
                        'if path is drive path check drive type
                        Dim strType As String = CStr(GetDriveType(docsPath.Substring(0, 2)))
                        'Remove DVPro Data folder if user selecting the same directory in browse Dialog  
                        If strType = "3" OrElse strType = "2" Then
                            ' A selection inside the data subfolder is cut just before the name;
                            ' IndexOf minus one also drops the separator in front of it. For
                            ' example, E:\Store followed by the subfolder and \Docs becomes
                            ' "E:\Store". A subfolder directly under D:\ leaves only "D:", so the
                            ' backslash is put back to keep a valid root.
                            If InStr(docsPath, "DVPro Data") > 0 Then
                                docsPath = docsPath.Substring(0, docsPath.IndexOf("DVPro Data") - 1)
                                If docsPath.EndsWith(":") Then
                                    docsPath = docsPath + "\"
                                End If
                            End If
                            ' From here on the text box holds the parent folder, and docsPath
                            ' always ends with the data subfolder name, for example "E:\Store"
                            ' plus a separator and the name.
                            txtDocsLocation.Text = docsPath.Trim
                            If docsPath.EndsWith("\") Then
                                docsPath = txtDocsLocation.Text + "DVPro Data"
                            Else
                                docsPath = txtDocsLocation.Text + "\" + "DVPro Data"
                            End If
                            Dim docsPathInfo As New System.IO.DirectoryInfo(docsPath)
                            ' Marks the target as an existing repository, so moverepository reuses
                            ' it instead of creating and copying a new one.
                            If docsPathInfo.Exists Then
                                blnDocsExists = True
                            End If
                            docsPathInfo = Nothing
                        Else
                            ' Drive type 4 gets the same SE1 message as a UNC path in local mode;
                            ' any other drive type gets SE2.
                            If (strType = "4") Then
                                XtraMessageBox.Show(Message("SE1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtDocsLocation.Text = ""
                                Exit Sub
                            Else
                                XtraMessageBox.Show(Message("SE2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtDocsLocation.Text = ""
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf rgDocsLocation.SelectedIndex = 1 Then
                    ' In network mode chkNetowrkPathValidation sets docsPath, blnDocsExists and
                    ' the text box itself.
                    If chkNetowrkPathValidation(docsPath) = False Then
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            FolderBrowser.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Accepts a UNC path as it is, or a mapped drive of type 4 translated through UNCPath. For
    ''' example, if UNCPath returns "\\srv\share" for "Z:", then "Z:\Repo" gives docsPath
    ''' "\\srv\share\Repo" while the text box keeps "Z:\Repo". Local drives are refused with SE3 and
    ''' other drive types with SE2. The function then records whether a repository is already there
    ''' and runs a write check. It returns False on any refusal; an unexpected exception is logged
    ''' and the function returns its default False.
    ''' </summary>
    Private Function chkNetowrkPathValidation(ByVal docsPathforfuntion As String) As Boolean
        Dim docsPathInfo As System.IO.DirectoryInfo
        Dim folderstate As Integer
        Try
            'if path is Network path check permission for the current user and show messagebox
            If docsPathforfuntion.StartsWith("\\") Then
                txtDocsLocation.Text = docsPathforfuntion.Trim
                docsPath = docsPathforfuntion.Trim
            Else

                'check if user selected Network drive from MyComputer
                Dim strType1 As String = CType(GetDriveType(docsPathforfuntion.Substring(0, 2)), String)
                If (strType1 = "4") Then
                    txtDocsLocation.Text = docsPathforfuntion.Trim
                    Dim strNetwork As String = UNCPath(Mid$(docsPathforfuntion, 1, 2))
                    ' An empty result means the drive letter could not be turned into a share
                    ' path, which is reported as SE24.
                    If strNetwork.Trim = "" Then
                        XtraMessageBox.Show(Message("SE24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    Else
                        ' Mid$ counts from 1, so starting at character 3 drops the two-character
                        ' drive prefix and keeps the rest, including its leading backslash.
                        docsPath = strNetwork.ToString.Trim & Mid$(docsPathforfuntion, 3, docsPathforfuntion.Length)
                    End If
                Else
                    If (strType1 = "3") Or (strType1 = "2") Then
                        XtraMessageBox.Show(Message("SE3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtDocsLocation.Text = ""
                        Return False
                    Else
                        XtraMessageBox.Show(Message("SE2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtDocsLocation.Text = ""
                        Return False
                    End If
                End If
            End If
            ' An existing repository is detected in either of two ways: the data subfolder exists
            ' under the given path, or the path itself already contains a backslash plus the
            ' subfolder name after its first character.
            docsPathInfo = New System.IO.DirectoryInfo(docsPathforfuntion.ToString & "\DVPro Data")
            folderstate = docsPathforfuntion.ToString.IndexOf("\DVPro Data")
            If docsPathInfo.Exists Then
                blnDocsExists = True
            ElseIf folderstate > 0 Then
                blnDocsExists = True
            Else
                blnDocsExists = False
            End If

            ' The write check creates and deletes strTempNetworkFolder under the path shown in
            ' txtDocsLocation. Any failure here is reported as ER9 and the path is refused.
            Try   'checking the current logged on user have permission to create DvwriteChk folder
                ' If a folder with the probe name already exists, it is renamed with "_1" for the
                ' duration of the check and renamed back afterwards, so its contents are kept.
                If System.IO.Directory.Exists(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder) Then
                    My.Computer.FileSystem.RenameDirectory(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder, strTempNetworkFolder & "_1")
                    System.IO.Directory.CreateDirectory(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder)
                    If System.IO.Directory.Exists(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder) Then
                        System.IO.Directory.Delete(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder, True)
                    End If
                    My.Computer.FileSystem.RenameDirectory(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder & "_1", strTempNetworkFolder)
                Else
                    System.IO.Directory.CreateDirectory(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder)
                    If System.IO.Directory.Exists(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder) Then
                        System.IO.Directory.Delete(txtDocsLocation.Text.Trim & "\" & strTempNetworkFolder, True)
                    End If
                End If
            Catch ex As Exception
                XtraMessageBox.Show(Message("ER9"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End Try
            Return True 'if everything good then return true
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Switching modes clears the path box. Local mode shows the local-drive panel and makes the
    ''' box read-only, so the path must come from the folder browser. Network mode shows the
    ''' credential panel and lets the user type a UNC path.
    ''' </summary>
    Private Sub rgDocsLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgDocsLocation.SelectedIndexChanged
        Dim objIndex As New ClsIndexing
        Try
            txtDocsLocation.Text = ""
            If rgDocsLocation.SelectedIndex = 0 Then

                pnlDocsService.Visible = False
                pnlLocalDrive.Location = New Point(lblDocsLocation.Location.X, pnlPath.Location.Y + 35)
                pnlLocalDrive.Visible = True
                txtDocsLocation.Properties.ReadOnly = True
            ElseIf rgDocsLocation.SelectedIndex = 1 Then

                ' The current Windows identity is offered as the default service account, with any
                ' forward slash turned into a backslash.
                txtDocsUser.Text = System.Security.Principal.WindowsIdentity.GetCurrent().Name.Replace("/", "\")
                pnlDocsService.Visible = True
                pnlLocalDrive.Visible = False
                txtDocsLocation.Properties.ReadOnly = False
                ' Unless DonotPromptIdx is already set, on OS version 1 the user must accept
                ' FrmIndexMessage. Cancel switches back to local mode, which runs this handler
                ' again through the index change. Accepting sets the flag, so the prompt appears
                ' only once, and removes indexing from the current Docs folder.
                If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DonotPromptIdx") = False Then
                    If CheckOsVersion() = 1 Then
                        Dim frmObj As New FrmIndexMessage
                        If (frmObj.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
                            rgDocsLocation.SelectedIndex = 0
                            Exit Sub
                        Else
                            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", True)
                            objIndex.RemoveIndexing(strDocsLocation & "\Docs")
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Carries out the whole move. It checks the target, shows a wait dialog, moves the repository,
    ''' saves the credentials and location to the registry, and redoes indexing. It then kills
    ''' running client processes, restarts the services and rebuilds objDB. An Exit Sub inside the
    ''' outer Try still runs the Finally that disposes the wait dialog, but it skips Me.Close, so
    ''' the form stays open after a refused or abandoned move.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objClsIndexing As New ClsIndexing
        ' Network mode checks the typed text again, because the box is editable and its value may
        ' not have come from the folder browser.
        If rgDocsLocation.SelectedIndex = 1 Then
            If chkPathExist(txtDocsLocation.Text.Trim) = False Then
                XtraMessageBox.Show(Message("SE24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If chkNetowrkPathValidation(txtDocsLocation.Text.Trim) = False Then
                Exit Sub
            End If
        End If
        ' Same check as in the browse handler: the target must differ from strdocs.
        If txtDocsLocation.Text.ToString.EndsWith("\") Then
            If strdocs = txtDocsLocation.Text.Trim + "DVPro Data" Then
                XtraMessageBox.Show(Message("SE18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Else
            If strdocs = txtDocsLocation.Text.Trim + "\DVPro Data" Then
                XtraMessageBox.Show(Message("SE18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If
        If txtDocsLocation.Text.Trim = "" Then
            XtraMessageBox.Show(Message("SE21"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Try

                ' The wait dialog stays up through the copy and the service restarts, and it is
                ' disposed on every exit path.
                connWait = New DevExpress.Utils.WaitDialogForm("", "Moving Repository please wait...", New Size(275, 50), Me)
                connWait.Show()
                If rgDocsLocation.SelectedIndex = 1 Then
                    ' The move is refused with BR53, before anything is changed, when
                    ' getServiceLogon reports that the SQL instance service runs as LocalSystem.
                    If getServiceLogon("MSSQL$ZENVAVAN") = "LocalSystem" Then
                        XtraMessageBox.Show(Message("BR53"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' A result of 2 means the credentials are complete and the two password boxes
                    ' match; 0 and 1 are reported below as BR10 and ER8.
                    chkTxtbxes = chkValidation()
                    ' Complete credentials must also pass Isdomain and chkDomainAvailability. VB's
                    ' Or evaluates both calls, and either one failing shows ER17.
                    If chkTxtbxes = 2 Then
                        'Network setting
                        If Isdomain() = False Or chkDomainAvailability(txtDocsUser.Text.Trim) = False Then
                            XtraMessageBox.Show(Message("ER17"), strDVTitleServer, MessageBoxButtons.OK)
                            Exit Sub
                        End If
                        ' For a new repository, any trailing backslash is removed and the data
                        ' subfolder is appended: "\\srv\share\Repo\" becomes "\\srv\share\Repo"
                        ' plus a backslash and the subfolder name. An existing repository is
                        ' passed unchanged.
                        If blnDocsExists = False Then
                            If docsPath.EndsWith("\") Then
                                docsPath = docsPath.Remove(docsPath.Length - 1)
                            End If
                            moverepository(docsPath + "\" + "DVPro Data", blnDocsExists)
                        ElseIf blnDocsExists = True Then
                            moverepository(docsPath, blnDocsExists)
                        End If
                        'Moving database
                        If blnDBExists = False Then
                            ' A rejected existing database leaves the current database detached,
                            ' so it is re-attached from the old location strdocs, with errors
                            ' ignored, before the move stops.
                            Try
                                dbattach(strdocs)
                            Catch ex As Exception
                            End Try
                            connWait.Dispose()
                            txtDocsLocation.Text = ""
                            Exit Sub
                        End If
                        ' A failed copy also leaves the database detached; it is re-attached from
                        ' strdocs in the same way.
                        If chkCopyEroor = False Then
                            Try
                                dbattach(strdocs)
                            Catch ex As Exception
                            End Try
                            connWait.Dispose()
                            txtDocsLocation.Text = ""
                            Exit Sub
                        End If
                        ' A declined confirmation stops the move without re-attaching anything,
                        ' because nothing was detached.
                        If blnMoverepositoryMessage = False Then
                            connWait.Dispose()
                            txtDocsLocation.Text = ""
                            Exit Sub
                        End If
                        Try

                            ' On OS versions other than 1 an installer from the application folder
                            ' is run quietly without a restart, and the call waits for it to
                            ' finish; any failure is only logged.
                            If CheckOsVersion() <> 1 Then
                                Dim localCmd As String = "msiexec /i " & Chr(34) & Application.StartupPath & "\UNCFATPHInstaller.msi" & Chr(34) & " /q /norestart"
                                Shell(localCmd, AppWinStyle.Hide, True)
                            End If

                        Catch ex As Exception
                            WriteLogServer(ex.ToString)
                            If show_error = True Then
                                MessageBox.Show(ex.ToString)
                            End If
                        End Try

                        ' The password is stored encrypted as DSpwd. The start routines decrypt it
                        ' with the same arguments, so both calls must be changed together.
                        DSpwd = Encrypt(txtDocspwd.Text, "YOUR_PASSPHRASE", "YOUR_SALT", "MD5", 9, "YOUR_16_CHAR_IV!", 192)
                        DSusername = Trim(txtDocsUser.Text)
                        ' DocsLocation_Local False marks a network repository. It is written here,
                        ' before the final service restarts read it.
                        blnDocsLocal_Network = False
                        Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("DocsLocation_Local", blnDocsLocal_Network)
                        Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("DSusername", DSusername)
                        Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("DSpwd", DSpwd)
                    Else
                        If chkTxtbxes = 0 Then
                            XtraMessageBox.Show(Message("BR10"), strDVTitleServer, MessageBoxButtons.OK)
                            Exit Sub
                        ElseIf chkTxtbxes = 1 Then
                            XtraMessageBox.Show(Message("ER8"), strDVTitleServer, MessageBoxButtons.OK)
                            Exit Sub
                        End If

                    End If

                Else
                    ' Both branches make the same call; moverepository itself tells a new target
                    ' from an existing one by the flag.
                    If blnDocsExists = False Then
                        moverepository(docsPath, blnDocsExists)
                    ElseIf blnDocsExists = True Then
                        moverepository(docsPath, blnDocsExists)
                    End If
                    'Moving database
                    If blnDBExists = False Then
                        Try
                            dbattach(strdocs)
                        Catch ex As Exception
                        End Try
                        connWait.Dispose()
                        txtDocsLocation.Text = ""
                        Exit Sub
                    End If
                    If chkCopyEroor = False Then
                        Try
                            dbattach(strdocs)
                        Catch ex As Exception
                        End Try
                        connWait.Dispose()
                        txtDocsLocation.Text = ""
                        Exit Sub
                    End If
                    If blnMoverepositoryMessage = False Then
                        connWait.Dispose()
                        txtDocsLocation.Text = ""
                        Exit Sub
                    End If

                    ' Marks a local repository. Because this is written before the services
                    ' restart, their start routines choose the LocalSystem account in local mode.
                    blnDocsLocal_Network = True
                    Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("DocsLocation_Local", blnDocsLocal_Network)
                End If
                ' Indexing is moved only while DonotPromptIdx is False: it is removed from the old
                ' Docs folder here and created on the new one after DocsLocation is saved.
                idxvalue = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DonotPromptIdx")

                If idxvalue = False Then
                    objClsIndexing.RemoveIndexing(strdocs + "\Docs")
                End If
                ' In network mode docsPath was not changed when the subfolder was appended for
                ' moverepository, so the subfolder is appended again here for a new repository. In
                ' local mode docsPath already ends with it.
                If rgDocsLocation.SelectedIndex = 1 Then
                    If blnDocsExists = False Then
                        Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("DocsLocation", docsPath + "\" + "DVPro Data")
                    ElseIf blnDocsExists = True Then
                        Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("DocsLocation", docsPath)
                    End If
                Else
                    Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro").SetValue("DocsLocation", docsPath)
                End If

                If Not idxvalue Then
                    ' strDocsLocation is read back so it holds the location just written.
                    strDocsLocation = CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"), String)
                    objClsIndexing.CreateIndexing(strDocsLocation + "\Docs")
                End If
                Try
                    ' Every running process with the client's executable name is killed, and any
                    ' failure is ignored.
                    Dim processArray() As Process = Process.GetProcessesByName("dvPro")
                    For Each ProcessName In processArray
                        ProcessName.Kill()
                        ProcessName.Dispose()
                    Next

                Catch ex As Exception
                End Try
                ' The SQL service is restarted with blnFunctionFlag False, so a logon failure is
                ' shown but not thrown; the OCR and file-server services follow. Each of them
                ' reads DocsLocation_Local as just saved.
                startsqlservices(False)
                Call startMelranexOcrSBServices()
                Call startFileServerServices()

                Try
                    ' The shared connection string and objDB are rebuilt after a one-second pause
                    ' for the restarted instance. Errors are ignored, so ER10 is still shown.
                    connectionString = "Data Source=" & sqlInstanceName & _
                                       ";Initial Catalog=" & dbName & ";Integrated Security=True"
                    System.Threading.Thread.Sleep(1000)
                    objDB = New clsSQLDBOperation(connectionString)
                Catch ex As Exception
                End Try
                connWait.Dispose()
                XtraMessageBox.Show(Message("ER10"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' Exceptions rethrown by moverepository, startsqlservices or dbattach end up here;
                ' they are logged and reported as ER2, after which the form still closes.
                WriteLogServer(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
                XtraMessageBox.Show(Message("ER2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Finally
            connWait.Dispose()
        End Try
        Me.Close()

    End Sub
    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally; nothing is moved or written.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try      ' Set the DialogResult to Cancel and remove the form from the screen.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Applies the shared skin, chooses the mode from blnLocaNetwork and shows the parent folder of
    ''' the current DocsLocation. Setting SelectedIndex runs rgDocsLocation_SelectedIndexChanged
    ''' when the index actually changes, and that handler clears the text box, so the path is filled
    ''' in only afterwards.
    ''' </summary>
    Private Sub frmDocsChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer
            LookAndFeel.SkinName = strSkinName
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(strSkinName)
            LookAndFeel.UseDefaultLookAndFeel = False
            LookAndFeel.UseWindowsXPTheme = False
            RepoLocation = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"), String)
            If blnLocaNetwork = True Then
                rgDocsLocation.SelectedIndex = 0
                txtDocsLocation.Properties.ReadOnly = True
            Else
                rgDocsLocation.SelectedIndex = 1
                txtDocsLocation.Properties.ReadOnly = False
            End If

            ' The parent of "E:\Store" plus the subfolder is "E:\Store". A value with no separator
            ' makes LastIndexOf return -1, so Substring throws and the error is logged.
            txtDocsLocation.Text = RepoLocation.Substring(0, RepoLocation.LastIndexOf(Path.DirectorySeparatorChar))
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

    'This methid is Moving repository local drive and Network Drive
    Private Sub moverepository(ByVal path As String, ByVal flag As Boolean)

        ' The three result flags are reset on every call, so btnOK_Click sees only this move's
        ' outcome. blnMoverepositoryMessage False means the user declined, blnDBExists False means
        ' an existing database was rejected, and chkCopyEroor False means a copy failed.
        ' Exceptions are logged and rethrown.
        blnMoverepositoryMessage = True
        blnDBExists = True
        chkCopyEroor = True

        Try
            ' After the ER23 confirmation all services are stopped, and the SQL service is
            ' reconfigured and restarted with blnFunctionFlag True, so a logon failure ends the
            ' move by exception.
            If (XtraMessageBox.Show(Message("ER23"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
                Stop_Service(Service.All, False)
                startsqlservices(True)

                If sqlinstancebyus = True Then
                    ' For a new target (flag False) the folder is created, the database is
                    ' detached, DB and Docs are copied from strdocs, and the database is attached
                    ' from the new folder.
                    If flag = False Then
                        Dim pathDirectory As New System.IO.DirectoryInfo(path)

                        If pathDirectory.Exists Then
                        Else
                            System.IO.Directory.CreateDirectory(path)

                        End If


                        dbDetach(True)

                        ' blnCopyRepException is cleared before each pair of copies.
                        blnCopyRepException = False
                        ' A True result from copyDirectory is treated as a failed copy. VB's Or
                        ' evaluates both calls, so Docs is copied even when the DB copy already
                        ' reported failure. On failure the new folder is deleted, chkCopyEroor is
                        ' cleared and SE27 is shown.
                        If copyDirectory(strdocs + "\DB", path + "\DB") Or copyDirectory(strdocs + "\Docs", path + "\Docs") Then
                            DeleteFolder(path)
                            chkCopyEroor = False
                            XtraMessageBox.Show(Message("SE27"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        dbattach(path)

                    ElseIf flag = True Then

                        ' An existing target counts as holding a database only when both
                        ' DB\<dbName>.mdf and DB\<dbName>_log.ldf exist there.
                        Dim dbPathInfo As New System.IO.FileInfo(path + "\" + databaseFolderName + "\" + dbName + ".mdf")
                        Dim dbLogPathInfo As New System.IO.FileInfo(path + "\" + databaseFolderName + "\" + dbName + "_log.ldf")

                        If dbPathInfo.Exists And dbLogPathInfo.Exists Then
                            ' On Yes, dbExist swaps in the database found at the target and keeps
                            ' it only if it has the expected tables; both outcomes leave the
                            ' method, and blnDBExists tells btnOK_Click which one happened. On No
                            ' nothing is moved.
                            If XtraMessageBox.Show(Message("SE15"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                                blnDBExists = dbExist(path)
                                If blnDBExists = False Then
                                Else
                                    Exit Sub
                                End If

                            Else
                                blnMoverepositoryMessage = False
                                Exit Sub
                            End If

                        Else
                            ' An existing folder without both database files is handled like a new
                            ' target, with DB and Docs copied into it.
                            dbDetach(True)

                            blnCopyRepException = False

                            If copyDirectory(strdocs + "\DB", path + "\DB") Or copyDirectory(strdocs + "\Docs", path + "\Docs") Then
                                DeleteFolder(path)
                                chkCopyEroor = False
                                XtraMessageBox.Show(Message("SE27"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                            dbattach(path)
                        End If


                        Exit Sub

                    End If
                ElseIf sqlinstancebyus = False Then
                    If flag = False Then
                        Dim dirInfo As New System.IO.DirectoryInfo((path))
                        ' An existing folder that already has a Docs or DB subfolder is left
                        ' untouched. Otherwise Docs is created and copied in, and CopyDirectory
                        ' with True overwrites files of the same name.
                        If dirInfo.Exists Then
                            If System.IO.Directory.Exists(path + "\Docs") Or System.IO.Directory.Exists(path + "\DB") Then
                            Else
                                System.IO.Directory.CreateDirectory(path + "\Docs")
                                My.Computer.FileSystem.CopyDirectory(strdocs + "\Docs", path + "\Docs", True)
                            End If
                        Else
                            System.IO.Directory.CreateDirectory(path + "\Docs")
                            My.Computer.FileSystem.CopyDirectory(strdocs + "\Docs", path + "\Docs", True)
                            dirInfo = Nothing

                            Exit Sub
                        End If
                        dirInfo = Nothing
                    ElseIf flag = True Then
                        ' For an existing repository, Docs is copied over it and files of the same
                        ' name are overwritten.
                        My.Computer.FileSystem.CopyDirectory(strdocs + "\Docs", path + "\Docs", True)
                        Exit Sub
                    End If
                End If
            Else
                blnMoverepositoryMessage = False
                Exit Sub
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Attaches dbName from dbpath\DB\&lt;dbName&gt;.mdf and _log.ldf to the instance named in
    ''' sqlinstance, using Windows authentication. Network mode sends one parameterized batch that
    ''' runs DBCC TraceOn(1807) and then sp_attach_db. Local mode uses SMO's AttachDatabase.
    ''' Failures are logged, shown and rethrown, and the connection is disposed in Finally.
    ''' </summary>
    Private Sub dbattach(ByVal dbpath As String)
        Dim smoServer As Server
        Dim serverConn As ServerConnection
        Dim sqlServerconn As New SqlClient.SqlConnection("Data Source=" & "'" & sqlinstance & "'" & ";Persist Security Info=True" & _
                                            ";Integrated Security=" & "True")
        Dim cmd As New SqlClient.SqlCommand()
        Try
            Try
                sqlServerconn.Open()
            Catch ex As Exception
                WriteLogServer(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
                Throw ex
            End Try
            ' SMO gets its own connection object, built on Microsoft.Data.SqlClient from the same
            ' connection string.
            serverConn = New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(sqlServerconn.ConnectionString))
            smoServer = New Server(serverConn)

            'Attaching Database
            Dim strfilelist As New Specialized.StringCollection

            Dim mdfpath As String = dbpath + "\DB\" + dbName + ".mdf"
            Dim ldfpath As String = dbpath + "\DB\" + dbName + "_log.ldf"
            ' The file list is filled only when the .mdf exists, so otherwise the SMO call
            ' receives an empty list. The network branch passes both paths in every case.
            If File.Exists(mdfpath) Then
                strfilelist.Add(mdfpath)
                strfilelist.Add(ldfpath)
            End If
            If rgDocsLocation.SelectedIndex = 1 Then
                ' Parameters keep the database name and file paths out of the SQL text, so paths
                ' that contain spaces or quotes pass through unchanged.
                cmd.CommandText = "DBCC TraceOn(1807) EXEC sp_attach_db @dbname = @dbname, @filename1 = @filename1, @filename2 = @filename2"
                cmd.Parameters.AddWithValue("@dbname", dbName)
                cmd.Parameters.AddWithValue("@filename1", mdfpath)
                cmd.Parameters.AddWithValue("@filename2", ldfpath)
                cmd.Connection = sqlServerconn
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Throw ex
                End Try
            Else
                ' RebuildLog lets SMO attach the database and rebuild its log file during the
                ' attach.
                smoServer.AttachDatabase(dbName, strfilelist, AttachOptions.RebuildLog)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Throw ex
        Finally
            sqlServerconn.Dispose()
        End Try

    End Sub
    Private Function domainCheck() As Integer
    End Function
    ''' <summary>
    ''' Declaration of the Windows LogonUser API; Auto selects the Unicode or ANSI entry point.
    ''' </summary>
    Private Declare Auto Function LogonUser Lib "advapi32.dll" ( _
     ByVal lpszUsername As String, _
     ByVal lpszDomain As String, _
     ByVal lpszPassword As String, _
     ByVal dwLogonType As Integer, _
     ByVal dwLogonProvider As Integer, _
     ByRef phToken As IntPtr) As Boolean
    ''' <summary>
    ''' Returns 1 when Windows accepts the credentials for an interactive logon (type 2, default
    ''' provider 0), and 0 when it refuses them or the call throws. The first argument goes to
    ''' LogonUser's user-name parameter and the second to its domain parameter.
    ''' </summary>
    Public Function localcheck(ByVal domainname As String, ByVal username As String, ByVal pwd As String) As Integer
        Dim rv As Boolean
        Dim handle As New IntPtr(0)
        Try
            handle = IntPtr.Zero
            rv = LogonUser(domainname, username, pwd, 2, 0, handle)
            If rv = False Then
                Return 0
            ElseIf rv = True Then
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Private Function GetActiveDirectoryUser() As Integer
        Dim str() As String
        Dim status As Integer
        Dim currentuser, domain, machine As String
        Dim useFound As Boolean = False
        Dim user, domainuser, pwd, rtfUser As String
        Try
            machine = ""
            domain = ""
            user = ""
            rtfUser = Trim(txtDocsUser.Text)
            domainuser = Trim(txtDocsUser.Text)
            pwd = Trim(txtDocspwd.Text)
            currentuser = System.Security.Principal.WindowsIdentity.GetCurrent().Name.Replace("/", "\")
            currentuser = currentuser.Substring(0, currentuser.IndexOf("\"))
            If (domainuser.Contains("\")) Then
                machine = domainuser.Substring(0, domainuser.IndexOf("\"))
                domainuser = domainuser.Substring(domainuser.IndexOf("\") + 1)
                If (Trim(machine) = "127.0.0.1") Then
                    str = rtfUser.Split("\"c)
                    domain = currentuser
                    user = str(1)
                ElseIf (Trim(machine) = "..") Then
                    str = rtfUser.Split("\"c)
                    domain = currentuser
                    user = str(1)
                ElseIf (Trim(machine) = "localhost") Then
                    str = rtfUser.Split("\"c)
                    domain = currentuser
                    user = str(1)
                Else
                    str = rtfUser.Split("\"c)
                    domain = str(0)
                    user = str(1)
                End If
            ElseIf (domainuser.Contains("@")) Then
                machine = domainuser.Substring(domainuser.IndexOf("@") + 1)
                domainuser = domainuser.Substring(0, domainuser.IndexOf("@"))
            Else
                machine = System.Environment.MachineName
                domainuser = domainuser.Substring(domainuser.IndexOf("\") + 1)
            End If
            If String.Compare(machine, System.Environment.MachineName, True) = 0 Or (Trim(machine) = "127.0.0.1") Or (Trim(machine) = "..") Or (Trim(machine) = "localhost") Then
                status = localcheck(user, domain, Trim(txtDocspwd.Text))
            Else
                status = domainCheck()
            End If
            If status = 0 Then
                Return 0
            ElseIf status = 1 Then
                Return 1
            ElseIf status = 2 Then
                Return 2

            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Returns 0 when the two password boxes differ, 1 when they match but a password or the user
    ''' name is empty, and 2 otherwise. The mismatch test comes first, so password "a" with an empty
    ''' confirmation gives 0, not 1. On an exception it returns the default 0.
    ''' </summary>
    Public Function chkValidation() As Integer
        Try
            If txtDocspwd.Text <> txtDocsRecpwd.Text Then

                Return 0

            ElseIf txtDocspwd.Text = "" Or txtDocsRecpwd.Text = "" Or txtDocsUser.Text = "" Then
                Return 1

            Else
                Return 2
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Replaces the current database with the one at path and checks it. The current database is
    ''' detached, with True passed when both its files still exist under the registry's
    ''' DocsLocation. path's files are then attached through dbattach, and a connection to dbName
    ''' must find both user tables, container and folderstructure. The result is returned and also
    ''' stored in blnDBExists for btnOK_Click.
    ''' </summary>
    Private Function dbExist(ByVal path As String) As Boolean

        Dim sqlServerconn As New SqlClient.SqlConnection("Data Source=" & sqlInstanceName & _
                                            ";Initial Catalog=" & dbName & _
                                            ";Integrated Security=" & "True")
        Dim dadapter As SqlClient.SqlDataAdapter
        Dim dcommand As SqlClient.SqlCommand
        Dim daset As DataSet = New DataSet()
        strDocsLocation = CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"), String)
        blnDBExists = False
        Try
            If File.Exists(strDocsLocation & "\DB\" & dbName & ".mdf") And System.IO.File.Exists(strDocsLocation & "\DB\" & dbName & "_log.ldf") Then
                ' The old files are looked up under DocsLocation as re-read from the registry, not
                ' under strdocs.
                dbDetach(True)
            Else
                dbDetach(False)
            End If
            dbattach(path)
            Try
                sqlServerconn.Open()
            Catch ex As Exception
                ' If the attached database cannot be opened, False is returned and that database
                ' stays attached.
                WriteLogServer(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
                blnDBExists = False
                Return blnDBExists

            End Try
            If sqlServerconn.State = ConnectionState.Open Then

                ' xtype 'U' limits sysobjects to user tables, and exactly two rows are required
                ' for the database to be accepted.
                dcommand = New SqlClient.SqlCommand("SELECT * FROM dbo.sysobjects WHERE xtype = 'U' and (name='container' or name='folderstructure')")
                dcommand.Connection = sqlServerconn
                dadapter = New SqlClient.SqlDataAdapter(dcommand)
                dadapter.Fill(daset)
                If daset.Tables(0).Rows.Count = 2 Then
                    blnDBExists = True
                    Try
                        dadapter.Dispose()
                        dcommand.Dispose()
                        sqlServerconn.Dispose()

                    Catch ex As Exception

                    End Try
                Else
                    ' A database without both tables is reported as SE26 and detached again, and
                    ' False is returned.
                    XtraMessageBox.Show(Message("SE26"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    dadapter.Dispose()
                    dcommand.Dispose()
                    sqlServerconn.Dispose()
                    dbDetach()
                    blnDBExists = False
                End If
            End If
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            blnDBExists = False
            Throw ex
        End Try
        Return blnDBExists

    End Function
    ''' <summary>
    ''' Deletes the old repository. When the setup installed the SQL instance the whole folder is
    ''' removed, because DB and Docs were both moved; otherwise only its Docs subfolder is removed,
    ''' because only Docs was copied. Errors are logged, not thrown.
    ''' </summary>
    Public Sub deleteoldrepository(ByVal path As String)
        Try
            If sqlinstancebyus = True Then
                If IO.Directory.Exists(path) Then
                    IO.Directory.Delete(path, True)
                End If
            ElseIf sqlinstancebyus = False Then
                If IO.Directory.Exists(path + "\" + documentFolderName) Then
                    IO.Directory.Delete(path + "\" + documentFolderName, True)
                End If
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stops the SQL instance service, sets its logon account through the WMI Win32_Service Change
    ''' method and starts it again, waiting up to one minute for each state. It does nothing when
    ''' the setup did not install the instance. Network mode uses the typed credentials. Local mode
    ''' uses the current Windows user with the decrypted DSpwd when DocsLocation_Local is False, and
    ''' LocalSystem when it is True. With blnFunctionFlag True failures are rethrown; with False
    ''' they are shown and the method returns.
    ''' </summary>
    Private Sub startsqlservices(ByVal blnFunctionFlag As Boolean)
        If Not sqlinstancebyus Then
            Exit Sub
        End If

        ' The service controller is created on each call and refreshed before its status is read.
        docsSQL = New ServiceController("MSSQL$ZENVAVAN")
        'getting previous password
        strEncLogonPwd = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd"), String)
        ' SendServiceAlert is set to TRUE before the service is stopped.
        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("SendServiceAlert", "TRUE")
        Try
            docsSQL.Refresh()
            If docsSQL.Status = ServiceControllerStatus.Running Then
                docsSQL.Stop()
                docsSQL.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
            Dim ObjPath As String = String.Format("Win32_Service.Name='{0}'", "MSSQL$ZENVAVAN")
            ' DocsLocation_Local is read at call time. During moverepository it still holds the
            ' previous mode, while the final restart in btnOK_Click sees the value that was just
            ' written.
            blnRepositoryLocation = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local"), Boolean)
            services = New System.Management.ManagementObject(New System.Management.ManagementPath(ObjPath))
            ' Twelve empty slots cover Change's eleven parameters, and empty entries leave those
            ' settings unchanged. Only index 6 (StartName) and index 7 (StartPassword) are filled,
            ' so only the logon account changes.
            Dim Params(11) As Object
            If rgDocsLocation.SelectedIndex = 1 Then
                Try
                    'Logonas network setting
                    Params(6) = txtDocsUser.Text.Trim
                    Params(7) = txtDocspwd.Text
                    services.InvokeMethod("Change", Params)
                    docsSQL.Refresh()
                    If docsSQL.Status = ServiceControllerStatus.Stopped Then
                        docsSQL.Start()
                        docsSQL.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If

                Catch ex As Exception
                    XtraMessageBox.Show(Message("ER11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    WriteLogServer(ex.ToString)
                    If show_error = True Then
                        MessageBox.Show(ex.ToString)
                    End If
                    ' If the network account is rejected, the service is switched back to
                    ' LocalSystem before the failure is rethrown or the method returns.
                    Params(6) = "LocalSystem"
                    Params(7) = ""
                    services.InvokeMethod("Change", Params)
                    If blnFunctionFlag Then
                        blnForException = False
                        Throw ex
                    Else
                        Exit Sub
                    End If
                End Try
            Else
                If blnRepositoryLocation = False Then
                    Try
                        'Logining as a Local service                             
                        Params(6) = System.Security.Principal.WindowsIdentity.GetCurrent().Name.Replace("/", "\")
                        ' The stored DSpwd is decrypted with the same arguments Encrypt used in
                        ' btnOK_Click.
                        DSpwd = Module_AdvSetting.Decrypt(strEncLogonPwd, "YOUR_PASSPHRASE", "YOUR_SALT", "MD5", 9, "YOUR_16_CHAR_IV!", 192)
                        Params(7) = DSpwd
                        services.InvokeMethod("Change", Params)
                        docsSQL.Refresh()
                        If docsSQL.Status = ServiceControllerStatus.Stopped Then
                            docsSQL.Start()
                            docsSQL.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If

                    Catch ex As Exception
                        XtraMessageBox.Show(Message("ER11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteLogServer(ex.ToString)
                        If show_error = True Then
                            MessageBox.Show(ex.ToString)
                        End If
                        If blnFunctionFlag Then
                            blnForException = False
                            Throw ex
                        Else
                            Exit Sub
                        End If
                    End Try
                Else
                    Try
                        'Logining as a Local system 
                        Params(6) = "LocalSystem"
                        Params(7) = ""
                        services.InvokeMethod("Change", Params)
                        docsSQL.Refresh()
                        If docsSQL.Status = ServiceControllerStatus.Stopped Then
                            docsSQL.Start()
                            docsSQL.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If

                    Catch ex As Exception
                        XtraMessageBox.Show(Message("ER12") + "" + vbNewLine + ex.ToString, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteLogServer(ex.ToString)
                        If show_error = True Then
                            MessageBox.Show(ex.ToString)
                        End If
                        If blnFunctionFlag Then
                            blnForException = False
                            Throw ex
                        Else
                            Exit Sub
                        End If
                    End Try
                End If

            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            ' blnForException is False only when an inner block has already shown its message, so
            ' ER12 is not shown twice; the exception is rethrown either way.
            If blnForException Then
                XtraMessageBox.Show(Message("ER12") + "" + vbNewLine + ex.ToString, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Throw ex
            End If
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same stop, change-logon and start sequence as startsqlservices for the file-server
    ''' service. It runs in both modes and never rethrows: each failure is shown as ER11 or ER13 and
    ''' logged, and btnOK_Click carries on. In network mode a rejected account is not switched back
    ''' to LocalSystem.
    ''' </summary>
    Private Sub startFileServerServices()
        docsFileServer = New ServiceController("DranoLiaileServer")
        'getting previous password
        strEncLogonPwd = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd"), String)
        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("SendServiceAlert", "TRUE")
        Try
            docsFileServer.Refresh()
            If docsFileServer.Status = ServiceControllerStatus.Running Then
                docsFileServer.Stop()
                docsFileServer.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
            Dim ObjPath As String = String.Format("Win32_Service.Name='{0}'", "DranoLiaileServer")
            blnRepositoryLocation = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local"), Boolean)
            services = New System.Management.ManagementObject(New System.Management.ManagementPath(ObjPath))
            Dim Params(11) As Object
            ' Unlike startsqlservices, this routine passes the typed user name without trimming
            ' it.
            If rgDocsLocation.SelectedIndex = 1 Then
                Try
                    'Logonas network setting
                    Params(6) = txtDocsUser.Text
                    Params(7) = txtDocspwd.Text
                    services.InvokeMethod("Change", Params)
                    docsFileServer.Refresh()
                    If docsFileServer.Status = ServiceControllerStatus.Stopped Then
                        docsFileServer.Start()
                        docsFileServer.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If

                Catch ex As Exception
                    XtraMessageBox.Show(Message("ER11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    WriteLogServer(ex.ToString)
                    If show_error = True Then
                        MessageBox.Show(ex.ToString)
                    End If

                End Try
            Else
                If blnRepositoryLocation = False Then
                    Try
                        'Logining as a Local service                             
                        Params(6) = System.Security.Principal.WindowsIdentity.GetCurrent().Name.Replace("/", "\")
                        DSpwd = Module_AdvSetting.Decrypt(strEncLogonPwd, "YOUR_PASSPHRASE", "YOUR_SALT", "MD5", 9, "YOUR_16_CHAR_IV!", 192)
                        Params(7) = DSpwd
                        services.InvokeMethod("Change", Params)
                        docsFileServer.Refresh()
                        If docsFileServer.Status = ServiceControllerStatus.Stopped Then
                            docsFileServer.Start()
                            docsFileServer.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If

                    Catch ex As Exception
                        XtraMessageBox.Show(Message("ER11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteLogServer(ex.ToString)
                        If show_error = True Then
                            MessageBox.Show(ex.ToString)
                        End If

                    End Try
                Else
                    Try
                        'Logining as a Local system 
                        Params(6) = "LocalSystem"
                        Params(7) = ""
                        services.InvokeMethod("Change", Params)
                        docsFileServer.Refresh()
                        If docsFileServer.Status = ServiceControllerStatus.Stopped Then
                            docsFileServer.Start()
                            docsFileServer.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If

                    Catch ex As Exception
                        XtraMessageBox.Show(Message("ER13") + "" + vbNewLine + ex.ToString, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteLogServer(ex.ToString)
                        If show_error = True Then
                            MessageBox.Show(ex.ToString)
                        End If

                    End Try
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Message("ER13") + "" + vbNewLine + ex.ToString, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Runs the same sequence for the OCR service. Failures are shown as ER11 or ER14 and logged,
    ''' without rethrowing.
    ''' </summary>
    Private Sub startMelranexOcrSBServices()


        ' When the OCRService registry value is False, the OCR service is left as it is.
        If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRService") = False Then
            Exit Sub
        End If

        docsOCRSB = New ServiceController("MelranexOCRPro")
        'getting previous password
        strEncLogonPwd = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd"), String)
        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("SendServiceAlert", "TRUE")
        Try
            docsOCRSB.Refresh()
            If docsOCRSB.Status = ServiceControllerStatus.Running Then
                docsOCRSB.Stop()
                docsOCRSB.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
            Dim ObjPath As String = String.Format("Win32_Service.Name='{0}'", "MelranexOCRPro")
            blnRepositoryLocation = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local"), Boolean)
            services = New System.Management.ManagementObject(New System.Management.ManagementPath(ObjPath))
            Dim Params(11) As Object
            If rgDocsLocation.SelectedIndex = 1 Then
                Try
                    'Logonas network setting
                    Params(6) = txtDocsUser.Text
                    Params(7) = txtDocspwd.Text
                    services.InvokeMethod("Change", Params)
                    docsOCRSB.Refresh()
                    If docsOCRSB.Status = ServiceControllerStatus.Stopped Then
                        docsOCRSB.Start()
                        docsOCRSB.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If

                Catch ex As Exception
                    XtraMessageBox.Show(Message("ER11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    WriteLogServer(ex.ToString)
                    If show_error = True Then
                        MessageBox.Show(ex.ToString)
                    End If

                End Try
            Else
                If blnRepositoryLocation = False Then
                    Try
                        'Logining as a Local service                             
                        Params(6) = System.Security.Principal.WindowsIdentity.GetCurrent().Name.Replace("/", "\")
                        DSpwd = Module_AdvSetting.Decrypt(strEncLogonPwd, "YOUR_PASSPHRASE", "YOUR_SALT", "MD5", 9, "YOUR_16_CHAR_IV!", 192)
                        Params(7) = DSpwd
                        services.InvokeMethod("Change", Params)
                        docsOCRSB.Refresh()
                        If docsOCRSB.Status = ServiceControllerStatus.Stopped Then
                            docsOCRSB.Start()
                            docsOCRSB.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If

                    Catch ex As Exception
                        XtraMessageBox.Show(Message("ER11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteLogServer(ex.ToString)
                        If show_error = True Then
                            MessageBox.Show(ex.ToString)
                        End If

                    End Try
                Else
                    Try
                        'Logining as a Local system 
                        Params(6) = "LocalSystem"
                        Params(7) = ""
                        services.InvokeMethod("Change", Params)
                        docsOCRSB.Refresh()
                        If docsOCRSB.Status = ServiceControllerStatus.Stopped Then
                            docsOCRSB.Start()
                            docsOCRSB.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If

                    Catch ex As Exception
                        XtraMessageBox.Show(Message("ER14") + "" + vbNewLine + ex.ToString, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteLogServer(ex.ToString)
                        If show_error = True Then
                            MessageBox.Show(ex.ToString)
                        End If

                    End Try
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Message("ER14") + "" + vbNewLine + ex.ToString, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' True only when the directory exists. Directory.Exists returns False for empty, invalid or
    ''' inaccessible paths as well as missing ones, so btnOK_Click reports all of these as SE24.
    ''' </summary>
    Public Function chkPathExist(ByVal strSelectedPath As String) As Boolean
        Try
            If IO.Directory.Exists(strSelectedPath) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function
End Class
