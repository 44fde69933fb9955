' Supports several tabs of a server settings form: a logon startup entry, repository details read
' from the registry, a full export of the document store, control of an indexing Windows service,
' license activation and an optimize interval. The export starts in ExporEntireRepository, which
' loads id-to-name tables for folders and container files. It then calls ExportDocs on each
' top-level document directory; that call recurses down the tree, copying files under their
' display names. ExportDocs builds the target path in the shared fields strExportLocation and
' strPathLong, appending a segment on entry and trimming it on exit. Paths that are too long are
' collected in dtPathLong and shown in a list afterwards, and blnExport records whether any
' directory failed.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.ServiceProcess
Imports System.Threading
Imports GalbeRio

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

    ''' <summary>
    ''' Maps folder ids to folder names, with folderid as primary key so that ExportDocs can Find a
    ''' directory by its last path segment; loaded by ExporEntireRepository before the tree walk.
    ''' </summary>
    Dim dtFolder As DataTable
    ''' <summary>
    ''' Maps container file ids to file names, keyed on fileid; ExportDocs looks up each stored file
    ''' by the part of its name before the first dot.
    ''' </summary>
    Dim dtContainer As DataTable
    ''' <summary>
    ''' Document root read from the DocsLocation registry value when an export starts; source files
    ''' are read from its Docs subfolder.
    ''' </summary>
    Dim DocFolderPath As String
    ''' <summary>
    ''' Reset to False before an export and set to True by ExportDocs when a directory throws; read
    ''' afterwards to pick the success or failure message.
    ''' </summary>
    Dim blnExport As Boolean
    ''' <summary>
    ''' Scratch row reused for each over-long path added to dtPathLong.
    ''' </summary>
    Dim drErr As DataRow
    ''' <summary>
    ''' Destination path relative to the chosen export folder, kept in step with strExportLocation;
    ''' it is only used for the over-long path list.
    ''' </summary>
    Private strPathLong As String
    ''' <summary>
    ''' Absolute destination directory for the directory that ExportDocs is processing; each nested
    ''' call appends one segment and removes it again, so the field behaves like a stack.
    ''' </summary>
    Private strExportLocation As String

#End Region

#Region "StartUp Settings tab"

    ''' <summary>
    ''' Registers the server manager to run at logon with the argument "S". It uses the machine-wide
    ''' Run key when the Alluser value is true and the current user's Run key otherwise. The
    ''' DVSMBSvr value is first set to an empty string, then overwritten with the full command.
    ''' </summary>
    Private Sub chkStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Alluser") = True Then
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", "")
            Else
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", "")
            End If

            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Alluser") = True Then

                ' Both the executable path and the argument are wrapped in double quotes, so a
                ' startup path containing spaces stays one token, e.g. "C:\Program
                ' Files\App\dvSvrMgr.exe" "S".
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", Chr(34) & Application.StartupPath & "\dvSvrMgr.exe" & Chr(34) & " " & Chr(34) & "S" & Chr(34))
            Else
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True).SetValue("DVSMBSvr", Chr(34) & Application.StartupPath & "\dvSvrMgr.exe" & Chr(34) & " " & Chr(34) & "S" & Chr(34))
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "RepositoryInfo tab"

    ''' <summary>
    ''' Fills the repository tab from registry values and places each browse button just right of
    ''' its text box.
    ''' </summary>
    Sub Repository()
        Try
            sqlInstanceName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
            dbName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
            ' blnSQLhandleByUS only chooses the label text, distinguishing a bundled SQL Server
            ' Express instance from a user-specified database.
            If blnSQLhandleByUS Then
                lblP12.Text = "SQL Server Express installed by Melranex"
            Else
                lblP12.Text = "User specified database"
            End If
            lblRealtimeNote.Text = Message("ER5")

            ' Shown as instance\database; for example, instance SQLEXPRESS and database DocsDB
            ' give "SQLEXPRESS\DocsDB".
            txtDatabase.Text = sqlInstanceName & "\" & dbName
            ' Each button sits 5 pixels right of its text box and 2 pixels higher, so it lines up
            ' with the editor's border.
            btnDatabse.Location = New Point(txtDatabase.Location.X + txtDatabase.Width + 5, txtDatabase.Location.Y)
            btnDatabse.Top = txtDatabase.Top - 2
            txtRepository.Text = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
            cmdRepLocation.Location = New Point(txtRepository.Location.X + txtRepository.Width + 5, txtRepository.Location.Y)
            cmdRepLocation.Top = txtRepository.Top - 2
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "UserList tab"

    Sub UserList()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

    End Sub

