' Utility routines for the explorer and recycle-bin screens: recursive deletion on disk, syncing a
' directory tree with the file system, database-backed deletion of drawers, files and folders
' behind confirmation and progress forms, password-based text encryption, and icon-index lookup.
' The deletion routines share module-level state with other code: the blnDelete, ExistMessage,
' blnCancelProg and blnDeleteFailed flags, the htSelectedRow table and the frmDelYesNo and objProg
' forms. Entry points reset several of these flags before use. Each public routine catches its own
' exceptions, logs them through WriteLog and shows them only when Show_Error is True, rather than
' rethrowing.
Imports System.io
Imports System.Data.OleDb
Imports System.Security.Permissions
Imports DevExpress.XtraEditors.Repository
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Security.Cryptography
Imports System.Text

Namespace DranoLia
Partial Module MainModule

    'Function for Deleting folder
    Public Sub DeleteFolder(ByVal dirName As String)
        ' Recursion is depth-first, so every subfolder is emptied and removed before its parent's
        ' own Directory.Delete call, which removes only empty folders.
        Dim objDir As IO.DirectoryInfo
        Try
            ' The trailing separator gives DirectoryInfo and Directory.Delete the same path form;
            ' e.g. C:\Temp becomes C:\Temp\.
            If Not dirName.EndsWith(IO.Path.DirectorySeparatorChar) Then dirName += IO.Path.DirectorySeparatorChar

            ' The entries include both subfolders and files; each one is tested below to choose
            ' between recursion and a file delete.
            Dim filenames As String() = IO.Directory.GetFileSystemEntries(dirName)
            Dim filename As String
            For Each filename In filenames
                If IO.Directory.Exists(filename) Then
                    DeleteFolder(filename)
                ElseIf System.IO.File.Exists(filename) Then
                    ' Attributes are cleared first because File.Delete throws on a read-only file.
                    System.IO.File.SetAttributes(filename, System.IO.FileAttributes.Normal)
                    System.IO.File.Delete(filename)
                End If
            Next
            'Change the atribute to Normal of the folder
            objDir = New IO.DirectoryInfo(dirName)
            ' The folder's own attributes are cleared for the same reason before the folder is
            ' removed.
            objDir.Attributes = System.IO.FileAttributes.Normal
            'Delete the folder
            IO.Directory.Delete(dirName)
            objDir = Nothing
        Catch ex As Exception
            ' An error inside a nested call is caught by that call, so this loop carries on; the
            ' later Directory.Delete on the still non-empty folder then throws and is logged here
            ' as well.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    'Function for Deleting file
    Public Sub DeleteFile(ByVal fleName As String)
        Try
            ' A missing file is ignored, not reported.
            If System.IO.File.Exists(fleName) Then
                System.IO.File.SetAttributes(fleName, System.IO.FileAttributes.Normal)
                System.IO.File.Delete(fleName)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'To refresh computer tree when new drive or new directory is created
    'This is used when ur navigate throgh explorer and create a new directory
    Public Sub RefreshLocalComputer(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ' Column 1 of each node holds its full path or a shell identifier, and Tag marks the
        ' branch; the checks below test only these two values.
        Try
            'Avoid My Network Place Node
            If (node.Item(1) = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}" AndAlso node.Tag = "MN") Then Exit Sub

            'if drive or rootnode 

            If node.Tag = "LC" OrElse node.Item(1) = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}" Then
                ' Root and drive nodes are not compared with any directory listing; only their
                ' children are refreshed.
                For Each FirstNode As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes
                    RefreshLocalComputer(FirstNode)
                Next FirstNode
                Exit Sub
            End If

            ' When children are already loaded they are reconciled with the disk; otherwise only
            ' the expand flag is updated, so unloaded branches stay unloaded.
            If Not node.FirstNode Is Nothing Then

                Dim arrExistingPerm() As String
                arrExistingPerm = IO.Directory.GetDirectories(node.Item(1))

                'This is to find All Existing Child Node(directories) under the selected node(CURRENT NODE)
                Dim arrExisting As New ArrayList(arrExistingPerm.Length)
                Dim CurrentNodeChlid As String
                For Each CurrentNodeChlid In arrExistingPerm
                    arrExisting.Add(CurrentNodeChlid)
                Next

                'Find Existing child node of node and store it in Array List
                'This is to find All Existing Child Node(directories) under the selected node
                Dim arrActualExisting As New ArrayList(node.Nodes.Count)

                Dim intLoop As Short
                ' Walks backwards so deleting a node does not shift the positions of nodes not yet
                ' visited; the match is the exact path string held in column 1.
                For intLoop = node.Nodes.Count - 1 To 0 Step -1
                    'If does not exst in node directory then it has been deleted 
                    If arrExisting.Contains(node.Nodes.Item(intLoop).Item(1)) = False Then
                        'delete node
                        objMain.trvExplorer.DeleteNode(node.Nodes.Item(intLoop))
                    Else
                        arrActualExisting.Add(node.Nodes.Item(intLoop).Item(1)) 'actual child node(from tree node)
                    End If
                Next



                'Check arrayExisting if not i as child then add it to the tree
                Dim sTmp As String
                Dim nodeAdd As DevExpress.XtraTreeList.Nodes.TreeListNode
                Dim strName As String
                For Each sTmp In arrExisting
                    ' Only directories on disk that have no node are added; e.g. a new C:\Data\New
                    ' gets a node named New under the C:\Data node.
                    If arrActualExisting.Contains(sTmp) = False Then
                        'Strip Path
                        If StrComp(sTmp.Substring(sTmp.LastIndexOf("\") + 1), "System Volume Information", CompareMethod.Text) = 0 Then
                            Continue For
                        End If
                        strName = sTmp.Substring(sTmp.LastIndexOfAny("\") + 1)
                        'add node
                        nodeAdd = objMain.trvExplorer.AppendNode(New Object() {strName}, node.Id, -1, 1, 1)
                        nodeAdd.Item(1) = sTmp
                        nodeAdd.Tag = node.Tag
                        'Check for child nodes
                        If IO.Directory.GetDirectories(sTmp).Length > 0 Then
                            ' Shows an expander without loading any children.
                            nodeAdd.HasChildren = True
                        End If
                    End If
                Next
            Else
                ' A node without loaded children only needs its expand flag set when the folder
                ' has subdirectories.
                If node.HasChildren = False Then
                    If IO.Directory.GetDirectories(node.Item(1).ToString).Length > 0 Then
                        node.HasChildren = True
                    End If
                End If
            End If


            'Refresh all first level node
            Dim thNode As DevExpress.XtraTreeList.Nodes.TreeListNode

            ' Recurses into every child, including nodes just added; those have no loaded
            ' children, so they only receive the expand-flag check.
            For Each thNode In node.Nodes
                RefreshLocalComputer(thNode)
            Next thNode

            'Change the Property of the parent node if all the child nodes are deleted (removing + sign if any)
            If node.HasChildren = True Then
                ' Removes the expander when the folder no longer has any subdirectories.
                If IO.Directory.GetDirectories(node.Item(1).ToString).Length <= 0 Then
                    node.HasChildren = False
                End If
            End If
            
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    'Delete the files and folders using clsDeleteFileFolders
    Public Sub DeleteFileFolder(ByVal arrFileFolderID As ArrayList, ByVal arrFileFolderNm As ArrayList, Optional ByVal blnShowYesno As Boolean = True)
        ' IDs are matched by position with the names in arrFileFolderNm; the first two characters
        ' select the kind: DR for drawers, FL for files, and anything else is handled as a generic
        ' item.
        Dim blnCabOpen As Boolean       'is any Folder open
        Dim i As Short
        Try
            blnCabOpen = False
            ' Single-item path: the checks are done here and a dialog confirms the deletion.
            If arrFileFolderID.Count = 1 Then   'only one file or folder
                ' An empty ID ends the call before any flag is touched; the Finally block still
                ' restores the cursor.
                If arrFileFolderID(0).ToString = "" Then Exit Sub
                Application.DoEvents()
                blnDelete = False

                If IsFileFolderExist(arrFileFolderID(0)) = True Then
                    If arrFileFolderID(0).ToString.Substring(0, 2) = "DR" Then
                        ' A drawer with children is refused: warning A32, its row is marked F in
                        ' htSelectedRow and blnDeleteFailed is raised.
                        If HasChild(arrFileFolderID(0).ToString) = True Then
                            XtraMessageBox.Show(Message("A32"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            htSelectedRow.Item(arrFileFolderID(0)) = "F"
                            blnDeleteFailed = True
                        Else
                            frmDelYesNo = New frmYesNo("Drawer", arrFileFolderID, arrFileFolderNm, False, "")
                            frmDelYesNo.Height = 120
                            frmDelYesNo.Width = 565
                            ' Centres the fixed-size dialog; e.g. on a 1920-wide screen (1920 -
                            ' 565) / 2 = 677.5, which is rounded to 678 when assigned.
                            frmDelYesNo.Left = (Screen.PrimaryScreen.Bounds.Width - frmDelYesNo.Width) / 2
                            frmDelYesNo.Top = (Screen.PrimaryScreen.Bounds.Height - frmDelYesNo.Height) / 2
                            frmDelYesNo.ShowDialog()
                            frmDelYesNo.Dispose()
                        End If
                    ElseIf arrFileFolderID(0).ToString.Substring(0, 2) = "FL" Then
                        Dim strDocType As String
                        ' The returned document state selects the dialog text; an empty state
                        ' falls back to File.
                        strDocType = CheckDocState(arrFileFolderID(0).ToString)

                        frmDelYesNo = New frmYesNo("Single", arrFileFolderID, arrFileFolderNm, False, IIf(strDocType = "", "File", strDocType))
                        frmDelYesNo.ShowDialog()
                        frmDelYesNo.Dispose()
                    Else
                        frmDelYesNo = New frmYesNo("Single", arrFileFolderID, arrFileFolderNm, False, "")
                        frmDelYesNo.ShowDialog()
                        frmDelYesNo.Dispose()
                    End If
                    ' Warning A44 is shown only when the shared ExistMessage flag is True after
                    ' the dialog closes; this sub resets the flag before it returns.
                    If ExistMessage = True Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    ' The item is already gone: warn, and mark its row T, the same mark the
                    ' multiple path uses for removed or missing items.
                    XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    htSelectedRow.Item(arrFileFolderID(0)) = "T"
                End If
            Else
                ' With blnShowYesno True, the multiple path only shows the confirmation dialog and
                ' returns; the progress loop below runs only when this sub is called with
                ' blnShowYesno False.
                If blnShowYesno = True Then
                    If arrFileFolderID(0).ToString.Length <> 0 Then
                        If arrFileFolderID(0).ToString.Substring(0, 2) = "DR" Then
                            ' When AllCabinets is True and CheckForEmptyCabinet is False, the
                            ' whole request is refused before any dialog appears.
                            If AllCabinets(arrFileFolderID) Then
                                If CheckForEmptyCabinet(arrFileFolderID) = False Then
                                    XtraMessageBox.Show(Message("A32"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    OptimizeMemory()
                                    ExistMessage = False
                                    Exit Sub
                                End If
                            End If
                            frmDelYesNo = New frmYesNo("Multiple", arrFileFolderID, arrFileFolderNm, False, "DR")
                            frmDelYesNo.Height = 120
                            frmDelYesNo.Width = 565
                            frmDelYesNo.Left = (Screen.PrimaryScreen.Bounds.Width - frmDelYesNo.Width) / 2
                            frmDelYesNo.Top = (Screen.PrimaryScreen.Bounds.Height - frmDelYesNo.Height) / 2
                        Else
                            frmDelYesNo = New frmYesNo("Multiple", arrFileFolderID, arrFileFolderNm, False, "")
                        End If
                    Else
                        frmDelYesNo = New frmYesNo("Multiple", arrFileFolderID, arrFileFolderNm, False, "")
                    End If
                    frmDelYesNo.ShowDialog()
                    frmDelYesNo.Dispose()
                    Exit Sub
                End If

                'Multiple selection
                objProg = New frmProgress(True)
                objProg.pbcFile.Properties.Maximum = arrFileFolderID.Count
                objProg.Owner = objMain
                objProg.Show()
                ' Relies on frmDelYesNo already referring to a form, since here it is hidden
                ' rather than created.
                frmDelYesNo.Visible = False
                Application.DoEvents()
                blnCabOpen = False
                ExistMessage = False
                blnCancelProg = False
                For i = 0 To arrFileFolderID.Count - 1
                    ' The cancel flag is reset as it is read, so the next run starts uncancelled;
                    ' items already processed stay deleted.
                    If blnCancelProg = True Then
                        blnCancelProg = False
                        Exit For
                    End If
                    blnDelete = False
                    ' Empty IDs are skipped without advancing the progress bar.
                    If arrFileFolderID(i) <> "" Then
                        'Check whether File or Folder exists before delete from DB
                        objProg.lblMsg.Text = "Deleting files/folders... " & arrFileFolderNm(i).ToString
                        objProg.lblMsg.Update()
                        Application.DoEvents()
                        If IsFileFolderExist(arrFileFolderID(i)) = True Then
                            If arrFileFolderID(i).ToString.Substring(0, 2) = "DR" Then
                                If HasChild(arrFileFolderID(i).ToString) = True Then
                                    ' A drawer with children is skipped and only remembered, so a
                                    ' single A47 warning after the loop covers all of them.
                                    blnCabOpen = True
                                Else
                                    Dim objDParent As New clsDeleteFileFolders
                                    objDParent.DeleteDrawer(arrFileFolderID(i))
                                    objDParent = Nothing
                                End If
                            ElseIf arrFileFolderID(i).ToString.Substring(0, 2) = "FL" Then
                                If IO.Path.GetExtension(arrFileFolderNm(i)) = ".lnk" Then
                                    ' For a .lnk name only the container row is deleted, with
                                    ' single quotes doubled to keep the SQL literal intact; e.g.
                                    ' a'b becomes a''b.
                                    objDB.cmdExecuteNonQuery("Delete from container where fileid='" & Replace(CStr(arrFileFolderID(i)), "'", "''") & "'", Nothing, Nothing)
                                    htSelectedRow.Item(arrFileFolderID(i)) = "T"
                                Else
                                    Dim objDParent As New clsDeleteFileFolders
                                    objDParent.Delete(arrFileFolderID(i))
                                    objDParent = Nothing
                                End If
                            Else
                                If IO.Path.GetExtension(arrFileFolderNm(i)) = ".lnk" Then
                                    objDB.cmdExecuteNonQuery("Delete from container where fileid='" & Replace(CStr(arrFileFolderID(i)), "'", "''") & "'", Nothing, Nothing)
                                    htSelectedRow.Item(arrFileFolderID(i)) = "T"
                                Else
                                    Dim objDParent As New clsDeleteFileFolders
                                    objDParent.Delete(arrFileFolderID(i))
                                    objDParent = Nothing
                                End If
                            End If
                            ' The bar advances only for items that still exist, so it can finish
                            ' short of its maximum.
                            objProg.pbcFile.Increment(1)
                            objProg.pbcFile.Update()
                            Application.DoEvents()
                            OptimizeMemory()
                        Else
                            ' Missing items are marked T and collected into one A44 warning after
                            ' the loop.
                            ExistMessage = True
                            htSelectedRow.Item(arrFileFolderID(i)) = "T"
                        End If
                    End If
                Next
                objMain.Activate()
                objProg.Close()
                If blnCabOpen = True Then
                    XtraMessageBox.Show(Message("A47"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                If ExistMessage = True Then
                    XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            ' The recycle-bin icon is refreshed on every non-exception path that reaches this
            ' point, unless blnNobtn is True.
            If blnNobtn = False Then
                objMain.SetRecyclebinIcon()
            End If
            OptimizeMemory()
            ' Clears the shared flag so a later call does not report items from this one.
            ExistMessage = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on every exit, including the early Exit Sub statements inside the Try block.
            DefaultCursorProf()
        End Try
    End Sub

    ''' <summary>
    ''' Permanently deletes recycle-bin rows: intAll 0 takes the grid's selected rows and any other
    ''' value takes every row; each FILE_FOLDERID is passed in order to PermanentDelete under a
    ''' progress form owned by frmRec.
    ''' </summary>
    Public Sub InitPermanentDelete(ByRef gvRecyclebin As DevExpress.XtraGrid.Views.Grid.GridView, ByVal intAll As Short, ByVal frmRec As DevExpress.XtraEditors.XtraForm)
        Dim arrFileFolderID As New ArrayList()
        Dim blnTranStarted As Boolean
        Try
            Dim i As Short
            Dim selectedRows As Integer()
            If intAll = 0 Then
                selectedRows = gvRecyclebin.GetSelectedRows()
            Else
                ' ReDim with an upper bound of RowCount - 1 yields exactly RowCount handles; with
                ' 0 rows the array is empty and the ID list stays empty.
                ReDim selectedRows(gvRecyclebin.RowCount - 1)
                For i = 0 To gvRecyclebin.RowCount - 1
                    selectedRows(i) = gvRecyclebin.GetRowHandle(i)
                Next i
            End If

            If selectedRows Is Nothing Then Exit Sub
            For i = 0 To selectedRows.Length - 1
                arrFileFolderID.Add(gvRecyclebin.GetRowCellValue(selectedRows(i), gvRecyclebin.Columns("FILE_FOLDERID")).ToString)
            Next i
            ' Stops before anything is deleted when CheckFileFolderDeletedBefore reports True for
            ' the collected IDs.
            If CheckFileFolderDeletedBefore(arrFileFolderID) = True Then
                Exit Sub
            End If

            Dim objDeleteDB As New clsDeleteFileFolders
            objProg = New frmProgress(True)
            objProg.pbcFile.Properties.Maximum = arrFileFolderID.Count
            objProg.Owner = frmRec
            blnCancelProg = False
            objProg.lblMsg.Text = "Deleting files... "
            objProg.Show()
            Application.DoEvents()
            For i = 0 To arrFileFolderID.Count - 1
                ' Cancelling returns at once: items already processed stay deleted, and the
                ' Finally block still closes the progress form.
                If blnCancelProg = True Then
                    blnCancelProg = False
                    Exit Sub
                End If
                objDeleteDB.PermanentDelete(arrFileFolderID(i))

                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()
                Application.DoEvents()
            Next i
            objProg.pbcFile.Increment(1)
            objProg.pbcFile.Update()
            Application.DoEvents()

        Catch ex As Exception
            If blnTranStarted = True Then
                objDB.RollbackTran()
            End If
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Closes the progress form after normal completion, cancellation or an error.
            If objProg IsNot Nothing Then
                objProg.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks a folder's contents through the FILLFOLDERFILES stored procedure, recursing into
    ''' subfolders whose IDs start with FD. It sets blnDelete True as soon as it finds a checked-out
    ''' subfolder or a document in state CR, C or R.
    ''' </summary>
    Private Sub GetRecursiveFolder(ByVal FolderID As String)
        Dim rdrRecFol As FbDataReader = Nothing
        Try
            Dim arrParamName As New ArrayList
            Dim arrParamValue As ArrayList
            arrParamName.Add("INTID")
            arrParamName.Add("FFID")
            arrParamName.Add("UID")
            arrParamValue = New ArrayList
            arrParamValue.Add(4)
            arrParamValue.Add(FolderID)
            arrParamValue.Add("UR0001")
            ' Parameter names and values are paired by position in the two lists.
            rdrRecFol = objDB.storeProcedureReader("FILLFOLDERFILES", arrParamName, arrParamValue)
            arrParamValue = Nothing
            arrParamName = Nothing

            While rdrRecFol.Read
                If rdrRecFol(0).ToString.Substring(0, 2) = "FD" Then
                    If IsCheckOut(rdrRecFol(0)) = True Then
                        blnDelete = True
                        ' The early exit leaves the reader open here; the Finally block closes it.
                        Exit Sub
                    End If
                    ' blnDelete is only ever set to True in this routine, so a value set at any
                    ' depth stays set for the caller even though this loop keeps reading.
                    GetRecursiveFolder(rdrRecFol(0))
                Else
                    Dim strDocType As String
                    strDocType = CheckDocState(rdrRecFol(0).ToString)
                    If strDocType = "CR" Then
                        blnDelete = True
                        Exit Sub
                    ElseIf strDocType = "C" Then
                        blnDelete = True
                        Exit Sub
                    ElseIf strDocType = "R" Then
                        blnDelete = True
                        Exit Sub
                    End If
                End If
            End While
            rdrRecFol.Close()


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Covers early exits and errors; the normal path has already closed the reader.
            If rdrRecFol IsNot Nothing AndAlso Not rdrRecFol.IsClosed Then
                rdrRecFol.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether drawer DrID still holds anything not flagged as deleted: subfolders are
    ''' counted first, then files, both found through the folder whose folderheader equals DrID.
    ''' </summary>
    Private Function HasChild(ByVal DrID As String) As Boolean
        Try
            Dim intChkMstr As Short
            ' Quotes in the ID are doubled for the literal. The subquery must return at most one
            ' folderid, otherwise the query fails and the Catch applies; if it returns none, the
            ' count is 0.
            intChkMstr = objDB.cmdExecuteScalar("select count(*) from folderstructure where folderheader=(select folderid from folderstructure where folderheader='" & Replace(DrID, "'", "''") & "') AND  FOLDERDELETEFLAG='N'", False)
            If intChkMstr > 0 Then
                HasChild = True
                Exit Function
            End If
            ' Runs only when no live subfolder was found; a match in either query is enough to
            ' return True.
            intChkMstr = objDB.cmdExecuteScalar("select count(*) from container where folderid=(select folderid from folderstructure where folderheader='" & Replace(DrID, "'", "''") & "') AND FILEDELETEFLAG='N'", False)
            If intChkMstr > 0 Then
                HasChild = True
                Exit Function
            End If
            ' After an error the function returns True, the same as for a drawer with children.
            HasChild = False
        Catch ex As Exception
            HasChild = True
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Encrypts plainText with Rijndael in CBC mode, using a key derived from passPhrase and the
    ''' salt by PasswordDeriveBytes, and returns Base64 text. Decrypt needs the same passphrase,
    ''' salt, hash name, iteration count, IV and key size.
    ''' </summary>
    Public Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte()
            ' The IV and salt are read as ASCII while the text is UTF-8; the IV must give 16 bytes
            ' to match the default 128-bit block size.
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)
            Dim plainTextBytes As Byte()
            plainTextBytes = Encoding.UTF8.GetBytes(plainText)
            Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)
            Dim keyBytes As Byte()
            ' keySize is in bits: 256 gives 32 key bytes, and the Double produced by / is
            ' converted to the Integer that GetBytes takes.
            keyBytes = password.GetBytes(keySize / 8)
            Dim symmetricKey As New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC
            Dim encryptor As ICryptoTransform
            encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
            Dim memoryStream As New MemoryStream()
            Dim cryptoStream As New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
            ' FlushFinalBlock writes the padded last block before the buffer is read; e.g. 5 bytes
            ' of text pad to one 16-byte block, which Base64 turns into 24 characters.
            cryptoStream.FlushFinalBlock()
            Dim cipherTextBytes As Byte()
            cipherTextBytes = memoryStream.ToArray()
            memoryStream.Close()
            cryptoStream.Close()
            Dim cipherText As String
            cipherText = Convert.ToBase64String(cipherTextBytes)
            Encrypt = cipherText
        Catch ex As Exception
            ' On any error the function returns Nothing, because Encrypt is never assigned on that
            ' path.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reverses Encrypt; every parameter must match the values used to encrypt, otherwise the
    ''' padding check fails and the Catch returns Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)
            Dim cipherTextBytes As Byte()
            ' Input that is not valid Base64 throws here, and the function returns Nothing.
            cipherTextBytes = Convert.FromBase64String(cipherText)
            Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)
            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)
            Dim symmetricKey As New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
            Dim memoryStream As New MemoryStream(cipherTextBytes)
            Dim cryptoStream As New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)
            Dim plainTextBytes As Byte()
            ' A ReDim bound of Length gives Length + 1 bytes, enough because padded CBC plaintext
            ' is never longer than its ciphertext.
            ReDim plainTextBytes(cipherTextBytes.Length)
            Dim decryptedByteCount As Integer
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
            memoryStream.Close()
            cryptoStream.Close()
            Dim plainText As String
            ' Only the byte count reported by Read is decoded, so the unused tail of the buffer
            ' never reaches the string.
            plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)
            Decrypt = plainText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    '***************************For Common Function(GET ICON)************************************

    ''' <summary>
    ''' This function is used to get the icon index
    ''' </summary>
    ''' <remarks>chkmode = 0 simple icon, 1 icon with 'Me', 2 icon with 'Others'</remarks>
    Public Function GetIconIDX(ByVal ext As String, ByVal chkmode As Integer, Optional ByVal blnIsLink As Boolean = False) As Integer
        ' Builds a cache key from the extension, the mode and the link flag, and returns the key's
        ' position in IconArrayMain. The first time a key is seen, its icon is loaded and the key
        ' appended, so later calls find it.
        Try
            Dim idx As Integer = -1
            ' A blank extension maps to the fixed key Dirgh.
            If ext.Trim = "" Then ext = "Dirgh"
            Dim strColumnName As String = ext

            If chkmode <> 0 Then
                If chkmode = 1 Then
                    strColumnName = ext & "Me"
                ElseIf chkmode = 2 Then
                    strColumnName = ext & "Others"
                End If
            End If

            ' Link icons add the suffix N, M or O and switch to mode 3, 4 or 5; e.g. ext pdf,
            ' chkmode 1 and a link give key pdfMeM with mode 4. A chkmode outside 0 to 2 leaves
            ' the key as the bare extension.
            If blnIsLink = True Then
                If chkmode = 0 Then
                    strColumnName = strColumnName & "N"
                    chkmode = 3
                ElseIf chkmode = 1 Then
                    strColumnName = strColumnName & "M"
                    chkmode = 4
                ElseIf chkmode = 2 Then
                    strColumnName = strColumnName & "O"
                    chkmode = 5
                End If
            End If
            idx = IconArrayMain.IndexOf(strColumnName)
            If idx = -1 Then
                ' The small icon is always added; a PNG copy of the large icon is cached, once per
                ' extension, only for plain mode 0.
                iconList.Images.Add(clsIcon.GetDefaultIcon(ext, CShort(chkmode), True))
                If chkmode = 0 AndAlso hstLargeIconList.ContainsKey(ext) = False Then
                    Dim imageBytes() As Byte
                    Dim imageMemoryStream As MemoryStream
                    Dim largeIcon As Icon
                    Dim iconImage As Image
                    largeIcon = clsIcon.GetDefaultIcon(ext, CShort(chkmode), False)
                    iconImage = largeIcon.ToBitmap()
                    imageMemoryStream = New MemoryStream()
                    iconImage.Save(imageMemoryStream, System.Drawing.Imaging.ImageFormat.Png)
                    ' The buffer holds one byte more than the stream length; Read fills the first
                    ' Length bytes.
                    ReDim imageBytes(imageMemoryStream.Length)
                    imageMemoryStream.Position = 0
                    imageMemoryStream.Read(imageBytes, 0, Convert.ToInt32(imageMemoryStream.Length))
                    imageMemoryStream.Close()
                    hstLargeIconList.Add(ext, imageBytes)
                End If
                Dim dlgDisplay As New Display(AddressOf AddIcone)
                ' Invoke runs AddIcone on objMain's UI thread and waits for it, so the combo item
                ' exists before the key is appended.
                objMain.Invoke(dlgDisplay)
                ' Image and key are added in the same call, one of each per new key.
                IconArrayMain.Add(strColumnName)
                idx = IconArrayMain.IndexOf(strColumnName)
            End If
            Return idx

        Catch ex As Exception
            ' On error the function returns 0, the Integer default, not -1.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds an untitled combo item whose value and image index are both the last iconList index, so
    ''' it must run right after the new image has been added.
    ''' </summary>
    Private Sub AddIcone()
        iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", CType(iconList.Images.Count - 1, Object), iconList.Images.Count - 1)})
    End Sub


End Module
End Namespace
