' Manages the server's database and data folder from an advanced-settings form. It can restore the
' database from a backup file with SMO, take or roll back a "safepoint" by moving the documents
' folder aside and re-creating empty folders, and re-attach the database files when the database
' is missing. Service helpers wrap the shared Stop_Service/Start_Service calls behind a wait
' dialog, then refresh the form through ServiceControll, showtab_change and RefreshIcon. Other
' handlers apply and store the chosen skin, toggle a Run registry entry for startup, and show
' help. The methods share module-level state such as srv, dbName, sqlInstanceName and
' strDocsLocation; createsafepoint sets strdocslocation_drive, which deletesafepoint reads, so
' createsafepoint must run first.
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.Win32
Imports System.IO
Imports GalbeRio
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports TaskScheduler
Imports DevExpress.XtraEditors.Controls
Imports System.Text.RegularExpressions
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports System.ServiceProcess


Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration"

    ''' <summary>
    ''' Parent folder of strDocsLocation, including the trailing backslash: "D:\Data\Docs" gives
    ''' "D:\Data\". Only createsafepoint sets it, and deletesafepoint reuses it.
    ''' </summary>
    Dim strdocslocation_drive As String
    ''' <summary>
    ''' Kept as a field so that the catch and finally blocks of the service helpers can dispose the
    ''' wait dialog.
    ''' </summary>
    Private connWait As WaitDialogForm 'Variable used at the time of connection establishment


#End Region