#End Region

#Region "Archive Tab"

    ''' <summary>
    ''' Exports every stored document to a folder the user picks. The first pass walks the directory
    ''' tree through ExportDocs. The second pass copies every file version listed in the fileversion
    ''' table. It then reports success or failure and lists any paths skipped for length.
    ''' </summary>
    Private Sub ExporEntireRepository()
        Dim m_WaitForm As DevExpress.Utils.WaitDialogForm = Nothing
        Try
            Dim dcFolder(1) As DataColumn
            Dim dcFile(1) As DataColumn
            Dim blnError As Boolean
            Dim blnProceed As Boolean = True
            ' Clears over-long entries left from an earlier export, so the list at the end covers
            ' only this run.
            dtPathLong.Rows.Clear()
            If blnProceed Or blnError Then
                Dim strpath As String
                Dim hwnd As Integer
                ' The form's window handle is passed to the folder browser as its owner.
                hwnd = Me.Handle.ToInt32
                strpath = BrowseForFolder(hwnd, "Select a location to export documents", False)
                ' An empty result means the browse dialog was cancelled, and nothing is exported.
                If strpath <> "" Then
                    ' When the top export folder already exists under the chosen location, the
                    ' user must confirm; answering No returns before any file is copied.
                    If Directory.Exists(strpath.Trim() & "\Melranex") = True Then
                        If XtraMessageBox.Show(Message("ER3"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                    End If
                    WaitCursor()
                    DocFolderPath = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DocsLocation")
                    m_WaitForm = New DevExpress.Utils.WaitDialogForm("", "Export Repository in progress..." & vbCrLf & "Please wait...", New System.Drawing.Size(250, 75), Me)
                    blnExport = False
                    ' The export runs on the UI thread, so DoEvents calls let the wait dialog
                    ' paint between steps.
                    Application.DoEvents()
                    dtFolder = New DataTable
                    dtContainer = New DataTable
                    ' Primary keys are set so that Rows.Find works; the column lookups by
                    ' lowercase name still find FolderID and FileID because DataTable column names
                    ' match case-insensitively.
                    dtFolder = objDB.cmdDataTable("Select FolderID,FolderName from FolderStructure")
                    dcFolder(0) = dtFolder.Columns("folderid")
                    dtFolder.PrimaryKey = dcFolder
                    dtContainer = objDB.cmdDataTable("Select FileID,FileName From Container")
                    dcFile(0) = dtContainer.Columns("fileid")
                    dtContainer.PrimaryKey = dcFile
                    Dim dirinfo As String
                    ' Passing True makes each top-level call reset the shared path fields to the
                    ' export root before it walks that subtree.
                    For Each dirinfo In System.IO.Directory.GetDirectories(DocFolderPath & "\Docs\")
                        ExportDocs(dirinfo, strpath, True)
                    Next

                    Dim intfile As Integer

                    Dim ds As DataSet

                    ' Second pass: for each container file, fetches every version row whose fileid
                    ' starts with that file's 10-character id; single quotes are doubled so the id
                    ' cannot break the SQL string.
                    For intfile = 0 To dtContainer.Rows.Count - 1
                        ds = New DataSet
                        ds = objDB.cmdDataset("Select * from fileversion where substring(fileid, 1 , 10) ='" & dtContainer.Rows(intfile)("fileid").ToString().Replace("'", "''") & "'")
                        Dim strID As String
                        Dim startpos As Integer = 1
                        For intchil As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            ' The string from GetPath is split on ">"; part 0 is replaced below,
                            ' and part 1 is used as the destination path relative to the export
                            ' root.
                            strID = GetPath(ds.Tables(0).Rows(intchil)("FILEID").ToString.Substring(0, 10), "N")

                            Dim strDBPath() As String = strID.Split(">")
                            ' Source path is the folder of column 1, then the version id from
                            ' column 0, then the extension of column 1; for example, "12\A.pdf"
                            ' with id "0000000001_2" gives "12\0000000001_2.pdf".
                            strDBPath(0) = ds.Tables(0).Rows(intchil)(1).ToString.Substring(0, (ds.Tables(0).Rows(intchil)(1).ToString.LastIndexOf("\") + 1)) & ds.Tables(0).Rows(intchil)(0).ToString & Path.GetExtension(ds.Tables(0).Rows(intchil)(1).ToString)
                            ' Destination name inserts whatever follows the first 10 characters of
                            ' the version id; for example, "Folder\Report.pdf" with id
                            ' "0000000001_2" gives "Folder\Report_2.pdf", so versions do not
                            ' overwrite each other.
                            strDBPath(1) = strDBPath(1).Substring(0, (strDBPath(1).LastIndexOf("\") + 1)) & Path.GetFileNameWithoutExtension(strDBPath(1)) & Path.GetFileNameWithoutExtension(ds.Tables(0).Rows(intchil)(0).ToString).Substring(10) & Path.GetExtension(strDBPath(1))
                            ' Full destinations longer than 250 characters are listed as file
                            ' entries ("FL") rather than copied.
                            If (strpath & "\Melranex\" & strDBPath(1)).Length > 250 Then
                                drErr = dtPathLong.NewRow
                                drErr("FileFolder") = "FL"
                                drErr("FileFolderPath") = "Melranex\" & strDBPath(1)
                                dtPathLong.Rows.Add(drErr)
                                Application.DoEvents()
                            Else
                                ' A version whose stored file is missing is skipped without being
                                ' reported.
                                If System.IO.File.Exists(DocFolderPath & "\Docs\" & strDBPath(0)) = True Then
                                    System.IO.File.Copy(DocFolderPath & "\Docs\" & strDBPath(0), strpath & "\Melranex\" & strDBPath(1), True)
                                    Application.DoEvents()
                                End If
                            End If

                        Next
                        ds.Dispose()
                    Next

                    ' On success, the export folder is opened with the shell after the message box
                    ' is shown.
                    If blnExport = False Then
                        m_WaitForm.Dispose()
                        XtraMessageBox.Show(Message("ER1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        System.Diagnostics.Process.Start(strpath)
                        Application.DoEvents()
                    Else
                        m_WaitForm.Dispose()
                        XtraMessageBox.Show(Message("ER2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    DefaultCursorSB()
                    ' Skipped paths are shown modally only after the cursor has been restored.
                    If dtPathLong.Rows.Count > 0 Then
                        Dim objError As New frmErrorFileList(dtPathLong)
                        objError.ShowDialog()
                        objError.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            ' The wait form is disposed here because an exception skips the normal Dispose calls.
            If m_WaitForm IsNot Nothing Then m_WaitForm.Dispose()
            DefaultCursorSB()
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports one source directory and its whole subtree. The directory's name is taken as a
    ''' folder id, and the destination is built from the matching folder names. Top-level calls pass
    ''' blnAddMelranex as True to reset the shared path fields; recursive calls pass False and
    ''' continue from the parent's path.
    ''' </summary>
    Private Sub ExportDocs(ByVal dirName As String, Optional ByVal spath As String = "", Optional ByVal blnAddMelranex As Boolean = False)
        If blnAddMelranex = True Then
            strExportLocation = spath & "\Melranex"
            strPathLong = "Melranex"
        End If
        Dim di As New IO.DirectoryInfo(dirName)
        Dim diar1 As IO.DirectoryInfo()
        Dim drfound As DataRow
        Try
            If dirName <> DocFolderPath Then
                ' The last path segment is the folder id; an unknown id returns at once, skipping
                ' this directory and everything below it, and nothing is trimmed because no
                ' segment was appended.
                drfound = dtFolder.Rows.Find(dirName.Substring(dirName.LastIndexOf("\") + 1))

                If Not drfound Is Nothing Then
                    strExportLocation = strExportLocation & "\" & drfound("foldername")
                    strPathLong = strPathLong & "\" & drfound("foldername")
                Else
                    Exit Sub
                End If
            Else
                strExportLocation = spath & "\Melranex"
                strPathLong = "Melranex"
            End If
            If Not drfound Is Nothing Then
                ' A folder path over 250 characters is recorded as a folder entry ("FD") and not
                ' created, but the loop below still examines its files.
                If strExportLocation.Length > 250 Then
                    drErr = dtPathLong.NewRow
                    drErr("FileFolder") = "FD"
                    drErr("FileFolderPath") = strPathLong
                    dtPathLong.Rows.Add(drErr)
                    'Add to grid
                Else
                    System.IO.Directory.CreateDirectory(strExportLocation)
                    Application.DoEvents()
                End If
            End If
            diar1 = di.GetDirectories()
            Dim dra As IO.FileInfo() = di.GetFiles()
            Dim dr As IO.FileInfo
            Dim drfound1 As DataRow
            For Each dr In dra
                ' A file's id is the text before its first dot; for example, "0000000012.pdf"
                ' gives "0000000012". A name with no dot, or one that starts with a dot, is looked
                ' up whole.
                If dr.Name.IndexOf(".") > 0 Then
                    drfound1 = dtContainer.Rows.Find(dr.Name.Substring(0, dr.Name.IndexOf(".")))
                Else
                    drfound1 = dtContainer.Rows.Find(dr.Name)
                End If

                ' Files with no matching container row are left out of the export.
                If Not drfound1 Is Nothing Then
                    ' Files use a 256-character limit, while folders use 250.
                    If (strExportLocation & "\" & drfound1("filename")).ToString().Length > 256 Then
                        'Add to grid
                        drErr = dtPathLong.NewRow
                        drErr("FileFolder") = "FL"
                        drErr("FileFolderPath") = strPathLong & "\" & drfound1("filename").ToString
                        dtPathLong.Rows.Add(drErr)
                        Application.DoEvents()
                    Else
                        ' Copies under the display name from the container table, overwriting any
                        ' file already there.
                        IO.File.Copy(dr.FullName, strExportLocation & "\" & drfound1("filename"), True)
                        Application.DoEvents()
                    End If
                End If

            Next
            Dim sfile As IO.DirectoryInfo
            For Each sfile In diar1
                ' Recursion passes False, so the child appends its own segment to the current
                ' strExportLocation.
                ExportDocs(sfile.FullName, strExportLocation)
            Next
            ' Removes this directory's segment on the way out so that siblings start from the
            ' parent; for example, "D:\Out\X\Invoices" becomes "D:\Out\X".
            strExportLocation = strExportLocation.Substring(0, strExportLocation.LastIndexOf("\"))
            strPathLong = strPathLong.Substring(0, strPathLong.LastIndexOf("\"))
        Catch ex As Exception
            ' Trims only when a segment was appended for this directory, keeping the shared paths
            ' balanced for the caller's next sibling.
            If Not drfound Is Nothing Then
                strExportLocation = strExportLocation.Substring(0, strExportLocation.LastIndexOf("\"))
                strPathLong = strPathLong.Substring(0, strPathLong.LastIndexOf("\"))
            End If
            WriteLogServer(ex.ToString())
            ' The exception is logged and swallowed, so the walk continues, but the export as a
            ' whole is reported as failed.
            blnExport = True
        End Try
    End Sub

#End Region

#Region "Index/Report tab"

#Region "NotifyIcon"
    Sub NotifyIconMenu()

    End Sub

    Private Sub dvpNotifyIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dvpNotifyIcon.DoubleClick

    End Sub

    Private Sub dvpNotifyIcon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dvpNotifyIcon.MouseUp

    End Sub

#End Region

#Region "Profiles Menu"

    Private Sub cmdAddProf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProf.Click

    End Sub

    Private Sub cmdEditProf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProf.Click

    End Sub

    Private Sub cmdDeleteProf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteProf.Click

    End Sub
    Private Sub popLogOutIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popLogOutIn.ItemClick

    End Sub
#End Region

#Region "Properties"

    Private Sub cmdAddProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProp.Click

    End Sub

    Private Sub cmdDelProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelProp.Click

    End Sub

    Private Sub cmdEditProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProp.Click

    End Sub

#End Region

    ''' <summary>
    ''' Button entry point for the full repository export.
    ''' </summary>
    Private Sub cmdArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArchive.Click
        Try
            ExporEntireRepository()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts the indexing service only when it is stopped; in any other state it is left alone.
    ''' </summary>
    Sub StartIndexService()
        Try
            docsOCR.Refresh()
            ' Status is a cached snapshot, so Refresh is needed before each check. This blocks the
            ' UI thread, polling every 100 ms, until the service reports Running or returns to
            ' Stopped.
            If docsOCR.Status = ServiceControllerStatus.Stopped Then
                docsOCR.Start()
                docsOCR.Refresh()
                While docsOCR.Status <> ServiceControllerStatus.Running AndAlso docsOCR.Status <> ServiceControllerStatus.Stopped
                    System.Threading.Thread.Sleep(100)
                    docsOCR.Refresh()
                End While
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stops the indexing service only when it is running. If it does not stop within a minute,
    ''' WaitForStatus throws a timeout exception, which the catch logs.
    ''' </summary>
    Sub StopIndexService()
        Try
            docsOCR.Refresh()
            ' Blocks the UI thread until the service reports Stopped, for a minute at most.
            If docsOCR.Status = ServiceControllerStatus.Running Then
                docsOCR.Stop()
                docsOCR.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, reindexes the Docs folder under strDocsLocation. The success message
    ''' appears only when Reindexing returns True; a False result ends silently, and an exception
    ''' shows a general message.
    ''' </summary>
    Private Sub btnIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIndex.Click
        Try
            If XtraMessageBox.Show(Message("IN1"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim objCls As New ClsIndexing
                Dim blnstart As Boolean = objCls.Reindexing(strDocsLocation & "\Docs", False)
                If blnstart Then
                    XtraMessageBox.Show(Message("IN4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            XtraMessageBox.Show(Message("IN5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty DataSet with an INDEX table and two string columns, Extention and Type. If
    ''' an exception occurs, the function falls through and returns Nothing.
    ''' </summary>
    Function Schema_dataset() As DataSet

        Dim ds As New DataSet
        Dim drBase As DataRow
        Dim dcBase As DataColumn
        Try

            ds.Tables.Add("INDEX")

            dcBase = New DataColumn("Extention")
            ds.Tables("INDEX").Columns.Add(dcBase)

            dcBase = New DataColumn("Type")
            ds.Tables("INDEX").Columns.Add(dcBase)

            Return ds

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Logging off hides the form and sets the RemPass registry value to the string "False", then
    ''' updates the tray icon and its tooltip.
    ''' </summary>
    Private Sub hlnkLogOut_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hlnkLogOut.OpenLink
        Try
            Me.Visible = False
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("RemPass", "False")
            RefreshIcon()
            dvpNotifyIcon.Text = "Melranex SB - Logged Off"
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "LisenceInfo-Tab"

    ''' <summary>
    ''' Deletes a directory tree depth-first, so each directory should be empty by the time
    ''' Directory.Delete runs. Files that cannot be deleted are skipped silently; the directory
    ''' delete then throws, and the outer catch logs it.
    ''' </summary>
    Private Sub DeleteFolderRep(ByVal dirName As String)
        Try
            Dim di As New DirectoryInfo(dirName)
            Dim blnProtected As Boolean = False
            Dim diar1 As DirectoryInfo() = di.GetDirectories()
            Dim dra As FileInfo() = di.GetFiles()
            Dim dr As FileInfo
            For Each sfile As DirectoryInfo In diar1
                DeleteFolderRep(sfile.FullName)
            Next

            For Each dr In dra
                Try
                    ' Setting the attributes to Normal clears read-only, which would otherwise
                    ' make File.Delete fail.
                    dr.Attributes = System.IO.FileAttributes.Normal
                    System.IO.File.Delete(dr.FullName)
                Catch ex As Exception
                End Try
            Next
            If blnProtected = False Then
                di.Attributes = System.IO.FileAttributes.Normal
                System.IO.Directory.Delete(dirName)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces every exact, case-sensitive occurrence of oldDBPath with newDBPath in the alias
    ''' file at firebirdPath. The whole file is read and closed first, then deleted and written
    ''' again; WriteLine adds a line break at the end. A missing file is left untouched.
    ''' </summary>
    Sub EditAliasFile(ByVal firebirdPath As String, ByVal oldDBPath As String, ByVal newDBPath As String)

        Try
            If File.Exists(firebirdPath) = True Then


                Dim objStreamRead As New FileStream(firebirdPath, FileMode.OpenOrCreate)
                Dim objStreamReader As New StreamReader(objStreamRead)

                Dim sbContent As StringBuilder = New StringBuilder(objStreamReader.ReadToEnd.ToString)

                sbContent.Replace(oldDBPath, newDBPath)


                ' Both streams are closed before File.Delete, because an open handle would keep
                ' the file locked.
                objStreamReader.Close()
                objStreamRead.Close()

                Try
                    File.Delete(firebirdPath)
                Catch ex As Exception
                End Try

                Dim objStreamWrite As New FileStream(firebirdPath, FileMode.OpenOrCreate)
                Dim objStreamWriter As New StreamWriter(objStreamWrite)
                objStreamWriter.WriteLine(sbContent.ToString)
                objStreamWriter.Close()
                objStreamWrite.Close()

                sbContent = Nothing
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdOCRActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOCRActivate.Click

    End Sub

    ''' <summary>
    ''' Tag 1 opens the activation dialog in "S" mode. Any other value opens it in "OA" mode with
    ''' the registration group hidden and name fields shown. In either mode, confirming with OK
    ''' refreshes the key display and calls Licensekey("S").
    ''' </summary>
    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Try
            If cmdActivate.Tag = 1 Then
                Dim objActivate As New frmActivation("S")
                If objActivate.ShowDialog = Windows.Forms.DialogResult.OK Then

                    Keys_Display()
                    Licensekey("S")

                End If
            Else
                Dim objActivate As New frmActivation("OA")
                objActivate.grpKey.Text = "Activation"
                objActivate.lblKey.Text = "Activation Key:"
                objActivate.grpRegistration.Visible = False
                ' Shrinks the dialog by the hidden group's height and moves the Activate button
                ' below the enlarged key group.
                objActivate.grpKey.Height += 45
                objActivate.Height = objActivate.Height - objActivate.grpRegistration.Height + 40
                objActivate.CmdActivate.Top = objActivate.grpKey.Height + 14
                objActivate.lblFirst.Visible = True
                objActivate.lblLast.Visible = True
                objActivate.txtFirst.Visible = True
                objActivate.txtLast.Visible = True
                ' These position assignments are chained, each reading values set by earlier
                ' lines, so reordering them changes the final layout.
                objActivate.txtFirst.Top = objActivate.txtkey.Top + 2
                objActivate.lblFirst.Top = objActivate.txtLast.Top
                objActivate.txtLast.Top = objActivate.txtkey.Top + 2
                objActivate.txtkey.Top = objActivate.lblFirst.Top
                objActivate.lblFirst.Top = objActivate.lblKey.Top
                objActivate.lblLast.Top = objActivate.lblKey.Top
                objActivate.lblKey.Top = objActivate.txtkey.Top - 17
                ' Tab order is first name, then last name, then key.
                objActivate.txtFirst.TabIndex = 1
                objActivate.txtLast.TabIndex = 2
                objActivate.txtkey.TabIndex = 3
                If objActivate.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Keys_Display()
                    Licensekey("S")
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles both purchase links: a stored DVPKEY of "" opens the purchase page, and any other
    ''' value opens the client center.
    ''' </summary>
    Private Sub hplnkPurchase_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hplnkPurchase.OpenLink, hplnkOCRPurchase.OpenLink
        Try
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY") = "" Then
                System.Diagnostics.Process.Start("http://www.vendor.example/purchase.php")
            Else
                System.Diagnostics.Process.Start("https://www.vendor.example/ClientCenter/")
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the file purge dialog modally.
    ''' </summary>
    Private Sub btnFilePurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilePurge.Click
        Try
            Dim objfilepurge As New frmPurgeFiles()
            objfilepurge.ShowDialog()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Index 0, 1 and 2 store 15, 30 and 45 as strings in optimizeDays; any other index, such as -1
    ''' when the selection is cleared, writes nothing.
    ''' </summary>
    Private Sub cmbOptInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptInterval.SelectedIndexChanged
        Try
            Select Case cmbOptInterval.SelectedIndex
                Case 0
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimizeDays", "15")
                Case 1
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimizeDays", "30")
                Case 2
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimizeDays", "45")
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
