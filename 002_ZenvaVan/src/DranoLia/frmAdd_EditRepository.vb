' Creates, edits and copies document repositories listed in the shared dsRep table "tbRep", using
' the mode passed to the constructor in OperMode. The Load handler sets up the form for that mode,
' and btnBrowse fills the location and enables OK. btnOk_Click checks the destination, then either
' builds a new Firebird database from a SQL script through NewRepository, or moves or copies the
' repository folder through copyDirectory and DeleteFolderRep. Each successful or cancelled path
' updates tbRep as needed and sets DialogResult for the caller to read. copyDirectory reports
' failure through the shared blnRepExp flag, which btnOk_Click clears before any copy.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Isql

Namespace DranoLia
Public Class frmAdd_EditRepository
    Public blnAddEdit As Boolean
    ''' <summary>
    ''' Row being edited or copied. Reads go through this row, but updates in btnOk_Click go through
    ''' tbRep.Rows(dtRowIndex), so the caller must pass the index of this same row.
    ''' </summary>
    Dim dtCurrRow As DataRow
    Dim dtRowIndex As Integer
    Dim duplicateId As Integer
    ''' <summary>
    ''' Holds the rows matched by the last CheckExistance call.
    ''' </summary>
    Dim foundRows() As DataRow
    ''' <summary>
    ''' Sticky error flag for copyDirectory. Once set, every later call returns False at once, so
    ''' btnOk_Click must reset it before starting a copy.
    ''' </summary>
    Dim blnRepExp As Boolean
    Public OperMode As Short    ' 1 - New Repository 2 - Edit Repository 3 - Copy Repository

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' intMode selects the behaviour (1, 2 or 3). dtRow is required for modes 2 and 3, because Load
    ''' and btnOk_Click read its LOCATION, DESCRIPTION and CURR columns without a null check.
    ''' </summary>
    Public Sub New(ByVal intMode As Short, Optional ByVal dtRow As DataRow = Nothing, Optional ByVal rowIndex As Integer = 0)

        ' This call is required by the Windows Form Designer.
        OperMode = intMode
        dtCurrRow = dtRow
        ' A rowIndex of 0 leaves the field at its default of 0, so either way the form targets row
        ' 0 of tbRep.
        If rowIndex <> 0 Then dtRowIndex = rowIndex
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Any exception here, such as a missing dtCurrRow in edit mode, is only shown when Show_Error
    ''' is set, and the form still opens.
    ''' </summary>
    Private Sub frmAdd_EditRepository_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If OperMode = 1 Then
                Me.Text = strDVTitle & " - New Repository"
                btnRmvRep.Visible = False
                ' For new and copy modes, OK stays disabled until btnBrowse_Click returns a
                ' non-blank folder.
                btnOk.Enabled = False
            ElseIf OperMode = 2 Then
                Me.Text = strDVTitle & " - Edit Repository"
                txtDesc.Text = dtCurrRow.Item("DESCRIPTION")
                txtLoc.Text = dtCurrRow.Item("LOCATION")
                txtLoc.ToolTip = txtLoc.Text
                ' The remove button is hidden for the repository flagged CURR = 1, so the one
                ' currently in use cannot be deleted from this form.
                If dtCurrRow.Item("CURR") = 1 Then
                    btnRmvRep.Visible = False
                Else
                    btnRmvRep.Visible = True
                End If
            ElseIf OperMode = 3 Then
                Me.Text = strDVTitle & " - Copy Repository"
                btnRmvRep.Visible = False
                btnOk.Enabled = False
            End If
            LoadApplicationIcon(Me)
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Returns one more than the highest DocsRepo ID. If the query or the addition throws, the
    ''' error is caught and the function returns its Integer default of 0.
    ''' </summary>
    Public Function GetMaxID() As Integer
        Try
            GetMaxID = objDB.cmdExecuteScalar("select max(ID) from DocsRepo", False) + 1
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh Firebird database at strPath\Tab and runs the setup script against it.
    ''' Returns True only if creation, parsing and batch execution all succeed.
    ''' </summary>
    Private Function NewRepository(ByVal strPath As String) As Boolean
        Dim isqlScript As FbScript
        Dim scriptCommand As FbStatement
        Dim fbConnect As FbConnection
        Dim fbConnString As FbConnectionStringBuilder
        Dim myStream As Stream
        Dim myByte() As Byte
        Dim myFilestream As System.IO.FileStream
        Dim strSys As String
        Dim isqlBatch As FbBatchExecution

        Try
            Try

                ' The server is this machine's name and the database file sits in the Tab folder
                ' under strPath, which btnOk_Click creates beforehand.
                fbConnString = New FbConnectionStringBuilder("Server=" & Environment.MachineName & ";Database=" & strPath & "\Tab\DVPro.FDB;User=SYSDBA;" & PasswordPair(dbPwd))

                'Clear file if already exists
                If File.Exists(fbConnString.Database) Then
                    ' Deleting any existing file first lets CreateDatabase start from an empty
                    ' file instead of failing on an existing one.
                    File.Delete(fbConnString.Database)
                End If

                FbConnection.CreateDatabase(fbConnString.ToString)

                ' The application folder read from the current user's registry is used both to
                ' look for an external script and as the place to write the embedded one.
                strSys = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("AppPath")

                ' A script file already in the application folder takes priority over the copy
                ' embedded in the assembly.
                If File.Exists(strSys & "NewDataScript.sql") = True Then
                    isqlScript = New FbScript(strSys & "NewDataScript.sql")
                Else
                    ' Getting a stream from an embedded resource
                    myStream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(GetType(MainModule), "NewDataScript.sql")

                    ' Reading the contents of the embedded resource into a byte array
                    ReDim myByte(myStream.Length)
                    ' ReDim with Length makes one more element than the stream holds: a 500-byte
                    ' resource gives indices 0 to 500. Read fills the first 500.
                    myStream.Read(myByte, 0, myStream.Length)
                    myStream.Close()

                    ' Let the UI update itself
                    System.Windows.Forms.Application.DoEvents()

                    ' Write the contents of the embedded resource to disk
                    myFilestream = New System.IO.FileStream(strSys & "NewDataScript.sql", IO.FileMode.Create, IO.FileAccess.Write)
                    ' UBound equals the stream length, so exactly the resource's bytes are written
                    ' and the spare last element is left out.
                    myFilestream.Write(myByte, 0, UBound(myByte))
                    myFilestream.Close()

                    isqlScript = New FbScript(strSys & "NewDataScript.sql")

                End If

                ' Parse splits the script into statements, and Results yields them for the batch
                ' below.
                isqlScript.Parse()

                fbConnect = New FbConnection(fbConnString.ToString)
                fbConnect.Open()

                ' need to create the isql batch object to run
                isqlBatch = New FbBatchExecution(fbConnect)



                ' 2. run all sql statements from the isql file
                ' get the results from the script (sql statements)
                For Each scriptCommand In isqlScript.Results
                    ' Statements run in script order on the one open connection, so later
                    ' statements can depend on objects made by earlier ones.
                    isqlBatch.Statements.Add(scriptCommand)
                Next scriptCommand

                ' make sure to make the call to execute
                isqlBatch.Execute()

                ' Release the connection and its pooled handles so the new database file is not held.
                fbConnect.Close()
                FbConnection.ClearPool(fbConnect)
                fbConnect.Dispose()

                ' Only reached after Execute completes, so any script error leads to the False
                ' path below.
                NewRepository = True

            Catch ex As Exception

                If Show_Error Then MessageBox.Show(ex.ToString())
                ' The connection is only closed and released when it got as far as opening. Errors
                ' while releasing it are ignored, so the original failure still returns False.
                If Not fbConnect Is Nothing Then
                    If fbConnect.State = ConnectionState.Open Then
                        Try
                            fbConnect.Close()
                            FbConnection.ClearPool(fbConnect)
                            fbConnect.Dispose()
                        Catch ex2 As Exception
                        End Try
                    End If
                End If
                NewRepository = False
            End Try
        Finally
            ' Runs on success and failure alike. It removes the script file from the application
            ' folder even if it was there before the call, so the next call falls back to the
            ' embedded copy.
            If File.Exists(strSys & "NewDataScript.sql") Then File.Delete(strSys & "NewDataScript.sql")
        End Try

    End Function


    ''' <summary>
    ''' Commits the dialog for the current mode. Each outcome sets DialogResult, and Exit Sub paths
    ''' stop after showing a message. strDest is the chosen location with a fixed data subfolder
    ''' added, so "E:\Store" and "E:\Store\" both become "E:\Store\" plus that folder and a trailing
    ''' backslash.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim frmWait As WaitDialogForm
        Dim strRepoLoc As String
        Dim strDest As String
        Dim drNewRepo As DataRow
        Dim i, j As Short
        Try
            If txtLoc.Text.EndsWith("\") Then
                strDest = txtLoc.Text & "DVPro Data\"
            Else
                strDest = txtLoc.Text & "\DVPro Data\"
            End If
            ' A blank or whitespace-only description is rejected before anything on disk is
            ' touched, and the dialog stays open.
            If txtDesc.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A254"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Clears the copy error flag so a failure from an earlier attempt does not make this
            ' copy fail at once.
            blnRepExp = False
            If OperMode = 1 Then
                For i = 0 To dsRep.Tables("tbRep").Rows.Count - 1
                    ' Rejects the destination if any listed repository's location, followed by the
                    ' folder name, appears case-insensitively inside the new path. It also rejects
                    ' it if the chosen location itself (strDest with two levels removed) contains
                    ' a fixed folder name.
                    If InStr(strDest & "DVPro Data", dsRep.Tables("tbRep").Rows(i).Item("LOCATION") & "DVPro Data", CompareMethod.Text) <> 0 OrElse InStr(Path.GetDirectoryName(Path.GetDirectoryName(strDest)), "Melranex Data", CompareMethod.Text) <> 0 Then
                        XtraMessageBox.Show(Message("A247"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        Exit Sub
                    End If
                Next i
                ' Also rejects a location already in tbRep or one that already holds a database
                ' file.
                If CheckExistance(strDest) = True Then
                    XtraMessageBox.Show(Message("A247"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If
                frmWait = New WaitDialogForm("", "Creating new repository." & Chr(13) & Chr(10) & "This may take some time. Please wait...", New System.Drawing.Size(300, 80))
                Try
                    ' The three subfolders are created before NewRepository, which writes its
                    ' database into Tab.
                    Directory.CreateDirectory(strDest & "Docs")
                    Directory.CreateDirectory(strDest & "Idx Data")
                    Directory.CreateDirectory(strDest & "Tab")

                    If NewRepository(strDest) = True Then
                        frmWait.Dispose()
                        drNewRepo = dsRep.Tables("tbRep").NewRow
                        ' New repositories are always added as not current. The stored LOCATION is
                        ' the folder as typed, without the data subfolder.
                        drNewRepo("CURR") = "0"
                        drNewRepo("LOCATION") = txtLoc.Text.Trim
                        drNewRepo("DESCRIPTION") = txtDesc.Text.Trim
                        dsRep.Tables("tbRep").Rows.Add(drNewRepo)
                        System.Windows.Forms.Application.DoEvents()
                        XtraMessageBox.Show(Message("A239"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        frmWait.Dispose()
                        XtraMessageBox.Show(Message("A246"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
                Catch ex As Exception
                    frmWait.Dispose()
                    XtraMessageBox.Show(Message("A246"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End Try

            ElseIf OperMode = 2 Then
                ' Rebuilds the existing repository's full data path the same way strDest is built,
                ' so the two can be compared as strings.
                strRepoLoc = dtCurrRow.Item("LOCATION")
                If strRepoLoc.EndsWith("\") Then
                    strRepoLoc = strRepoLoc & "DVPro Data\"
                Else
                    strRepoLoc = strRepoLoc & "\DVPro Data\"
                End If
                ' Same location means only the description can change. An unchanged description
                ' gives Cancel, so the caller sees no edit.
                If strRepoLoc = strDest Then
                    If dtCurrRow.Item("DESCRIPTION").ToString = txtDesc.Text.Trim Then
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Else
                        dsRep.Tables("tbRep").Rows(dtRowIndex).Item("DESCRIPTION") = txtDesc.Text.Trim
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                Else
                    ' A move is only attempted if the source holds the database file and the Docs
                    ' and Idx data folders. Otherwise an error message is shown and the dialog
                    ' cancels.
                    If System.IO.File.Exists(dtCurrRow.Item("LOCATION") & "\DVPro Data\Tab\DVPro.FDB") = True AndAlso System.IO.Directory.Exists(dtCurrRow.Item("LOCATION") & "\DVPro Data\Docs") = True AndAlso System.IO.Directory.Exists(dtCurrRow.Item("LOCATION") & "\DVPro Data\Idx data") = True Then
                        For j = 0 To dsRep.Tables("tbRep").Rows.Count - 1
                            If InStr(strDest & "DVPro Data", dsRep.Tables("tbRep").Rows(j).Item("LOCATION") & "DVPro Data", CompareMethod.Text) <> 0 OrElse InStr(Path.GetDirectoryName(Path.GetDirectoryName(strDest)), "DVPro Data", CompareMethod.Text) <> 0 Then
                                XtraMessageBox.Show(Message("A247"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                                Exit Sub
                            End If
                        Next j

                        ' The move needs the user's confirmation, then the same existence check as
                        ' a new repository.
                        If XtraMessageBox.Show(Message("A215"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            If CheckExistance(strDest) = True Then
                                XtraMessageBox.Show(Message("A247"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            Else
                                XtraMessageBox.Show(Message("A248"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Application.DoEvents()
                                ' If the repository being moved is the current one, the shared
                                ' database connection is closed first so its file can be copied.
                                If dsRep.Tables("tbRep").Rows(dtRowIndex).Item("CURR") = 1 Then
                                    Try
                                        objDB.closeConnection()
                                    Catch ex As Exception
                                    End Try
                                End If
                                frmWait = New WaitDialogForm("", "Transferring repository..." & Chr(13) & Chr(10) & "This may take some time. Please wait...", New System.Drawing.Size(300, 80))
                                ' On copy failure the source is left in place and tbRep is
                                ' unchanged. Files already copied to the destination are not
                                ' removed.
                                If copyDirectory(strRepoLoc, strDest) = False Then
                                    frmWait.Dispose()
                                    XtraMessageBox.Show(Message("A252"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    If dsRep.Tables("tbRep").Rows(dtRowIndex).Item("CURR") = 1 Then
                                        Try
                                            objDB.closeConnection()
                                        Catch ex As Exception
                                        End Try
                                    End If
                                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                                    Exit Sub
                                Else
                                    ' The source folder is deleted only after a successful copy.
                                    ' The row then takes the new location and description.
                                    DeleteFolderRep(strRepoLoc)
                                    frmWait.Dispose()
                                    dsRep.Tables("tbRep").Rows(dtRowIndex).Item("DESCRIPTION") = txtDesc.Text.Trim
                                    dsRep.Tables("tbRep").Rows(dtRowIndex).Item("LOCATION") = txtLoc.Text.Trim
                                    ' Moving the current repository also updates the stored
                                    ' documents location in the DVPro table, in the registry and
                                    ' in the XML file, then restarts the executable with argument
                                    ' "D" and exits this instance.
                                    If dsRep.Tables("tbRep").Rows(dtRowIndex).Item("CURR") = 1 Then
                                        Application.DoEvents()
                                        dsRep.Tables("DVPro").Rows(0).Item("docslocation") = strDest
                                        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DocsLocation", strDest)
                                        dsRep.WriteXml(xmlDocsRepo)
                                        Try
                                            objDB.closeConnection()
                                        Catch ex As Exception
                                        End Try
                                        XtraMessageBox.Show(Message("A245"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        System.Diagnostics.Process.Start("""" & Application.StartupPath & "\DVPro.exe" & """", "D")
                                        Application.Exit()
                                    Else
                                        ' For a repository that is not current, only the in-memory
                                        ' row changes. Saving tbRep is left to the caller.
                                        XtraMessageBox.Show(Message("A239"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                    Me.DialogResult = Windows.Forms.DialogResult.OK
                                End If
                            End If
                        Else
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        End If
                    Else
                        XtraMessageBox.Show(Message("A250"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
                End If
            ElseIf OperMode = 3 Then
                ' Copy mode uses the same source checks as a move but keeps the source and adds a
                ' new non-current row for the destination.
                strRepoLoc = dtCurrRow.Item("LOCATION")
                If strRepoLoc.EndsWith("\") Then
                    strRepoLoc = strRepoLoc & "DVPro Data\"
                Else
                    strRepoLoc = strRepoLoc & "\DVPro Data\"
                End If
                If System.IO.File.Exists(dtCurrRow.Item("LOCATION") & "\DVPro Data\Tab\DVPro.FDB") = True AndAlso System.IO.Directory.Exists(dtCurrRow.Item("LOCATION") & "\DVPro Data\Docs") = True AndAlso System.IO.Directory.Exists(dtCurrRow.Item("LOCATION") & "\DVPro Data\Idx data") = True Then
                    For j = 0 To dsRep.Tables("tbRep").Rows.Count - 1
                        If InStr(strDest & "DVPro Data", dsRep.Tables("tbRep").Rows(j).Item("LOCATION") & "DVPro Data", CompareMethod.Text) <> 0 OrElse InStr(Path.GetDirectoryName(Path.GetDirectoryName(strDest)), "DVPro Data", CompareMethod.Text) <> 0 Then
                            XtraMessageBox.Show(Message("A247"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            Exit Sub
                        End If
                    Next j

                    If CheckExistance(strDest) = True Then
                        XtraMessageBox.Show(Message("A247"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Else
                        XtraMessageBox.Show(Message("A248"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Application.DoEvents()
                        ' The connection is closed before copying when the source is the current
                        ' repository, and closed again after a successful copy. No reopen is done
                        ' here.
                        If dsRep.Tables("tbRep").Rows(dtRowIndex).Item("CURR") = 1 Then
                            Try
                                objDB.closeConnection()
                            Catch ex As Exception
                            End Try
                        End If
                        frmWait = New WaitDialogForm("", "Transferring repository..." & Chr(13) & Chr(10) & "This may take longer time. Please wait...", New System.Drawing.Size(300, 80))
                        If copyDirectory(strRepoLoc, strDest) = False Then
                            frmWait.Dispose()
                            XtraMessageBox.Show(Message("A252"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            Exit Sub
                        Else
                            frmWait.Dispose()
                            drNewRepo = dsRep.Tables("tbRep").NewRow
                            drNewRepo("CURR") = "0"
                            drNewRepo("LOCATION") = txtLoc.Text.Trim
                            drNewRepo("DESCRIPTION") = txtDesc.Text.Trim
                            dsRep.Tables("tbRep").Rows.Add(drNewRepo)
                            If dsRep.Tables("tbRep").Rows(dtRowIndex).Item("CURR") = 1 Then
                                Application.DoEvents()
                                Try
                                    objDB.closeConnection()
                                Catch ex As Exception
                                End Try
                            End If
                            XtraMessageBox.Show(Message("A239"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        End If
                    End If
                Else
                    XtraMessageBox.Show(Message("A251"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the location above strPath's data folder is already a tbRep LOCATION, or
    ''' when strPath already holds Tab\DVPro.FDB. For "E:\Store\X\", two GetDirectoryName calls give
    ''' "E:\Store\X" and then "E:\Store", which is matched against LOCATION.
    ''' </summary>
    Function CheckExistance(ByVal strPath As String) As Boolean
        Try
            Dim dtAddDept As DataTable
            Dim strDocType As String
            dtAddDept = dsRep.Tables("tbRep")
            strDocType = ""
            ' Single quotes are doubled so a path such as "E:\Bob's" stays a valid string literal
            ' in the Select filter.
            foundRows = dtAddDept.Select("LOCATION" & " = '" & Replace(System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(strPath)), "'", "''") & "'")
            If foundRows.Length > 0 Or System.IO.File.Exists(strPath & "Tab\DVPro.FDB") Then
                CheckExistance = True
            Else
                CheckExistance = False
            End If
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString())
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Recursively copies the contents of Src into Dst, overwriting files and creating Dst if
    ''' needed. Errors are not thrown. Any exception at any depth sets blnRepExp, and the Finally
    ''' block turns that into a False result for every level that sees it.
    ''' </summary>
    Public Function copyDirectory(ByVal Src As String, ByVal Dst As String) As Boolean
        Try
            If blnRepExp = True Then
                copyDirectory = False
                Exit Function
            End If
            Dim String_Directory As String
            Dim String_File() As String
            ' Ensures Dst ends with a separator so file and folder names can be added directly.
            If Not Dst.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                Dst &= System.IO.Path.DirectorySeparatorChar
            End If
            If Not System.IO.Directory.Exists(Dst) Then
                IO.Directory.CreateDirectory(Dst)
            End If
            String_File = System.IO.Directory.GetFileSystemEntries(Src)
            For Each String_Directory In String_File
                If IO.Directory.Exists(String_Directory) Then
                    ' The nested call's return value is ignored. A failure there is seen only
                    ' through blnRepExp, which makes every later nested call exit at once, while
                    ' remaining files at this level are still copied.
                    copyDirectory(String_Directory, Dst & System.IO.Path.GetFileName(String_Directory))
                Else
                    If System.IO.File.Exists(Dst & _
                                             System.IO.Path.GetFileName(String_Directory)) Then
                        ' Resetting attributes on an existing destination file lets a read-only
                        ' file be overwritten by the Copy below.
                        System.IO.File.SetAttributes(Dst & _
                                                     System.IO.Path.GetFileName(String_Directory), IO.FileAttributes.Normal)
                    End If
                    System.IO.File.Copy(String_Directory, Dst & _
                                        System.IO.Path.GetFileName(String_Directory), True)
                End If
            Next
        Catch ex As Exception
            blnRepExp = True
            copyDirectory = False
        Finally
            If blnRepExp = True Then
                copyDirectory = False
            Else
                copyDirectory = True
            End If
        End Try
    End Function

    ''' <summary>
    ''' In new and copy modes, the result of NormalBrowseFolder replaces the location directly, and
    ''' OK is enabled only when it is non-blank.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim lHwnd As Integer
        Dim TB As System.Windows.Forms.TextBox
        Try
            lHwnd = Me.Handle.ToInt32
            If OperMode = 1 OrElse OperMode = 3 Then
                txtLoc.Text = NormalBrowseFolder()
                txtLoc.ToolTip = txtLoc.Text
                If txtLoc.Text.Trim = "" Then
                    btnOk.Enabled = False
                Else
                    btnOk.Enabled = True
                End If
            ElseIf OperMode = 2 Then
                ' In edit mode a temporary text box receives the result, so a blank result leaves
                ' the existing location in place.
                TB = New System.Windows.Forms.TextBox
                TB.Text = NormalBrowseFolder()
                If TB.Text.Trim <> "" Then
                    txtLoc.Text = TB.Text.Trim
                    txtLoc.ToolTip = txtLoc.Text
                End If
            End If

        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the repository's data folder from disk and removes its row from
    ''' tbRep. DialogResult OK tells the caller the list changed.
    ''' </summary>
    Private Sub btnRmvRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRmvRep.Click
        Dim frmWait As WaitDialogForm
        Try
            If XtraMessageBox.Show(Message("A241"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                System.Windows.Forms.Application.DoEvents()
                frmWait = New WaitDialogForm("", "Deleting repository." & Chr(13) & Chr(10) & "This may take some time. Please wait...", New System.Drawing.Size(300, 80))
                ' The deletion runs before the row is removed. Since DeleteFolderRep swallows its
                ' errors, the row is removed even if some files remain on disk.
                DeleteFolderRep(dtCurrRow.Item("LOCATION") & "\DVPro Data")

                frmWait.Dispose()
                dsRep.Tables("tbRep").Rows.Remove(dtCurrRow)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a folder tree depth-first: subfolders first, then files, then the folder itself.
    ''' Every error is swallowed, so the caller cannot tell whether anything was left behind.
    ''' </summary>
    Private Sub DeleteFolderRep(ByVal dirName As String)
        Dim dir As System.IO.DirectoryInfo
        Dim subdirs() As System.IO.DirectoryInfo
        Dim files() As System.IO.FileInfo
        Dim i As Short
        Dim blnSkip As Boolean
        Try
            dir = New System.IO.DirectoryInfo(dirName)
            blnSkip = False

            subdirs = dir.GetDirectories
            For i = 0 To subdirs.Length - 1

                DeleteFolderRep(subdirs(i).FullName)
            Next
            files = dir.GetFiles
            For i = 0 To files.Length - 1
                Try

                    ' Clearing attributes first lets read-only or hidden files be deleted. A file
                    ' that still fails is skipped and the loop continues.
                    files(i).Attributes = IO.FileAttributes.Normal
                    File.Delete(files(i).FullName)
                Catch oEx As Exception
                End Try

            Next
            If blnSkip = False Then
                dir.Attributes = IO.FileAttributes.Normal
                ' Directory.Delete here is not recursive, so it fails if any file or subfolder
                ' survived above. That failure is caught by the outer handler and ignored.
                Directory.Delete(dirName)
            End If

        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