#Region "Function"
    'Function to restore DB through files
    Private Sub fulldbrestore(ByVal dirname As String)
        ' The connection string names no catalog, so the connection is not tied to dbName, the
        ' database being replaced; the SqlClient object is used only to supply that string to the
        ' SMO ServerConnection.
        Try
            Dim dvcon As SqlConnection = New SqlConnection("Data Source=" & sqlInstanceName & ";Integrated Security=True")
            Dim svrConnectionDocsDb As ServerConnection = New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(dvcon.ConnectionString))
            srv = New Server(svrConnectionDocsDb)
            ' Dropping every session on dbName gives the restore exclusive access. Any failure in
            ' this step is ignored, so the restore is still attempted.
            Try
                Dim db As Database = srv.Databases.Item(dbName)
                If db IsNot DBNull.Value Then
                    srv.KillAllProcesses(dbName)
                End If
            Catch ex As Exception

            End Try
            ' The first file GetFiles returns is used as the backup device. An empty folder makes
            ' aryfi(0) throw, which goes to the catch below.
            Dim di As New DirectoryInfo(dirname)
            Dim aryfi() As FileInfo = di.GetFiles
            Dim dbi As New BackupDeviceItem
            Dim rstr As New Restore
            ' With NoRecovery the restored database stays in the restoring state and cannot be
            ' used until it is recovered.
            rstr.NoRecovery = True
            dbi = New BackupDeviceItem(aryfi(0).FullName, DeviceType.File)
            rstr.Devices.Add(dbi)
            rstr.Database = dbName
            ' The backup's logical files dbName and dbName_log are moved into the DB subfolder.
            ' For example, strDocsLocation "D:\Data\Docs" and dbName "X" give
            ' "D:\Data\Docs\DB\X.mdf" and "D:\Data\Docs\DB\X_log.ldf".
            rstr.RelocateFiles.Add(New RelocateFile(dbName, strDocsLocation & "\DB\" + dbName + ".mdf"))
            rstr.RelocateFiles.Add(New RelocateFile(dbName & "_log", strDocsLocation & "\DB\" + dbName + "_log.ldf"))
            ' ReplaceDatabase lets the restore overwrite an existing database of the same name.
            rstr.ReplaceDatabase = True
            rstr.SqlRestore(srv)
            rstr.Devices.Remove(dbi)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            ' exception_flag stops the BR43 message from appearing again while the flag stays set.
            ' The exception is still rethrown, so the caller learns the restore failed.
            If exception_flag = False Then
                exception_flag = True
                XtraMessageBox.Show(Message("BR43"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Throw ex
        End Try
    End Sub

    'Function of create safepoint
    Private Function createsafepoint(ByVal flag As Boolean) As Boolean

        ' flag True takes a safepoint and flag False rolls back to it. The result is True on
        ' success and False on any handled failure, which is logged and shown only when show_error
        ' is set.
        strdocslocation_drive = strDocsLocation.Substring(0, strDocsLocation.LastIndexOf("\") + 1)

        Try
            ' The order matters. Sessions are killed, the database is detached and all services
            ' are stopped so that no process holds files inside the folder about to be moved.
            If flag = True Then

                'Connect to server i.e. sql database
                srvconnection()

                'Detach the db
                dbDetach()

                'Stop melranex services
                Stop_Service(Service.All, False)

                'Move melranex folder 
                Try

                    ' If a safepoint folder is left over from an earlier run, it is first renamed
                    ' back to the data folder name beside the documents folder, after any folder
                    ' already using that name is deleted.
                    If System.IO.Directory.Exists(strdocslocation_drive + safepoint_foldername) Then
                        'Delete the folder dvpro data if exists already
                        If System.IO.Directory.Exists(strdocslocation_drive + "\DVPro Data") Then
                            System.IO.Directory.Delete(strdocslocation_drive + "\DVPro Data", True)
                        End If

                        'Rename the folder name created by safe_Melranex object
                        My.Computer.FileSystem.RenameDirectory(strdocslocation_drive + "\" + safepoint_foldername, "DVPro Data")
                    End If

                    'Move the melranex folder in safepoint 
                    If System.IO.Directory.Exists(strDocsLocation) Then
                        ' The whole documents folder becomes the safepoint: "D:\Data\Docs" moves
                        ' to "D:\Data\" plus safepoint_foldername. Fresh document and database
                        ' folders are then created under the registry DocsLocation, and the
                        ' services are restarted.
                        System.IO.Directory.Move(strDocsLocation, strdocslocation_drive + safepoint_foldername)
                    End If

                    'Create dvpro folder in secure drive
                    My.Computer.FileSystem.CreateDirectory(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "\" & documentFolderName)

                    'Create db folder in drive
                    My.Computer.FileSystem.CreateDirectory(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "\" & databaseFolderName)

                    'Restart melranex services
                    Start_Service(Service.All, True)
                Catch ex As Exception
                    ' Any failure in the move sequence is logged and reported as False.
                    WriteLogServer(ex.ToString)
                    If show_error Then
                        MessageBox.Show(ex.ToString)
                    End If
                    Return False
                End Try

            End If

            ' Rollback stops only the SQL Server service, which releases the database files. It
            ' then swaps the safepoint folder back in place of the current data folder and
            ' re-attaches the database through restoreDBatach.
            If flag = False Then
                Try

                    'Stop SQL Service
                    Stop_Service(Service.SQL_Server, False)

                    If System.IO.Directory.Exists(strdocslocation_drive + safepoint_foldername) Then

                        If System.IO.Directory.Exists(strDocsLocation) Then
                            'Delete Dvpro Data folder
                            If Not DeleteFolder(strDocsLocation) Then
                                Start_Service(Service.SQL_Server, True)
                                Return False
                            End If
                        End If

                        'Rename folder
                        My.Computer.FileSystem.RenameDirectory(strdocslocation_drive + safepoint_foldername, "DVPro Data")

                    End If

                    'Start SQL Service
                    Start_Service(Service.SQL_Server, True)
                    'Call restoreDBatach function
                    restoreDBatach()

                Catch ex As Exception
                    'Start SQL Service
                    Start_Service(Service.SQL_Server, True)
                    WriteLogServer(ex.ToString)
                    If show_error Then
                        MessageBox.Show(ex.ToString)
                    End If
                    Return False
                End Try

            End If

            ' Reached when the chosen branch finished without returning False.
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

            Return False
        End Try
    End Function

    'Restore the reparied Database through detach and attach method

    Private Sub restoreDBatach()
        ' Declared outside the Try so that the catch block can dispose the connection.
        Dim dvconnct As SqlConnection = Nothing

        Try

            ' DocsLocation and SQLInstanceName are re-read from the registry into the shared
            ' fields, so the attach paths below follow the stored values.
            strDocsLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
            sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")

            Dim SqlCmd As SqlClient.SqlCommand
            dvconnct = New SqlConnection("Data Source='" & sqlInstanceName & "';Integrated Security=True")
            dvconnct.Open()
            ' The parameterised count returns 1 when a database named dbName is already registered
            ' on the instance.
            SqlCmd = New SqlClient.SqlCommand("SELECT COUNT(*) FROM sys.databases WHERE [Name] = @dbName")
            SqlCmd.Parameters.AddWithValue("@dbName", dbName)
            SqlCmd.Connection = dvconnct

            ' Check whether the given database exists on the server or not

            If (SqlCmd.ExecuteScalar = 1) Then
                ' The database already exists, so nothing is attached and the method returns.
                SqlCmd.Dispose()
                dvconnct.Dispose()
                Exit Sub
            Else
                'create new database script and attach the physical files


                Dim svrConnectionDocsDb As ServerConnection = New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(dvconnct.ConnectionString))
                srv = New Server(svrConnectionDocsDb)

                ' The file list is used only by the SMO attach branch below.
                Dim files As New System.Collections.Specialized.StringCollection

                'Get the path of db_data folder

                Dim dbFullLocation As String
                Dim dbLogLocation As String

                ' Both paths come from the same base. For example, "D:\Data\Docs" with dbName "X"
                ' gives "D:\Data\Docs\DB\X.mdf" and "D:\Data\Docs\DB\X_log.ldf".
                dbFullLocation = strDocsLocation & "\DB\" & dbName & ".mdf"
                dbLogLocation = strDocsLocation & "\DB\" & dbName & "_log.ldf"

                ' Only the data file's existence is checked. If it is missing, message GN20 is
                ' shown and the method returns without attaching anything.
                If (File.Exists(dbFullLocation)) Then
                    files.Add(dbFullLocation)
                    files.Add(dbLogLocation)
                Else
                    XtraMessageBox.Show(Message("GN20"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    dvconnct.Dispose()
                    Exit Sub
                End If

                SqlCmd = New SqlClient.SqlCommand
                ' When blnLocaNetwork is False, a trace flag command and sp_attach_db run as one
                ' parameterised batch on the open connection. Otherwise SMO attaches the two files
                ' with AttachOptions.RebuildLog.
                If Not blnLocaNetwork Then

                    ' The two statements are joined without a separator. T-SQL still parses this
                    ' as two statements in one batch.
                    SqlCmd.CommandText = "DBCC TraceOn(1807)" & "EXEC sp_attach_db @dbname = @dbname, @filename1 = @filename1, @filename2 = @filename2"
                    SqlCmd.Parameters.AddWithValue("@dbname", dbName)
                    SqlCmd.Parameters.AddWithValue("@filename1", dbFullLocation)
                    SqlCmd.Parameters.AddWithValue("@filename2", dbLogLocation)
                    SqlCmd.Connection = dvconnct
                    SqlCmd.ExecuteNonQuery()
                Else
                    srv.AttachDatabase(dbName, files, AttachOptions.RebuildLog)
                End If
                dvconnct.Dispose()


            End If

        Catch ex As Exception
            ' Message GN21 is shown and the error logged. The bare Throw keeps the original stack,
            ' and createsafepoint's catch turns it into False.
            XtraMessageBox.Show(Message("GN21"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
            dvconnct.Dispose()
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Removes the safepoint created by createsafepoint. Because VB's Or does not short-circuit,
    ''' both subfolder deletions are attempted. If either fails, the safepoint folder is renamed to
    ''' RenameSafeFolder, after any older folder of that name is deleted; if both succeed, the
    ''' emptied safepoint folder is deleted. The result is True in both cases and when no safepoint
    ''' exists, and False only on an exception.
    ''' </summary>
    Private Function deletesafepoint() As Boolean


        Try

            If System.IO.Directory.Exists(strdocslocation_drive + safepoint_foldername) Then
                If Not DeleteFolder(strdocslocation_drive + safepoint_foldername + "\" + databaseFolderName) Or _
                        Not DeleteFolder(strdocslocation_drive + safepoint_foldername + "\" + documentFolderName) Then
                    If System.IO.Directory.Exists(strdocslocation_drive & "\" & RenameSafeFolder) Then
                        DeleteFolder(strdocslocation_drive & "\" & RenameSafeFolder)
                    End If

                    My.Computer.FileSystem.RenameDirectory(strdocslocation_drive + "\" + safepoint_foldername, RenameSafeFolder)

                    Return True
                Else
                    DeleteFolder(strdocslocation_drive + safepoint_foldername)
                End If


            End If


            Return True

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try
    End Function

    'Connect to server i.e. sql database
    Private Sub srvconnection()
        ' The connection targets dbName directly, and every session on it is killed so that the
        ' following detach can proceed. Failures are only logged, so the caller continues
        ' regardless.
        Try
            Dim dvcon As SqlConnection = New SqlConnection("Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True")
            Dim svrConnectionDocsDb As ServerConnection = New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(dvcon.ConnectionString))
            srv = New Server(svrConnectionDocsDb)
            Dim db As Database = srv.Databases.Item(dbName)
            If db IsNot DBNull.Value Then
                srv.KillAllProcesses(dbName)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            Exit Sub
        End Try

    End Sub

#End Region

    Private Sub filluser()


    End Sub

    Private Sub btnAuditBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuditBrowse.Click

    End Sub

    Private Sub btnAuditQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuditQuery.Click

    End Sub

    Private Sub btnDatabse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabse.Click

    End Sub

    Private Sub cmdRepLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepLocation.Click
        ' After the location-change dialog closes, Repository and RefreshIcon update the form with
        ' the result.
        Try
            Dim frmDocsChangeObj As New frmDocsChange()
            frmDocsChangeObj.ShowDialog()
            frmDocsChangeObj.Dispose()
            Repository()
            RefreshIcon()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub StopAllServices()
        Try
            ' The services are stopped only after a Yes to message SR12. No leaves everything
            ' untouched and skips the refresh calls.
            If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                connWait = New WaitDialogForm("", "Please wait...", New Size(170, 50), Me)
                connWait.Show()

                Stop_Service(Service.All, False)
                ' The same tab state is used as in the start helpers when strConnectMode is 3.
                showtab_change(False, 3)
            Else
                Exit Sub
            End If
            ServiceControll()
            RefreshIcon()
            connWait.Dispose()

        Catch ex As Exception
            ' The wait dialog may not exist yet if the failure came before it was created, hence
            ' the Nothing check.
            If connWait IsNot Nothing Then connWait.Dispose()
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts every service behind a wait dialog. It then sets the tabs from strConnectMode (3
    ''' gives showtab_change(False, 3), any other value gives showtab_change(True, 0)), refreshes
    ''' the service controls and logged-in user count, and always disposes the dialog in Finally.
    ''' </summary>
    Private Sub StartAllServices()
        Try
            connWait = New WaitDialogForm("", "Please wait...", New Size(170, 50), Me)
            connWait.Show()

            Start_Service(Service.All, True)

            If strConnectMode = 3 Then
                showtab_change(False, 3)
            Else
                showtab_change(True, 0)
            End If
            ServiceControll()
            lblusercount.Text = userLoggedInCount()
            RefreshIcon()

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            connWait.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Restart is a full stop followed by a full start, then the same tab and status refresh as
    ''' StartAllServices. The wider dialog fits the longer text.
    ''' </summary>
    Private Sub RestartAllServices()
        Try

            connWait = New WaitDialogForm("", "Restarting please wait...", New Size(275, 50), Me)
            connWait.Show()

            Stop_Service(Service.All, False)
            Start_Service(Service.All, True)

            If strConnectMode = 3 Then
                showtab_change(False, 3)
            Else
                showtab_change(True, 0)
            End If
            ServiceControll()
            lblusercount.Text = userLoggedInCount()
            RefreshIcon()

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            connWait.Dispose()
        End Try
    End Sub

    Private Sub hlDetails_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hlDetails.OpenLink
        Try
            ' The tab page and the left tree node are both set to index 4, so the two stay in
            ' step.
            tcServer.SelectedTabPageIndex = 4
            trvleft.SetFocusedNode(trvleft.Nodes(4))
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogout.Click

    End Sub

    ''' <summary>
    ''' The result is True only when the backup schedule location is not blank. A blank value shows
    ''' message BR4, and Exit Function returns the default False, as does an exception.
    ''' </summary>
    Function checkScheduleData() As Boolean
        Try
            If txtBackupSchLoc.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("BR4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same rule as checkScheduleData, applied to the restore location box.
    ''' </summary>
    Function checkRestoreData() As Boolean
        Try
            If txtRestoreLocation.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("BR4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click

    End Sub

    Private Sub cmdADSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub



    Private Sub gvThemes_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvThemes.MouseDown
        Try
            ' CalcHitInfo maps the click point to the grid, so only a click on a row changes the
            ' skin. The skin is applied to this form and to the default look-and-feel, which forms
            ' without their own setting follow. The selection is cleared on every click.
            Dim gridview As GridView = sender
            Dim hi As GridHitInfo = gridview.CalcHitInfo(e.Location)

            If hi.InRow Then
                strSkinName = gridview.GetRowCellValue(hi.RowHandle, "SkinName")
                LookAndFeel.SkinName = strSkinName
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(strSkinName)
            End If
            gridview.ClearSelection()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popUpConThemes_Closed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles popUpConThemes.Closed
        Try
            Dim edit As DevExpress.XtraEditors.PopupContainerEdit = sender
            ' The edit value is cleared first so that assigning the active skin name is a real
            ' change even when the name is unchanged. The name is then saved under the Skin value
            ' in the machine-wide registry, which needs write access.
            strSkinName = LookAndFeel.ActiveSkinName
            edit.EditValue = ""
            edit.EditValue = strSkinName
            edit.ToolTip = strSkinName
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Skin", strSkinName)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub chkStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartup.CheckedChanged
        Try
            If chkStartup.Checked = True Then
                ' The Alluser registry value chooses the machine-wide or the current-user Run key.
                ' Checking the box stores the quoted path to dvSvrMgr.exe with argument "S", so
                ' paths with spaces still work. Unchecking keeps the value but sets it to an empty
                ' string.
                If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Alluser") = True Then
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", """" & Application.StartupPath & "\dvSvrMgr.exe"" ""S""")
                Else
                    Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", """" & Application.StartupPath & "\dvSvrMgr.exe"" ""S""")
                End If
            Else
                If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Alluser") = True Then
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", "")
                Else
                    Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", "")
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lnkIndex_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkIndex.OpenLink
        Try
            ' Opens the indexing help address with the system's default handler.
            System.Diagnostics.Process.Start("http://www.product-help.example/redir/dvp/indexing.TS.redir.htm")
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnBroadcast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBroadcast.Click

    End Sub

    Private Sub lblHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHelp.Click

    End Sub

    Private Sub clickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles clickTimer.Tick
        ' One tick ends the click window: the timer stops and clickHappened is reset to False.
        clickTimer.Stop()
        clickHappened = False
    End Sub

    Private Sub PictureEdit1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureEdit1.Click
        Try


            ' A click attaches the shared tooltip controller and shows an information tooltip
            ' about running services under an account with network access. It also sets
            ' clickHappened, which clickTimer_Tick clears.
            PictureEdit1.ToolTipController = ToolTipController1

            PictureEdit1.ToolTipIconType = ToolTipIconType.Information
            PictureEdit1.ToolTipTitle = "When to change ""Logon As"" Property"
            PictureEdit1.ToolTip = "By default all services are set to run as 'Local System' which has access to all locally connected drives (including external USB drives). However, if you choose to place the data repository folder 'DVPro Data' on a network share or a network drive, it may not be accessible by the default 'Local System' account. In such case it will be necessary to run Melranex Services with a Windows account (user or group) that has full access to the chosen network resource. This may be necessary in other cases too like backing up to a network location."
            clickHappened = True

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If

        End Try
    End Sub
End Class
