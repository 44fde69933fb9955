Imports GalbeRio

''' <summary>
''' Status dialog for the setup steps. The heavy work runs on a worker thread in Installer, and
''' every visible change is sent back to the form through Invoke with the DisplaySafe or DisplayPer
''' delegates. Those delegates point at changeLables and changePercentage, which update the controls
''' on the thread that owns them.
''' </summary>
Public Class setupStatus
    ''' <summary>
    ''' Read from the registry in Installer. It decides whether this setup installs and manages the
    ''' SQL Server instance itself, which enables the service start, the session kill, the detach
    ''' and the attach-from-file paths.
    ''' </summary>
    Dim blnInstallDBbyUs As Boolean
    ''' <summary>
    ''' When False, Installer builds the database from the embedded scripts. When True, it attaches
    ''' existing files and only refreshes the admin password.
    ''' </summary>
    Dim blnDBExists As Boolean
    ''' <summary>
    ''' Passed to CreateDatabase_Table_functions as its saPwd argument.
    ''' </summary>
    Dim saPwd As String
    ''' <summary>
    ''' Holds the decrypted admin password. It is re-encrypted before being written to the
    ''' usermaster row for userid UR0001.
    ''' </summary>
    Dim dbAdminPwd As String
    Dim DBName As String
    Dim sqlInstanceName As String
    Dim strDocsLocation As String
    ''' <summary>
    ''' Chooses how the file and OCR services are installed. True installs them under the
    ''' LocalSystem account. False installs them under DSusername and DSpwd. It also gates running
    ''' the SQL Express setup and the extra msi near the end of Installer.
    ''' </summary>
    Dim blnDocsLocal_Network As Boolean
    Dim DSusername As String
    Dim DSpwd As String
    ''' <summary>
    ''' Registry codes read after the services are installed. A status of 2 with input 0 downloads
    ''' Windows Search. A status of 1 with input 0 starts the existing search service.
    ''' </summary>
    Dim searchEngineStatus As Int16
    Dim searchEngineUserInput As Int16
    ''' <summary>
    ''' Delegate for progress updates. It is created in DownloadSQL(fleName, whereToSave) and
    ''' invoked for each buffer read.
    ''' </summary>
    Dim showPercentage As DisplayPer
    ''' <summary>
    ''' Delegate for step updates. It is created at the top of Installer, so every Invoke call after
    ''' it, including the failure path, has a target.
    ''' </summary>
    Dim showDispaly As DisplaySafe
    ''' <summary>
    ''' Shared by CreateDatabase_Table_functions and Default_xmlIcon. The first assigns it and
    ''' closes it in its Finally; the second issues its commands on it. The Finally only runs after
    ''' Default_xmlIcon returns.
    ''' </summary>
    Dim conn As SqlClient.SqlConnection
    Dim sqlServer As Microsoft.SqlServer.Management.Smo.Server
    ''' <summary>
    ''' Set to 32 or 64 by SqlDownloading. DownloadSQL() reads it to build the query and to pick the
    ''' target file name, so SqlDownloading must run first.
    ''' </summary>
    Dim OS_type As Integer
    Dim connForAtach As SqlClient.SqlConnection
    ''' <summary>
    ''' Used both after success and after failure.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' lblFail is only shown by the "fail" and "failsql" steps of changeLables, so this branch
        ' runs only after a failure.
        If lblFail.Visible Then
            ' Every running process with that name is killed. Then End stops the whole application
            ' at once, so on failure the caller never receives a DialogResult.
            For Each SelectProcess As Process In Process.GetProcessesByName("dvPro")
                SelectProcess.Kill()
                SelectProcess.Dispose()
            Next
            End
        End If
        ' On success the dialog closes with OK and control returns to whoever showed it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub setupStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Installer runs on its own thread so the form can keep painting while the long
            ' installs and SQL work block. Errors from starting the thread are swallowed here.
            Dim loader As New System.Threading.Thread(AddressOf Installer)
            loader.Start()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Installer()
        Try
            ' Every status change from this thread goes through Invoke on this delegate. Invoke
            ' runs changeLables on the UI thread, which owns the labels.
            showDispaly = New DisplaySafe(AddressOf changeLables)
            ' If the registry key is missing, OpenSubKey returns Nothing and GetValue throws. The
            ' outer Catch then shows the "fail" step. A missing value converts to False for the
            ' Boolean fields.
            blnInstallDBbyUs = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
            sqlInstanceName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
            dbAdminPwd = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Adminpwd")
            ' The password is stored encrypted in the registry. It is decrypted with the same
            ' argument list that Encrypt uses further down, so the value round-trips unchanged.
            dbAdminPwd = Decrypt(dbAdminPwd, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)
            DBName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
            blnDBExists = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBExists")
            strDocsLocation = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
            blnDocsLocal_Network = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local")
            DSusername = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSusername")
            DSpwd = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd")
            DSpwd = Decrypt(DSpwd, "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192)
            ' Step one prepares the database. The SQL engine is only set up when this setup
            ' manages the server (blnInstallDBbyUs) and the service is not yet registered.
            If blnInstallDBbyUs Then
                If checkSQLServiceExists() = False Then
                    Invoke(showDispaly, "database", True, False)
                    If blnDocsLocal_Network Then
                        ' These are silent setup switches. They run with no UI, suppress any
                        ' reboot, install only the engine as a named instance, disable network
                        ' protocols, start automatically, and run under the system account.
                        Dim strArguments As String = "  /qn REBOOT=ReallySuppress ADDLOCAL=SQL_Engine INSTANCENAME=Zenvavan  DISABLENETWORKPROTOCOLS=1 SQLAUTOSTART=1  SQLACCOUNT= ""NT AUTHORITY\System"""
                        Dim SQLInstall As Process = Process.Start(Application.StartupPath & "\SQLEXPR.EXE", strArguments)
                        ' The wait keeps ChangeServiceType from running before setup has created
                        ' the service it reconfigures.
                        SQLInstall.WaitForExit()
                        ChangeServiceType()
                    End If
                    ' Runs whenever the service was missing, even if setup was skipped. It only
                    ' issues Start when the service reports Stopped.
                    start_sqlservices()
                Else
                    Invoke(showDispaly, "database", True, False)
                End If
            Else
                Invoke(showDispaly, "database", True, False)
            End If
            ' Runs on every path. The SMO-based calls in srvconnection, dbAttach and
            ' CreateDatabase_Table_functions depend on these runtime packages.
            CLR_SMO_installation()
            ' Order matters here. srvconnection first kills every session on the database, because
            ' a detach cannot succeed while other connections use it. dbDetach then detaches or
            ' drops it so it can be attached or rebuilt below.
            If blnInstallDBbyUs Then
                srvconnection()
                dbDetach()
            End If

            If blnDBExists = False Then
                ' A False result, whether from the attach shortcut or from script and seed errors,
                ' ends the whole install through the outer Catch.
                If CreateDatabase_Table_functions(sqlInstanceName, saPwd, DBName, strDocsLocation) = False Then
                    Throw New Exception("Database and tables creation failed.")
                End If
            Else
                If blnInstallDBbyUs Then
                    ' Re-attaches the database from DocsLocation\DB only when its mdf file is
                    ' actually there. Otherwise the database is left as the server has it.
                    If System.IO.File.Exists(strDocsLocation & "\DB\" & DBName & ".mdf") Then
                        If dbAttach(strDocsLocation) = False Then Throw New Exception("Database is not attached in SQL Server")
                    End If
                End If
                ' Errors while updating the admin password are logged and, when show_error is set,
                ' shown. They do not fail the install.
                Try
                    connectionString = "Data Source=" + sqlInstanceName + ";Initial Catalog=" + DBName + ";Integrated Security=True"
                    conn = New SqlClient.SqlConnection(connectionString)
                    conn.Open()
                    Dim sqlcmd As New SqlClient.SqlCommand()
                    sqlcmd.CommandText = "update usermaster set passward=@Password where userid='UR0001'"
                    sqlcmd.Parameters.AddWithValue("@Password", Encrypt(Trim(dbAdminPwd), "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192))
                    sqlcmd.Connection = conn
                    sqlcmd.ExecuteNonQuery()
                    conn.Close()
                    conn.Dispose()
                    sqlcmd.Dispose()
                Catch ex As Exception
                    If conn IsNot Nothing Then conn.Dispose()
                    WriteLogServer(ex.ToString())
                    If show_error Then MessageBox.Show(ex.ToString())
                End Try
            End If
            ' Marks the database step done. It is reached only when no earlier step threw.
            Invoke(showDispaly, "database", False, False)

            Invoke(showDispaly, "service", True, False)

            ' Both branches create DocsLocation\Docs, which does nothing if the folder already
            ' exists. Each service is installed only when chkAllServicesStatus reports it missing.
            If blnDocsLocal_Network = True Then
                System.IO.Directory.CreateDirectory(strDocsLocation & "\Docs")
                If chkAllServicesStatus("fileserver") = False Then
                    ' Builds a quoted InstallUtil command line. It registers the server executable
                    ' as a service with a name, a description, the LocalSystem account and an
                    ' empty log file path.
                    Dim strFileServer As String = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\dvProServer.exe"" /name=DranoLiaileServer " & " /desc=""Provides Melranex file services. Melranex Professional will not work if this service is not running.""" & " /account=localsystem" + " /LogFile="""" "
                    ' Shell with Wait = True blocks until InstallUtil exits, so the next service
                    ' check sees the result of this install.
                    Shell(strFileServer, AppWinStyle.Hide, True)
                End If
                If chkAllServicesStatus("ocr") = False Then
                    Dim strOCR As String = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\bin\dvOCRPro.exe"" /name=MelranexOCRPro " & " /desc=""Recognizes text content in scanned and imported files. Stopping or disabling this service will stop the OCR process in the background and will affect full text search results.""" & " /account=localsystem" + " /LogFile="""" "
                    Shell(strOCR, AppWinStyle.Hide, True)
                End If
            Else
                System.IO.Directory.CreateDirectory(strDocsLocation & "\Docs")
                If chkAllServicesStatus("fileserver") = False Then
                    ' Same registration as the other branch, but the service runs under the
                    ' account in DSusername and DSpwd. The decrypted password is placed inside the
                    ' quoted argument.
                    Dim strFileServer As String = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\dvProServer.exe"" /name=DranoLiaileServer" & " /desc=""Provides Melranex file services. Melranex Professional will not work if this service is not running.""" & " /account=user /user=""" & DSusername & """ /password=""" & DSpwd & """" & " /LogFile="""" "
                    Shell(strFileServer, AppWinStyle.Hide, True)
                End If
                If chkAllServicesStatus("ocr") = False Then
                    Dim strOCR As String = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\bin\dvOCRPro.exe"" /name=MelranexOCRPro" & " /desc=""Recognizes text content in scanned and imported files. Stopping or disabling this service will stop the OCR process in the background and will affect full text search results.""" & " /account=user /user=""" & DSusername & """ /password=""" & DSpwd & """" & " /LogFile="""" "
                    Shell(strOCR, AppWinStyle.Hide, True)
                End If

            End If
            Invoke(showDispaly, "service", False, False)

            Try
                ' Removes an Install.utillog file from the desktop if one exists. Any failure here
                ' is ignored.
                If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Install.utillog") Then
                    System.IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Install.utillog")
                End If
            Catch ex As Exception
            End Try

            searchEngineStatus = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SearchEngineStatus")
            searchEngineUserInput = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SearchEngineUserInput")
            ' Example: a status of 2 with input 0 downloads and installs Windows Search. A status
            ' of 1 with input 0 only starts and checks the existing service. Any other pair, such
            ' as 2 with 1, skips search setup.
            If searchEngineStatus = 2 AndAlso searchEngineUserInput = 0 Then
                Invoke(showDispaly, "windowssearch", True, False)
                ' The Wsearch flag passed to changeLables chooses between the done mark and the
                ' "Download failed" note with its tooltip.
                If InstallWindowsSearch() Then
                    Invoke(showDispaly, "windowssearch", False, True)
                Else
                    Invoke(showDispaly, "windowssearch", False, False)
                End If
            ElseIf searchEngineStatus = 1 AndAlso searchEngineUserInput = 0 Then
                StartWSearchService()
                CheckWinSearchService()
            End If
            ' The extra msi is installed silently, and the thread waits for it to finish. This
            ' happens only when CheckOsVersion does not return 1 and blnDocsLocal_Network is
            ' False. Errors are ignored.
            If Not CheckOsVersion() = 1 AndAlso Not blnDocsLocal_Network Then
                Try
                    Dim Strarguments As String = "msiexec /i """ & Application.StartupPath & "\UNCFATPHInstaller.msi"" /q /norestart"
                    Shell(Strarguments, AppWinStyle.Hide, True)
                Catch ex As Exception
                End Try
            End If
            'This is for the melranex search engine.
            Try
                Dim objClsIndex As New ClsIndexing
                objClsIndex.CreateIndexing(strDocsLocation & "\Docs")
                ' The DonotPromptIdx flag is cleared only when CreateIndexing returned without
                ' throwing. Indexing errors are swallowed so they never fail the install.
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", False)
            Catch ex As Exception

            End Try
            ' Shows the success label and the OK button. This is the only path to the "final"
            ' state.
            Invoke(showDispaly, "final", False, False)
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            ' Any exception not handled inside a step lands here. The "fail" step clears the
            ' DocsLocation registry value and shows the failure text with OK.
            Invoke(showDispaly, "fail", False, False)
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Sub ChangeServiceType()
        ' Builds the WMI object path for the SQL Server instance's service.
        Dim secedit As String = String.Format("Win32_Service.Name='{0}'", "MSSQL$ZENVAVAN")
        Try
            Dim mgtObj As New System.Management.ManagementObject(New System.Management.ManagementPath(secedit))

            ' Calls Win32_Service.Change positionally, leaving most arguments Nothing. The seventh
            ' and eighth positions carry the "LocalSystem" account name and an empty password.
            mgtObj.InvokeMethod("Change", New Object() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "LocalSystem", "", Nothing, Nothing, Nothing, Nothing})
            Try
                ' A second Change call sets only DesktopInteract through a parameter object. Its
                ' failure is ignored, so the account change above still stands.
                Dim servicehandle As System.Management.ManagementBaseObject = mgtObj.GetMethodParameters("Change")
                servicehandle("DesktopInteract") = True
                mgtObj.InvokeMethod("Change", servicehandle, Nothing)
            Catch ex As Exception

            End Try

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Installs the two runtime packages from the startup folder in sequence with "/q", waiting for
    ''' each. A failure is logged but not rethrown, so Installer continues.
    ''' </summary>
    Sub CLR_SMO_installation()
        Try
            Dim pstartSQLCLR As Process = System.Diagnostics.Process.Start(Application.StartupPath & "\SQLSysClrTypes_X86.msi", "/q")
            pstartSQLCLR.WaitForExit()
            Dim pstartSMO As Process = System.Diagnostics.Process.Start(Application.StartupPath & "\SharedManagementObjects_X86.msi", "/q")
            pstartSMO.WaitForExit()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Ends every session that is using DBName, so that dbDetach can detach or drop the database
    ''' afterwards.
    ''' </summary>
    Private Sub srvconnection()
        Dim connection As SqlClient.SqlConnection
        Dim server As Microsoft.SqlServer.Management.Smo.Server
        Try
            ' Re-reads the instance and database names from the registry, overwriting the fields
            ' Installer loaded.
            sqlInstanceName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("SQLInstanceName")
            DBName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("DBName")

            connection = New SqlClient.SqlConnection("Data Source=" + sqlInstanceName + ";Integrated Security=True")
            ' SMO needs a ServerConnection, so one is built over a Microsoft.Data.SqlClient
            ' connection with the same connection string.
            Dim serverConnection As Microsoft.SqlServer.Management.Common.ServerConnection = New Microsoft.SqlServer.Management.Common.ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(connection.ConnectionString))
            server = New Microsoft.SqlServer.Management.Smo.Server(serverConnection)

            Try
                ' Counts the sessions attached to the database, doubling single quotes so the name
                ' is a valid literal. Zero sessions means there is nothing to kill. If the count
                ' query fails, the code carries on and attempts the kill anyway.
                If server.ConnectionContext.ExecuteScalar("SELECT COUNT(*) FROM MASTER..SysProcesses WHERE DBId = DB_ID('" & Replace(DBName, "'", "''") & "')") = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception
            End Try
            Dim DBZenvaVan As Microsoft.SqlServer.Management.Smo.Database
            DBZenvaVan = server.Databases.Item(DBName)
            ' Processes are killed only when the server's database collection returns an entry for
            ' DBName.
            If DBZenvaVan IsNot Nothing Then
                server.KillAllProcesses(DBName)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Removes the current database from the instance before it is rebuilt or re-attached. The
    ''' database is detached when its data file still exists on disk, and dropped when the file is
    ''' gone.
    ''' </summary>
    Sub dbDetach()
        sqlInstanceName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
        Dim command As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection("Data Source='" & sqlInstanceName & "';Integrated Security=True")
        Try
            connection.Open()
            command = New SqlClient.SqlCommand("SELECT COUNT(*) FROM sys.databases WHERE [Name] = @DBName")
            ' If(DBName, String.Empty) passes an empty string instead of Nothing, so the parameter
            ' always has a value.
            command.Parameters.AddWithValue("@DBName", If(DBName, String.Empty))
            command.Connection = connection
            ' No database with that name means there is nothing to detach. The command and
            ' connection are disposed before the early exit.
            If command.ExecuteScalar() = 0 Then
                command.Dispose()
                connection.Dispose()
                Exit Sub
            End If
            command = New SqlClient.SqlCommand
            Dim strSelect As String
            strSelect = "SELECT filename FROM master..sysdatabases where name=@DBName"
            command.CommandText = strSelect
            command.Parameters.AddWithValue("@DBName", If(DBName, String.Empty))
            command.Connection = connection
            ' master..sysdatabases gives the primary file path. If that file exists, the database
            ' is detached with its full-text index files kept, so it can be attached again later.
            If System.IO.File.Exists(command.ExecuteScalar) = True Then
                command = New SqlClient.SqlCommand
                command.CommandText = "EXEC master.dbo.sp_detach_db @dbname = @DBName, @keepfulltextindexfile=N'true'"
                command.Parameters.AddWithValue("@DBName", If(DBName, String.Empty))
            Else
                command = New SqlClient.SqlCommand
                ' With the file missing, the database is dropped instead. Any ] in the name is
                ' doubled, so a name like a]b becomes [a]]b].
                command.CommandText = "DROP DATABASE [" & Replace(DBName, "]", "]]") & "]"
            End If
            command.Connection = connection
            command.ExecuteNonQuery()
            command.Dispose()
            connection.Dispose()

        Catch ex As Exception
            If command IsNot Nothing Then command.Dispose()
            connection.Dispose()
            ' Failures here are logged but not rethrown. Installer then goes on to the create or
            ' attach step regardless.
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the named SQL Server instance service only if it reports Stopped, then waits up to
    ''' one minute for Running. A timeout or a missing service is logged and not rethrown.
    ''' </summary>
    Sub start_sqlservices()
        Try
            docsSQL = New System.ServiceProcess.ServiceController("MSSQL$ZENVAVAN")
            docsSQL.Refresh()

            If docsSQL.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                docsSQL.Start()
                docsSQL.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the SQL Express installer for this machine's bitness is in the startup folder,
    ''' downloading it if needed. It returns True when blnInstallDBbyUs is False or the file already
    ''' exists. An exception reaches the end with no Return, so the Boolean result is False.
    ''' </summary>
    Function SqlDownloading() As Boolean
        Try
            If blnInstallDBbyUs Then
                ' OS_type is written to the field because DownloadSQL() reads it to choose the
                ' query value and the file name.
                If is64Bit() Then
                    OS_type = 64
                Else
                    OS_type = 32
                End If
                If OS_type = 32 Then
                    If System.IO.File.Exists(Application.StartupPath & "\SQLEXPR32_x86_ENU.EXE") = False Then
                        Invoke(showDispaly, "download", True, False)
                        ' On a failed download the "failsql" step shows the download error with
                        ' OK, and the caller gets False.
                        If DownloadSQL() = False Then
                            Invoke(showDispaly, "failsql", False, False)
                            Return False
                        End If
                        Invoke(showDispaly, "download", False, False)
                    End If
                Else '64
                    If System.IO.File.Exists(Application.StartupPath & "\SQLEXPR_x64_ENU.EXE") = False Then
                        Invoke(showDispaly, "download", True, False)
                        If DownloadSQL() = False Then
                            Invoke(showDispaly, "failsql", False, False)
                            Return False
                        End If
                        Invoke(showDispaly, "download", False, False)
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Attaches the database files found under strPath\DB. It returns True on success, or when the
    ''' server reports that the database already exists. It returns False when the connection fails,
    ''' the mdf is missing, or the attach fails.
    ''' </summary>
    Function dbAttach(ByVal strPath As String) As Boolean
        Dim connection As New SqlClient.SqlConnection("Data Source='" & sqlInstanceName & "';Persist Security Info=True;Integrated Security=True")
        Dim command As New SqlClient.SqlCommand()
        Try
            Try
                connection.Open()
            Catch ex As Exception
                WriteLogServer(ex.ToString())
                If show_error Then MessageBox.Show(ex.ToString())
                Return False
            End Try
            Dim serverConnection As Microsoft.SqlServer.Management.Common.ServerConnection = _
            New Microsoft.SqlServer.Management.Common.ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(connection.ConnectionString))
            Dim smoserver As Microsoft.SqlServer.Management.Smo.Server = New Microsoft.SqlServer.Management.Smo.Server(serverConnection)
            Dim filecoll As Specialized.StringCollection = New Specialized.StringCollection()

            ' Example: with strPath "D:\Data" and DBName "Docs", the files are
            ' "D:\Data\DB\Docs.mdf" and "D:\Data\DB\Docs_log.ldf".
            Dim pdfname As String = strPath & "\DB\" & DBName & ".mdf"
            Dim ldfname As String = strPath & "\DB\" & DBName & "_log.ldf"
            'Check whether the mdf file is present else return false
            If System.IO.File.Exists(pdfname) Then
                filecoll.Add(pdfname)
                filecoll.Add(ldfname)
            Else
                Return False
            End If
            'Attach to SQLServer
            If blnLocaNetwork = False Then
                ' Trace flag 1807 lets SQL Server use database files on a network path. The attach
                ' runs in the same batch so it takes effect for this call.
                command.CommandText = ("DBCC TraceOn(1807)" + "EXEC sp_attach_db @dbname = @DBName, @filename1 = @MdfFile, @filename2 = @LdfFile")
                command.Parameters.AddWithValue("@DBName", If(DBName, String.Empty))
                command.Parameters.AddWithValue("@MdfFile", pdfname)
                command.Parameters.AddWithValue("@LdfFile", ldfname)
                command.Connection = connection
                Try
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    ' An "already exists" error means the database is already attached, so it
                    ' counts as success. Any other error returns False without logging.
                    If ex.Message.StartsWith("Database '" & DBName & "' already exists. Choose a different database name.") Then
                        Return True
                    End If
                    Return False
                End Try
            Else
                ' The SMO attach uses RebuildLog, so the server can attach the files with a new
                ' log.
                smoserver.AttachDatabase(DBName, filecoll, Microsoft.SqlServer.Management.Smo.AttachOptions.RebuildLog)
            End If

            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            Return False
        Finally
            ' Runs on every return path, including the early Return False calls inside the Try.
            command.Dispose()
            connection.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Builds the database from the SQL scripts embedded in this assembly, then seeds default data
    ''' through Default_xmlIcon. It returns False on any failure. The saPwd and DBName parameters
    ''' hide the fields of the same names inside this function.
    ''' </summary>
    Function CreateDatabase_Table_functions(ByVal InstanceName As String, ByVal saPwd As String, ByVal DBName As String, ByVal strDocsLocation As String) As Boolean
        Try
            Dim strComm As IO.StreamReader
            Dim strSQL As String
            Try
                System.IO.Directory.CreateDirectory(strDocsLocation & "\DB")
                Application.DoEvents()
                If blnInstallDBbyUs Then
                    ' If the files were left behind by an earlier install, they are attached
                    ' instead of running the create scripts, and the seeding is skipped.
                    If System.IO.File.Exists(strDocsLocation & "\DB\" & DBName & ".mdf") Then
                        If dbAttach(strDocsLocation) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    ' Connects to master because the database script creates the database itself.
                    connectionString = "Data Source=" + InstanceName + ";Initial Catalog=master;Integrated Security=True"
                    conn = New SqlClient.SqlConnection(connectionString)
                    sqlServer = New Microsoft.SqlServer.Management.Smo.Server(New Microsoft.SqlServer.Management.Common.ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(conn.ConnectionString)))
                    strComm = New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType(), "DVSBDATABASE.sql"))
                    strSQL = strComm.ReadToEnd
                    strComm.Close()
                    strComm.Dispose()
                    strSQL = strSQL.Replace("C:\DVPro Data\DB", strDocsLocation & "\DB")
                    ' SMO's ConnectionContext.ExecuteNonQuery can run a script containing GO batch
                    ' separators, which a plain SqlCommand cannot.
                    sqlServer.ConnectionContext.ExecuteNonQuery(strSQL)

                    strComm = New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType(), "DVSBTABLE_fun.sql"))
                    strSQL = strComm.ReadToEnd
                    strComm.Close()
                    strComm.Dispose()
                    sqlServer.ConnectionContext.ExecuteNonQuery(strSQL)
                ElseIf blnInstallDBbyUs = False Then
                    connectionString = "Data Source=" + InstanceName + ";Initial Catalog=" + DBName + ";Integrated Security=True"
                    conn = New SqlClient.SqlConnection(connectionString)
                    sqlServer = New Microsoft.SqlServer.Management.Smo.Server(New Microsoft.SqlServer.Management.Common.ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(conn.ConnectionString)))

                    strComm = New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType(), "DVSBTABLE_fun.sql"))
                    strSQL = strComm.ReadToEnd
                    strComm.Close()
                    strComm.Dispose()
                    strSQL = strSQL.Replace("DVPro", DBName)
                    sqlServer.ConnectionContext.ExecuteNonQuery(strSQL)
                End If

                ' Seeding runs for both branches. Default_xmlIcon rethrows, so a seeding error
                ' lands in the Catch below and the function returns False.
                Default_xmlIcon()
                Return True
            Catch ex As Exception
                WriteLogServer(ex.ToString())
                If show_error Then MessageBox.Show(ex.ToString())
                Return False
            End Try
        Finally
            ' Closes the shared conn on every exit, after Default_xmlIcon has used it.
            If conn IsNot Nothing Then
                conn.Close()
                conn.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes the first-run rows: the default XML settings, the admin user's settings and password,
    ''' the folder and cabinet icons, and a sample PDF with its thumbnail. It also removes one
    ''' template. Every command runs on the shared conn. Any error is logged and rethrown.
    ''' </summary>
    Sub Default_xmlIcon()
        Try
            Dim objFSream As IO.FileStream
            Dim MyByte() As Byte
            objFSream = New IO.FileStream(Application.StartupPath & "\DefaultFiles\XML\ZenvaVan.xml", IO.FileMode.Open, IO.FileAccess.Read)
            ' ReDim to Length - 1 gives exactly Length bytes. For a 1,200-byte file the indexes
            ' run from 0 to 1199. An empty file gives an empty array.
            ReDim MyByte(objFSream.Length - 1)
            objFSream.Position = 0
            objFSream.Read(MyByte, 0, objFSream.Length)
            objFSream.Close()
            objFSream.Dispose()

            Dim strSQL As String = "update setting set COMPANYNAME='Melranex Trial',usersetting=@xmlSetting"
            Dim sqlCmd As New SqlClient.SqlCommand
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = conn
            ' The byte length is passed as the parameter size, so the whole file goes into the
            ' varbinary column.
            sqlCmd.Parameters.Add("@xmlSetting", SqlDbType.VarBinary, MyByte.Length).Value = MyByte
            sqlCmd.ExecuteNonQuery()

            ' The same command object is reused, so the @xmlSetting parameter added above still
            ' applies. The admin row therefore gets the same XML bytes plus the encrypted
            ' password.
            sqlCmd.CommandText = "update usermaster set usersetting=@xmlSetting,passward=@Password where userid='UR0001'"
            sqlCmd.Parameters.AddWithValue("@Password", Encrypt(Trim(dbAdminPwd), "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192))
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()

            MyByte = Nothing
            objFSream = New IO.FileStream(Application.StartupPath & "\DefaultFiles\FOLDERICON\Folder01.gif", IO.FileMode.Open, IO.FileAccess.Read)
            ReDim MyByte(objFSream.Length - 1)
            objFSream.Position = 0
            objFSream.Read(MyByte, 0, objFSream.Length)
            objFSream.Close()
            objFSream.Dispose()
            ' Folder icons are stored with ICONTYPE 'F' and cabinet icons with 'D'. The gif is
            ' inserted before any png, so it is the first row of its type.
            strSQL = "INSERT ICONMASTER (ICON,ICONTYPE)  VALUES (@ICO,'F')"

            sqlCmd = New SqlClient.SqlCommand
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = conn
            sqlCmd.Parameters.Add("@ICO", SqlDbType.VarBinary, MyByte.Length).Value = MyByte
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()

            MyByte = Nothing
            objFSream = New IO.FileStream(Application.StartupPath & "\DefaultFiles\CABINETICON\Cabinet01.gif", IO.FileMode.Open, IO.FileAccess.Read)
            ReDim MyByte(objFSream.Length - 1)
            objFSream.Position = 0
            objFSream.Read(MyByte, 0, objFSream.Length)
            objFSream.Close()
            objFSream.Dispose()
            strSQL = "INSERT ICONMASTER (ICON,ICONTYPE)  VALUES (@ICO,'D')"
            sqlCmd = New SqlClient.SqlCommand
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = conn
            sqlCmd.Parameters.Add("@ICO", SqlDbType.VarBinary, MyByte.Length).Value = MyByte
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
            MyByte = Nothing

            Dim strFiles() As String
            strFiles = System.IO.Directory.GetFiles(Application.StartupPath & "\DefaultFiles\FOLDERICON", "*.png")
            ' Sorting fixes the insert order of the folder pngs by file name. The cabinet pngs
            ' below are not sorted, so they go in the order Directory.GetFiles returns them.
            Array.Sort(strFiles)
            For Each strFile As String In strFiles
                objFSream = New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read)
                ReDim MyByte(objFSream.Length - 1)
                objFSream.Position = 0
                objFSream.Read(MyByte, 0, objFSream.Length)
                objFSream.Close()
                objFSream.Dispose()
                strSQL = "INSERT ICONMASTER (ICON,ICONTYPE)  VALUES (@ICO,'F')"
                sqlCmd = New SqlClient.SqlCommand
                sqlCmd.CommandText = strSQL
                sqlCmd.Connection = conn
                sqlCmd.Parameters.Add("@ICO", SqlDbType.VarBinary, MyByte.Length).Value = MyByte
                sqlCmd.ExecuteNonQuery()
                sqlCmd.Dispose()
                MyByte = Nothing
            Next

            strFiles = System.IO.Directory.GetFiles(Application.StartupPath & "\DefaultFiles\CABINETICON", "*.png")
            For Each strFile As String In strFiles
                objFSream = New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read)
                ReDim MyByte(objFSream.Length - 1)
                objFSream.Position = 0
                objFSream.Read(MyByte, 0, objFSream.Length)
                objFSream.Close()
                objFSream.Dispose()
                strSQL = "INSERT ICONMASTER (ICON,ICONTYPE)  VALUES (@ICO,'D')"
                sqlCmd = New SqlClient.SqlCommand
                sqlCmd.CommandText = strSQL
                sqlCmd.Connection = conn
                sqlCmd.Parameters.Add("@ICO", SqlDbType.VarBinary, MyByte.Length).Value = MyByte
                sqlCmd.ExecuteNonQuery()
                sqlCmd.Dispose()
                MyByte = Nothing
            Next


            objFSream = New IO.FileStream(Application.StartupPath & "\DefaultFiles\Sample_Invoice.pdf", IO.FileMode.Open, IO.FileAccess.Read)
            ReDim MyByte(objFSream.Length - 1)
            objFSream.Position = 0
            objFSream.Read(MyByte, 0, objFSream.Length)
            objFSream.Close()
            objFSream.Dispose()

            ' Inserts the sample PDF under the fixed ID AD0001. Both the file bytes and a
            ' thumbnail are stored.
            strSQL = "INSERT ADR (ADRID,ADRNAME,ADRfile,ADRTHUMBNAIL)  VALUES ('AD0001','Sample Invoice as page separator',@ADRFile,@ADRThumbnail)"

            sqlCmd = New SqlClient.SqlCommand
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = conn
            sqlCmd.Parameters.Add("@ADRFile", SqlDbType.VarBinary, MyByte.Length).Value = MyByte
            ' The thumbnail comes from CreateThumbnailNew with 170 and 220 as its size arguments.
            ' The parameter size is taken from the PDF's byte count.
            sqlCmd.Parameters.Add("@ADRThumbnail", SqlDbType.VarBinary, MyByte.Length).Value = CreateThumbnailNew(Application.StartupPath & "\DefaultFiles\Sample_Invoice.pdf", 170, 220, 0, 1)
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
            MyByte = Nothing

            'Permanent delete Delivery note Auditable template
            sqlCmd = New SqlClient.SqlCommand
            sqlCmd.CommandType = CommandType.Text
            ' Removes template AT00000005 from TEMPLATEMASTER here and from AUDITTEMPLATE below.
            ' Both IDs match.
            sqlCmd.CommandText = "DELETE FROM TEMPLATEMASTER WHERE TEMPLATEID = 'AT00000005'"
            sqlCmd.Connection = conn
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()

            sqlCmd = New SqlClient.SqlCommand
            sqlCmd.CommandType = CommandType.Text
            sqlCmd.CommandText = "DELETE FROM AUDITTEMPLATE WHERE AUDITTEMPID = 'AT00000005'"
            sqlCmd.Connection = conn
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            Throw
        End Try
    End Sub
    Sub changePercentage(ByVal Val As Int16)
        Try
            ' Called through DisplayPer on the UI thread. For example, 42 becomes "42%". Errors
            ' are ignored.
            lblSQLDownload_Per.Text = Val & "%"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Drives the step list on the UI thread. The type names a step; blnStartStop True shows it as
    ''' running, and False strikes it through and marks it done. Wsearch only matters for the
    ''' "windowssearch" stop. The type is lower-cased, so "Database" and "database" act the same.
    ''' </summary>
    Sub changeLables(ByVal type As String, ByVal blnStartStop As Boolean, ByVal Wsearch As Boolean)
        Try
            Select Case type.ToLower
                Case "download"
                    If blnStartStop Then
                        lblSQLDownload.Visible = True
                        lblSQLDownload_dot.Visible = True
                        peSQLDownload_Process.Visible = True
                        lblSQLDownload_msg.Visible = True
                        lblSQLDownload_Per.Visible = True
                    Else
                        ' The finished step's label gets a strikeout copy of the form's font,
                        ' together with the done mark and image.
                        lblSQLDownload.Font = New Drawing.Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Strikeout, Me.Font.Unit)
                        lblSQLDownload_dot.Visible = False
                        lblSQLDownload_Done.Visible = True
                        peSQLDownload_Image.Visible = True
                        peSQLDownload_Process.Visible = False
                        lblSQLDownload_msg.Visible = False
                    End If
                Case "database"
                    If blnStartStop Then
                        lblDatabase.Visible = True
                        lblDatabase_dot.Visible = True
                        peDatabase_Process.Visible = True
                        lblDatabase_msg.Visible = True
                    Else
                        lblDatabase.Font = New Drawing.Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Strikeout, Me.Font.Unit)
                        lblDatabase_dot.Visible = False
                        lblDatabase_Done.Visible = True
                        peDatabase_Image.Visible = True
                        peDatabase_Process.Visible = False
                        lblDatabase_msg.Visible = False
                    End If
                Case "service"
                    If blnStartStop Then
                        lblDocService.Visible = True
                        lblDocService_dot.Visible = True
                        peDocsService_Process.Visible = True
                    Else
                        lblDocService.Font = New Drawing.Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Strikeout, Me.Font.Unit)
                        lblDocService_dot.Visible = False
                        lblDocService_done.Visible = True
                        peDocsService_Image.Visible = True
                        peDocsService_Process.Visible = False
                    End If
                Case "windowssearch"
                    If blnStartStop Then
                        lblWsearch.Visible = True
                        lblWsearch_dot.Visible = True
                        PEWSearch_Process.Visible = True
                    Else
                        lblWsearch.Font = New Drawing.Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Strikeout, Me.Font.Unit)
                        lblWsearch_dot.Visible = False
                        PEWSearch_Process.Visible = False
                        ' Wsearch is True only when InstallWindowsSearch succeeded. Otherwise the
                        ' done label turns into a blue "Download failed" note whose tooltip
                        ' explains the skipped step.
                        If Wsearch Then
                            lblWsearch_done.Visible = True
                            PEWsearch_Image.Visible = True
                        Else
                            lblWsearch_done.ForeColor = Color.Blue
                            lblWsearch_done.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
                            PEWSearch_Image1.Visible = True
                            lblWsearch_done.Text = "Download failed"
                            lblWsearch_done.ToolTip = "The configuration wizard could not download the necessary search component due to network problems. Melranex will prompt you again to complete this step when you start the ‘Melranex Server Manager’ next time." + vbCrLf + _
                            "This search component is only necessary to perform searches for content within files and will not affect Melranex’s normal operation."
                            lblWsearch_done.Visible = True
                        End If
                    End If
                Case "final"
                    lblSuccess.Visible = True
                    btnOk.Visible = True
                Case "fail"
                    ' Clearing DocsLocation in the registry marks the configuration as not done.
                    ' The running spinners are hidden and the log file path is shown.
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DocsLocation", "")
                    PEWSearch_Process.Visible = False
                    peDocsService_Process.Visible = False
                    peDatabase_Process.Visible = False
                    lblFail.Text = "Melranex configuration failed. Please send the following log file to support" + vbCrLf + vbCrLf + Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\DVPro_Log.log"
                    lblFail.Visible = True
                    btnOk.Visible = True
                Case "failsql"
                    peSQLDownload_Process.Visible = False
                    lblFail.Text = "Download failed. Please check if you have an active internet connection and" & vbCrLf & "no firewall is blocking Melranex from sending request to our servers."
                    lblFail.Visible = True
                    btnOk.Visible = True
            End Select
            ' DoEvents lets the form repaint immediately after the change.
            Application.DoEvents()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Asks the update service for the SQL Express package link matching OS_type, then downloads it
    ''' into the startup folder. It returns False when the request fails or no link is found.
    ''' </summary>
    Function DownloadSQL() As Boolean
        Dim strUrl As String = String.Empty
        Try
            Dim requestWeb As Net.HttpWebRequest
            Dim responseWeb As Net.HttpWebResponse
            Dim strArray() As String

            Try
                requestWeb = CType(System.Net.WebRequest.Create("http://updates.example/redir/SQLServer.php?OS_type=" & OS_type), System.Net.HttpWebRequest)
                responseWeb = CType(requestWeb.GetResponse, System.Net.HttpWebResponse)
            Catch ex As Exception
                WriteLogServer(ex.ToString())
                Return False
            End Try
            strArray = Split(responseWeb.Headers.ToString, vbCrLf)
            For a As Integer = 0 To strArray.Length - 1
                If strArray(a) = "" Then Continue For
                If StrComp(strArray(a).Substring(0, 4).ToLower, "link", CompareMethod.Text) = 0 Then
                    strUrl = strArray(a).Substring(6)
                    strUrl = strUrl.Trim
                    Exit For
                End If
            Next
            responseWeb.Close()
            requestWeb.Abort()
            requestWeb = Nothing
            ' strUrl only stops being the String.Empty it started as when a Link header was found.
            If strUrl IsNot String.Empty Then
                ' If OS_type is neither 32 nor 64, no branch returns and the function ends with
                ' the default False.
                If OS_type = 32 Then
                    Return DownloadSQL(strUrl, Application.StartupPath & "\SQLEXPR32_x86_ENU.EXE")
                ElseIf OS_type = 64 Then
                    Return DownloadSQL(strUrl, Application.StartupPath & "\SQLEXPR_x64_ENU.EXE")
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            Return False
        End Try
    End Function
    Delegate Sub DisplayPer(ByVal val As Long)
    ''' <summary>
    ''' Streams the response at fleName to whereToSave in 4 KB chunks, reporting progress through
    ''' DisplayPer. It returns True once the file is written, or False when the request or the write
    ''' fails.
    ''' </summary>
    Public Function DownloadSQL(ByVal fleName As String, ByVal whereToSave As String)
        Try
            Dim requestWeb As Net.HttpWebRequest
            Dim responseWeb As Net.HttpWebResponse
            Dim readBytes As Long
            Dim fileSize As Long
            Try
                requestWeb = CType(System.Net.WebRequest.Create(fleName), System.Net.HttpWebRequest)
                responseWeb = CType(requestWeb.GetResponse, System.Net.HttpWebResponse)
            Catch ex As Exception
                WriteLogServer(ex.ToString())
                Return False
            End Try
            showPercentage = New DisplayPer(AddressOf changePercentage)
            ' ContentLength is -1 when the server sends no length. The fileSize > 0 check below
            ' then keeps the percentage at 0 until the final 100.
            fileSize = responseWeb.ContentLength
            Dim fileWriter As New IO.FileStream(whereToSave, IO.FileMode.Create)
            Try
            While True
                Dim fileBuffer(4095) As Byte
                Dim read As Long = responseWeb.GetResponseStream.Read(fileBuffer, 0, 4096)
                readBytes = readBytes + read
                ' Progress is the bytes read so far against the total. Example: 2,500,000 of
                ' 10,000,000 bytes gives 25. 4,096 of 10,000,000 gives 0.04, which rounds to 0.
                Dim percentage As Long = If(fileSize > 0, readBytes * 100 / fileSize, 0)
                Invoke(showPercentage, percentage)
                ' A read of 0 means the stream ended. 100% is reported before leaving the loop.
                If read = 0 Then
                    Invoke(showPercentage, 100)
                    Exit While
                End If
                fileWriter.Write(fileBuffer, 0, read)
            End While
            Finally
                ' The file and the response are closed even if a read or write throws. That
                ' exception then reaches the outer Catch and the function returns False.
                fileWriter.Close()
                responseWeb.Close()
            End Try
            requestWeb.Abort()
            requestWeb = Nothing
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Downloads and silently runs the Windows Search installer chosen by OS version and bitness,
    ''' then deletes the downloaded file. Major 5 minor 0, and any minor 5 version with no matching
    ''' case, return True without doing anything. Major versions other than 5 and 6 return False.
    ''' </summary>
    Function InstallWindowsSearch() As Boolean
        Try
            ' This local OS_type hides the field, so calling this method does not change what
            ' DownloadSQL() uses.
            Dim OS_type As Integer
            If is64Bit() Then
                OS_type = 64
            Else
                OS_type = 32
            End If
            Select Case System.Environment.OSVersion.Version.Major.ToString
                Case "5"
                    Select Case System.Environment.OSVersion.Version.Minor.ToString
                        Case "0"
                            '2000
                        Case "1"
                            'XP
                            Dim strUrl As String = String.Empty
                            Dim requestWeb As Net.HttpWebRequest
                            Dim responseWeb As Net.HttpWebResponse
                            Dim strArray() As String
                            Try
                                requestWeb = CType(System.Net.WebRequest.Create("http://updates.example/windows search/WindowsSearchLink.php?OS_str=XP&OS_type=" & OS_type), System.Net.HttpWebRequest)
                                responseWeb = CType(requestWeb.GetResponse, System.Net.HttpWebResponse)
                            Catch ex As Exception
                                WriteLogServer(ex.ToString())
                                Return False
                            End Try
                            strArray = Split(responseWeb.Headers.ToString, vbCrLf)
                            For a As Integer = 0 To strArray.Length - 1
                                If strArray(a) = "" Then Continue For
                                If StrComp(strArray(a).Substring(0, 4).ToLower, "link", CompareMethod.Text) = 0 Then
                                    strUrl = strArray(a).Substring(6)
                                    strUrl = strUrl.Trim
                                    Exit For
                                End If
                            Next
                            responseWeb.Close()
                            requestWeb.Abort()
                            requestWeb = Nothing
                            If strUrl IsNot String.Empty Then
                                ' DownloadWindowsSearch both downloads and runs the installer. The
                                ' file is deleted whether or not that worked, and only then is the
                                ' result checked.
                                Dim blnDownloaded As Boolean = DownloadWindowsSearch(strUrl, Application.StartupPath & "\WindowsDesktopSearch.exe")
                                Application.DoEvents()
                                If System.IO.File.Exists(Application.StartupPath & "\WindowsDesktopSearch.exe") Then
                                    System.IO.File.Delete(Application.StartupPath & "\WindowsDesktopSearch.exe")
                                End If
                                If Not blnDownloaded Then Return False
                            Else
                                Return False
                            End If
                        Case "2"
                            'Windows Server 2003
                            Dim strUrl As String = String.Empty
                            Dim requestWeb As Net.HttpWebRequest
                            Dim responseWeb As Net.HttpWebResponse
                            Dim strArray() As String
                            Try
                                requestWeb = CType(System.Net.WebRequest.Create("http://updates.example/windows search/WindowsSearchLink.php?OS_str=Win2K3&OS_type=" & OS_type), System.Net.HttpWebRequest)
                                responseWeb = CType(requestWeb.GetResponse, System.Net.HttpWebResponse)
                            Catch ex As Exception
                                WriteLogServer(ex.ToString())
                                Return False
                            End Try
                            strArray = Split(responseWeb.Headers.ToString, vbCrLf)
                            For a As Integer = 0 To strArray.Length - 1
                                If strArray(a) = "" Then Continue For
                                If StrComp(strArray(a).Substring(0, 4).ToLower, "link", CompareMethod.Text) = 0 Then
                                    strUrl = strArray(a).Substring(6)
                                    strUrl = strUrl.Trim
                                    Exit For
                                End If
                            Next
                            responseWeb.Close()
                            requestWeb.Abort()
                            requestWeb = Nothing
                            If strUrl IsNot String.Empty Then
                                Dim blnDownloaded As Boolean = DownloadWindowsSearch(strUrl, Application.StartupPath & "\WindowsDesktopSearch.exe")
                                Application.DoEvents()
                                If System.IO.File.Exists(Application.StartupPath & "\WindowsDesktopSearch.exe") Then
                                    System.IO.File.Delete(Application.StartupPath & "\WindowsDesktopSearch.exe")
                                End If
                                If Not blnDownloaded Then Return False
                            Else
                                Return False
                            End If
                    End Select
                ' Every major version 6 release is sent to the same request, and the package is
                ' saved as an .msu file.
                Case "6"
                    Dim strUrl As String = String.Empty
                    Dim requestWeb As Net.HttpWebRequest
                    Dim responseWeb As Net.HttpWebResponse
                    Dim strArray() As String
                    Try
                        requestWeb = CType(System.Net.WebRequest.Create("http://updates.example/windows search/WindowsSearchLink.php?OS_str=Vista&OS_type=" & OS_type), System.Net.HttpWebRequest)
                        responseWeb = CType(requestWeb.GetResponse, System.Net.HttpWebResponse)
                    Catch
                        Return False
                    End Try
                    strArray = Split(responseWeb.Headers.ToString, vbCrLf)
                    For a As Integer = 0 To strArray.Length - 1
                        If strArray(a) = "" Then Continue For
                        If StrComp(strArray(a).Substring(0, 4).ToLower, "link", CompareMethod.Text) = 0 Then
                            strUrl = strArray(a).Substring(6)
                            strUrl = strUrl.Trim
                            Exit For
                        End If
                    Next
                    responseWeb.Close()
                    requestWeb.Abort()
                    requestWeb = Nothing
                    If strUrl IsNot String.Empty Then
                        Dim blnDownloaded As Boolean = DownloadWindowsSearch(strUrl, Application.StartupPath & "\Windows6.0.msu")
                        Application.DoEvents()
                        If System.IO.File.Exists(Application.StartupPath & "\Windows6.0.msu") Then
                            System.IO.File.Delete(Application.StartupPath & "\Windows6.0.msu")
                        End If
                        If Not blnDownloaded Then Return False
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Saves the response at fleName to whereToSave, then launches that file with "/Quiet" and
    ''' waits for it to exit. It returns False when the request, the write or the launch fails.
    ''' </summary>
    Public Function DownloadWindowsSearch(ByVal fleName As String, ByVal whereToSave As String)
        Try
            Dim requestWeb As Net.HttpWebRequest
            Dim responseWeb As Net.HttpWebResponse
            Dim readBytes As Integer
            Dim fileSize As Long
            Try
                requestWeb = CType(System.Net.WebRequest.Create(fleName), System.Net.HttpWebRequest)
                responseWeb = CType(requestWeb.GetResponse, System.Net.HttpWebResponse)

            Catch ex As Exception
                WriteLogServer(ex.ToString())
                Return False
            End Try
            ' fileSize and readBytes are counted but never reported; this copy of the loop shows
            ' no progress.
            fileSize = responseWeb.ContentLength
            Dim FileWriter As New IO.FileStream(whereToSave, IO.FileMode.Create)
            Try
            While True
                Dim readBuffer(4095) As Byte
                Dim read As Integer = responseWeb.GetResponseStream.Read(readBuffer, 0, 4096)
                readBytes = readBytes + read
                If read = 0 Then
                    Exit While
                End If
                FileWriter.Write(readBuffer, 0, read)
            End While
            Finally
                FileWriter.Close()
                responseWeb.Close()
            End Try
            requestWeb.Abort()
            requestWeb = Nothing
            Try
                ' The exit code of the launched installer is not checked. A successful launch and
                ' wait is enough for True.
                Dim p2 As Process = System.Diagnostics.Process.Start(whereToSave, "/Quiet")
                p2.WaitForExit()
            Catch ex As Exception
                Return False
            End Try

            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Stops the SQL Server instance service if it is running, sets its logon account to
    ''' LocalSystem through WMI, then starts it again. It waits up to one minute for each state. Any
    ''' error returns False without logging.
    ''' </summary>
    Private Function startsqlservices() As Boolean
        Try
            docsSQL = New System.ServiceProcess.ServiceController("MSSQL$ZENVAVAN")
            docsSQL.Refresh()
            If docsSQL.Status = ServiceProcess.ServiceControllerStatus.Running Then
                docsSQL.Stop()
                docsSQL.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
            'Making sure that the service login is in system.
            Dim secedit3 As String = String.Format("Win32_Service.Name='{0}'", "MSSQL$ZENVAVAN")
            Dim mgtObj3 As New System.Management.ManagementObject(New System.Management.ManagementPath(secedit3))

            ' The account is changed while the service is stopped, so the restart below picks it
            ' up.
            mgtObj3.InvokeMethod("Change", New Object() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "LocalSystem", "", Nothing, Nothing, Nothing, Nothing})
            docsSQL.Refresh()
            If docsSQL.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                docsSQL.Start()
                docsSQL.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
            End If
            docsSQL.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Builds the same controls as the parameterless constructor; locForm is not read.
    ''' </summary>
    Public Sub New(ByVal locForm As Point)
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Its signature matches changeLables, so Invoke can run that method on the UI thread with the
    ''' step name and both flags.
    ''' </summary>
    Delegate Sub DisplaySafe(ByVal type As String, ByVal blnStartStop As Boolean, ByVal Wsearch As Boolean)
End Class
