' Collects files and folders picked in an open dialog into a list view, lets the user choose one
' of the target folder's profiles and fill its property values in a grid, and packs both into the
' dsFile dataset for clsFile.Import. The constructor resolves the target folder's ID, Load fills
' the list and the profile lookup, and choosing a profile loads the property grid, whose value
' editor depends on each property's data type. Adding walks folders recursively, keeping the file
' and folder counters and the arrFileFolder path list in step with the list view. On import,
' required values are checked first, then FillProperty writes the profile rows and FillContainer
' writes one row per list entry before the form closes with OK. addin_Import supplies the profile
' rows itself and bypasses the grid.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports OpenDialog
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DranoLia
Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    '============================
    'Module Name    :   frmAddFileFolder
    'Created Date   :   8 Febrary 2006
    'Purpose        :   To add file and folder
    '============================

    Public Sub New(ByVal strParentID As String, Optional ByVal blnShowOpenDialog As Boolean = True)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The counters start at zero. AddFileFolder raises them, cmdRemove_Click lowers them, and
        ' every label update is built from them.
        intFileCount = 0
        intFolderCount = 0
        ' The full path is kept for the DestinationFilePath column that FillContainer writes. Only
        ' its last segment becomes the folder header, e.g. "Root\Projects\Specs" gives "Specs".
        strFullParentIDPath = strParentID.ToString
        If InStr(strParentID.ToString, "\") <> 0 Then
            strFolderHeader = strParentID.ToString.Substring(strParentID.ToString.LastIndexOf("\") + 1)
        Else
            strFolderHeader = strParentID
        End If
        ' Load reads this flag: True opens the picker at once, and False enables Import straight
        ' away for a list the caller fills through the public AddFileFolder.
        blnOpenDialog = blnShowOpenDialog
        ' Must run after strFolderHeader is set, because it may replace the header with a FOLDERID
        ' that GetProfile, FillProperty and FillContainer then use.
        GetParentID()
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Index of the last backslash in the first picked path. The recursive AddFileFolder cuts every
    ''' listed path at this index to build its relative parent path.
    ''' </summary>
    Public intFolderPathLength As Short
    Dim intFileCount As Integer
    Dim intFolderCount As Integer
    ''' <summary>
    ''' Set when an empty folder is already listed or a shortcut file is skipped. A top-level folder
    ''' is counted only if the flag is still False after its walk.
    ''' </summary>
    Dim blnDuplicateItem As Boolean = False
    ''' <summary>
    ''' Profile ID in use: GetProfile sets it, lkupProfile_EditValueChanged replaces it, and
    ''' SetProfile and FillProperty read it.
    ''' </summary>
    Dim strProfID As String
    ''' <summary>
    ''' Holds the paths already listed as files, so a file picked again or reached again through a
    ''' folder is not added twice.
    ''' </summary>
    Dim arrFileFolder As New ArrayList
    Dim strFolderHeader As String
    Dim cmbTemp As RepositoryItemComboBox
    Dim dtpTemp As RepositoryItemDateEdit
    Dim spnNum As RepositoryItemSpinEdit
    Dim strFullParentIDPath As String
    Dim blnOpenDialog As Boolean
    Private WithEvents lkpProperty As RepositoryItemLookUpEdit
    Dim strSql As String = ""
    Dim dsproperty As New DataSet
    Private WithEvents lkpEdit As LookUpEdit
    Dim drProp As DataRowView
    Dim strPropValue As String = ""
    Dim strPropID As String
    Dim intPropValueId As Integer
    ''' <summary>
    ''' inthandle and blnhandle carry the row of an opened Date editor from CustomRowCellEdit to
    ''' CellValueChanged, which trims the time part once.
    ''' </summary>
    Dim inthandle As Short
    Dim blnhandle As Boolean
    Dim intLoop As Integer
    ''' <summary>
    ''' Cache of value tables for Text properties, one table per property name. It is disposed and
    ''' recreated whenever the profile changes.
    ''' </summary>
    Dim dslkp As New DataSet
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '          To Add the File or Folder which has been selected for Import into MelraNex.
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub GetParentID()
        Try
            Dim strtemp As String
            ' Only headers starting with "DR" are looked up by FOLDERHEADER and replaced with the
            ' FOLDERID. A header shorter than two characters makes Substring throw; the Catch logs
            ' it and the header stays as passed.
            If strFolderHeader.Substring(0, 2).Trim = "DR" Then
                ' Single quotes are doubled so a header containing an apostrophe stays inside the
                ' SQL literal.
                strtemp = objDB.cmdExecuteScalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER ='" & Replace(strFolderHeader.Trim, "'", "''") & "'", False)
                strFolderHeader = strtemp
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Every path the picker returned, across all calls and before any filtering. AddFileFolder
    ''' neither reads nor trims this list.
    ''' </summary>
    Public arrImpFilesFolders As New ArrayList
    Private Sub FillListFileFolder()
        ' The picker opens at the location stored under OpDefaultLoc. The location it ends in is
        ' saved back under the same key after a selection.
        Dim dlgOpenFile As clsOpenDialog = New clsOpenDialog(getXml("OpDefaultLoc"))
        Dim arrFilesPath As ArrayList = New ArrayList
        Try
            blnDuplicateItem = False
            dlgOpenFile.FilterPattern = "*.*|All files"
            dlgOpenFile.Multiselect = True
            dlgOpenFile.Title = "Import files and folders..."
            dlgOpenFile.Icon = Me.Icon
            arrFilesPath = dlgOpenFile.showOpenDialog(strSkinID)
            Application.DoEvents()

            ' When the picker returns Nothing, the method leaves before the location is saved or
            ' anything is listed.
            If arrFilesPath Is Nothing Then
                Exit Sub
            End If
            ' The picker answers in the platform's separator; this form cuts paths at "\".
            For intLoop = 0 To arrFilesPath.Count - 1
                arrFilesPath(intLoop) = arrFilesPath(intLoop).ToString.Replace(IO.Path.DirectorySeparatorChar, "\"c)
            Next
            ' AddRange copies the entries, so clearing arrFilesPath in Finally leaves
            ' arrImpFilesFolders intact.
            arrImpFilesFolders.AddRange(arrFilesPath)

            editXml("OpDefaultLoc", dlgOpenFile.strNewDefaultLoc, False)
            ' Taken from the first path only, so every item's relative path is cut at that one
            ' index. For example, "C:\Data\Reports" gives 7, and a file "C:\Data\Reports\a.txt"
            ' found in the walk later gets the relative parent "\Reports".
            intFolderPathLength = arrFilesPath(0).LastIndexOf("\")
            ' Calls the ArrayList overload. The String overload of the same name walks a single
            ' folder.
            AddFileFolder(arrFilesPath)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            If arrFilesPath IsNot Nothing Then arrFilesPath.Clear()
            dlgOpenFile = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for a list of top-level paths, from the picker or from a caller when the form is
    ''' built without the dialog. Files go straight into the list with "\File" as their second
    ''' column, and folders are handed to the recursive String overload.
    ''' </summary>
    Public Sub AddFileFolder(ByVal arrFLFD As ArrayList)
        Dim intLoop As Integer
        Try

            For intLoop = 0 To arrFLFD.Count - 1
                ' A path that is neither an existing file nor an existing folder is skipped
                ' without a message.
                If System.IO.File.Exists(arrFLFD(intLoop).ToString) Then
                    ' Shortcut files are never listed. The extension is upper-cased first, so
                    ' ".lnk" in any letter case is skipped.
                    If IO.Path.GetExtension(arrFLFD(intLoop).ToString).ToUpper <> ".LNK" Then
                        If Not arrFileFolder.Contains(arrFLFD(intLoop).ToString) Then
                            ' An entry is skipped only when its attribute value equals exactly one
                            ' of these three combinations; any other mix of attributes passes.
                            If Not (GetAttr(arrFLFD(intLoop).ToString) = FileAttribute.Hidden + FileAttribute.ReadOnly + FileAttribute.Directory) And _
                                Not (GetAttr(arrFLFD(intLoop).ToString) = FileAttribute.Hidden + FileAttribute.System + FileAttribute.Directory) And _
                                Not (GetAttr(arrFLFD(intLoop).ToString) = FileAttribute.Hidden + FileAttribute.Directory) Then
                                arrFileFolder.Add(arrFLFD(intLoop).ToString.Trim)
                                lstFileFolder.Items.Add(arrFLFD(intLoop).ToString).SubItems.Add("\File")
                                intFileCount = intFileCount + 1
                            End If
                        End If
                    End If

                ElseIf IO.Directory.Exists(arrFLFD(intLoop).ToString) Then
                    ' The flag is reset for each top-level folder, as for subfolders below, so
                    ' what an earlier folder set does not skip this one.
                    blnDuplicateItem = False
                    ' The recursion counts subfolders itself, so only the top-level folder is
                    ' counted here.
                    AddFileFolder(arrFLFD(intLoop).ToString)
                    If blnDuplicateItem = False Then
                        intFolderCount = intFolderCount + 1
                    End If
                End If
            Next

            ' The counters accumulate over all adds, and the label is rebuilt from them after each
            ' batch.
            lblCount.Text = "Files (" & intFileCount & ") and Folders (" & intFolderCount & ")"

            ' Import and Remove stay disabled while both counters are zero or below, for example
            ' after picking only shortcuts.
            If (intFileCount <= 0) And (intFolderCount <= 0) Then
                SetButtons(False)
            Else
                SetButtons(True)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Remove is enabled only when the flag is True and a row is selected. Import follows the flag
    ''' directly.
    ''' </summary>
    Private Sub SetButtons(ByVal blnFlg As Boolean)
        Try
            If blnFlg Then
                If lstFileFolder.SelectedItems.Count > 0 Then
                    cmdRemove.Enabled = True
                Else
                    cmdRemove.Enabled = False
                End If
            Else
                cmdRemove.Enabled = blnFlg
            End If

            cmdImport.Enabled = blnFlg
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Recursive walk of one folder. An empty folder gets a row with blank text and its relative
    ''' path. A file gets its full path as text and its relative parent path. Each subfolder is
    ''' counted and then walked in turn.
    ''' </summary>
    Private Sub AddFileFolder(ByVal strFolderPath As String)
        Dim arrEnt As String()
        Dim intLoop As Integer
        Dim intLoop2 As Integer
        Try
            ' A folder named System Volume Information is skipped with all its content. The match
            ' is on the name only and applies at any depth.
            If Not IO.Path.GetFileName(strFolderPath) = "System Volume Information" Then
                ' Returns files and subfolders together. A folder that cannot be read throws here;
                ' the Catch in this call logs it, so the caller's loop still goes on to the
                ' siblings.
                arrEnt = IO.Directory.GetFileSystemEntries(strFolderPath)
                For intLoop = 0 To arrEnt.Length - 1
                    ' Separators become backslashes, as for picked paths, so the LastIndexOf and
                    ' Substring cuts below hold.
                    arrEnt(intLoop) = arrEnt(intLoop).Replace(IO.Path.DirectorySeparatorChar, "\"c)
                Next
                If arrEnt.Length = 0 Then
                    ' Searches the list's second column for this folder before adding it, so one
                    ' empty folder is not listed twice.
                    For intLoop2 = 0 To lstFileFolder.Items.Count - 1
                        If lstFileFolder.Items(intLoop2).SubItems(1).Text = strFolderPath.ToString Then
                            blnDuplicateItem = True
                            Exit For
                        End If
                    Next
                    ' Blank item text marks the row as a folder. cmdRemove_Click lowers the folder
                    ' count for such a row, and FillContainer writes an empty file name and a zero
                    ' size for it.
                    If blnDuplicateItem = False Then lstFileFolder.Items.Add("").SubItems.Add(strFolderPath.ToString.Substring(intFolderPathLength))
                End If
                If arrEnt.Length > 0 Then
                    For intLoop = 0 To arrEnt.Length - 1
                        If System.IO.File.Exists(arrEnt(intLoop)) Then
                            If IO.Path.GetExtension(arrEnt(intLoop)).ToUpper <> ".LNK" Then
                                If Not arrFileFolder.Contains(arrEnt(intLoop)) Then
                                    If Not (GetAttr(arrEnt(intLoop)) = FileAttribute.Hidden + FileAttribute.ReadOnly + FileAttribute.Directory) And _
                                    Not (GetAttr(arrEnt(intLoop)) = FileAttribute.Hidden + FileAttribute.System + FileAttribute.Directory) And _
                                    Not (GetAttr(arrEnt(intLoop)) = FileAttribute.Hidden + FileAttribute.Directory) Then
                                        arrFileFolder.Add(arrEnt(intLoop))
                                        ' The second column is the parent folder cut from
                                        ' intFolderPathLength to the last backslash. With index 7,
                                        ' "C:\Data\Reports\Sub\b.txt" gives Substring(7, 19 - 7) =
                                        ' "\Reports\Sub".
                                        lstFileFolder.Items.Add(arrEnt(intLoop)).SubItems.Add(arrEnt(intLoop).ToString.Substring(intFolderPathLength, arrEnt(intLoop).LastIndexOf("\") - intFolderPathLength).ToString.Trim)
                                        intFileCount = intFileCount + 1
                                    End If
                                End If
                            Else
                                ' A shortcut inside the folder sets the flag. That keeps the
                                ' enclosing top-level folder out of the count unless a later
                                ' subfolder resets the flag.
                                blnDuplicateItem = True
                            End If
                        ElseIf IO.Directory.Exists(arrEnt(intLoop)) Then
                            ' Each subfolder is counted before its walk. The flag is cleared
                            ' first, so a sibling's earlier state does not carry into this
                            ' subfolder.
                            blnDuplicateItem = False
                            intFolderCount = intFolderCount + 1
                            AddFileFolder(arrEnt(intLoop))
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '                   To add a group of files/Folders using ADD button
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' Appends to the current list. Nothing listed before is cleared.
            FillListFileFolder()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '             To Remove the File or Folder which has been selected for import to MelraNex.
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        Dim intCount As Integer
        Dim intLoop As Integer
        Try

            If lstFileFolder.SelectedItems.Count > 0 Then
                For intLoop = 0 To lstFileFolder.SelectedItems.Count - 1
                    ' A failure on one item is swallowed here, so the rest of the selection is
                    ' still removed.
                    Try

                        ' Index 0 is read on every pass. Removing an item drops it from
                        ' SelectedItems, so the next selected item moves to the front. The loop
                        ' bound is taken once, from the starting selection count.
                        intCount = 0
                        ' Non-blank text marks a file row and blank text an empty-folder row.
                        ' Folders listed only through their files have no row of their own, so
                        ' removing those files leaves the folder count unchanged.
                        If lstFileFolder.SelectedItems(intCount).Text <> "" Then
                            If arrFileFolder.Contains(lstFileFolder.SelectedItems(intCount).Text) Then arrFileFolder.Remove(lstFileFolder.SelectedItems(intCount).Text)
                            intFileCount = intFileCount - 1
                        Else
                            intFolderCount = intFolderCount - 1
                        End If
                        lstFileFolder.SelectedItems(intCount).Remove()
                        lblCount.Text = "Files (" & intFileCount & ") and Folders(" & intFolderCount & ")"
                    Catch ex As Exception

                    End Try
                Next
            End If

            ' Once the list is empty, the counters and path list are reset outright, so counts for
            ' folders that had no rows return to zero too.
            If lstFileFolder.Items.Count = 0 Then
                intFileCount = 0
                intFolderCount = 0
                arrFileFolder.Clear()
                lblCount.Text = "Files (" & intFileCount & ") and Folders(" & intFolderCount & ")"
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
        End Try

    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '             To Import the files which are selected in IMPORT dialog
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Dim blnAddinsProfile As Boolean
    ''' <summary>
    ''' Imports with profile rows supplied by the caller instead of the grid. The first three
    ''' columns of each row in the first table fill profileid, PropertyId and PropertyValue.
    ''' blnAddinsProfile makes cmdImport_Click keep this dsFile and skip both the required-field
    ''' check and FillProperty, which would rebuild it.
    ''' </summary>
    Public Sub addin_Import(ByRef ruleProfile As DataSet)
        Try
            Dim e As System.EventArgs
            Dim intloops As Short

            ' A fresh dsFile: its FileProfile table is filled below, and its Container table is
            ' filled later by FillContainer.
            dsFile = Schema_dataset()

            Dim drwFile As DataRow
            For intloops = 0 To ruleProfile.Tables(0).Rows.Count - 1
                drwFile = dsFile.Tables("FileProfile").NewRow
                drwFile(dsFile.Tables("FileProfile").Columns("profileid")) = ruleProfile.Tables(0).Rows(intloops)(0)
                drwFile(dsFile.Tables("FileProfile").Columns("PropertyId")) = ruleProfile.Tables(0).Rows(intloops)(1)
                drwFile(dsFile.Tables("FileProfile").Columns("PropertyValue")) = ruleProfile.Tables(0).Rows(intloops)(2)
                dsFile.Tables("FileProfile").Rows.Add(drwFile)
            Next
            blnAddinsProfile = True
            ' e was never assigned, so the handler gets Nothing for both arguments. It reads
            ' neither of them.
            cmdImport_Click(Nothing, e)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Public Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click

        'This procedure is written to 
        '   -Import files/Folder to selected folder path
        '   -Get File path
        '   -Get File size etc


        Dim blnRequiredFieldBlank As Boolean 'find whether required field is left blank or not


        Try
            Dim objFF As New clsFile

            ' blnImport stays True for the whole run, and Finally resets it on every path out.
            blnImport = True
            ' Import, the add link and Cancel are disabled for the run. The early exit and the
            ' Catch enable them again, while success closes the form.
            cmdImport.Enabled = False
            LinkLabel1.Enabled = False
            cmdCancel.Enabled = False

            If blnAddinsProfile = False Then
                ' The grid is checked before dsFile is built. If a required value is blank, the
                ' user is told and the form stays open for editing.
                blnRequiredFieldBlank = RequiredFldCheck()
                'Required field is left blank right message box to complete it
                If blnRequiredFieldBlank Then
                    XtraMessageBox.Show(Message("A73"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    cmdImport.Enabled = True
                    LinkLabel1.Enabled = True
                    cmdCancel.Enabled = True
                    Exit Sub
                Else
                    ' A fresh dsFile is needed before FillProperty, which appends FolderProfile
                    ' and FileProfile rows to it.
                    dsFile = Schema_dataset()
                    FillProperty()
                End If
            End If

            WaitDialogFrm("Preparing data.")
            WaitCursor()
            ' Adds one Container row per list entry and reads txtDesc and txtVersionNote for every
            ' row.
            FillContainer()

            WaitDialogFormClose(False)
            DefaultCursorProf()
            Application.DoEvents()
            ' Import runs after the wait dialog is closed. If it fails, the Catch re-enables the
            ' buttons and the form stays open.
            objFF.Import()
            dsFile.Tables.Clear()
            objFF = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

            Application.DoEvents()

        Catch ex As Exception
            WaitDialogFormClose(False)
            cmdImport.Enabled = True
            LinkLabel1.Enabled = True
            cmdCancel.Enabled = True
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            ' dsFile is released whether the import succeeded or failed.
            dsFile = Nothing
            blnImport = False
        End Try

    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '                           To check whether Required field is filled or not
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Function RequiredFldCheck() As Boolean

        'This function returns 
        '   -Required field is filled or not


        Dim intLoop As Short
        ' Returns True at the first grid row whose REQUIREDFIELD is 1 and whose value column
        ' (index 3, DEFAULTVALUE) is blank. A row with 1 and "" gives True, while rows with 1 and
        ' "x" or 0 and "" pass. After a logged exception it returns False, the Boolean default.
        Try

            For intLoop = 0 To gvProp.RowCount - 1
                If (gvProp.GetRowCellValue(intLoop, gvProp.Columns("REQUIREDFIELD")) = 1) And (Convert.ToString(gvProp.GetRowCellValue(intLoop, gvProp.Columns(3))) = "") Then
                    RequiredFldCheck = True
                    Exit Function
                End If
            Next
            RequiredFldCheck = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Function
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '                             To Fill Dataset to be passed to page 2 to import files and folders
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillContainer()

        'This procedure is written to 
        '   -Fill the dataset with files/folder attributes to be passed to frmStorage from where further import will take place

        Dim intLoop As Integer
        Dim drwContainer As DataRow
        Dim blnWarning As Boolean = False
        Try

            ' FILEID is the list index, so rows follow list order and empty-folder rows take up an
            ' index too.
            For intLoop = 0 To lstFileFolder.Items.Count - 1
                ' Full rows go only to entries with a path that the existence check finds.
                ' Blank-text folder rows and files no longer found take the Else branch.
                If Not lstFileFolder.Items(intLoop).Text = "" AndAlso IsFileFolderPhysicallyExist(lstFileFolder.Items(intLoop).Text) Then
                    drwContainer = dsFile.Tables("Container").NewRow
                    drwContainer(dsFile.Tables("Container").Columns("FILEID")) = intLoop
                    drwContainer(dsFile.Tables("Container").Columns("FolderID")) = strFolderHeader
                    If lstFileFolder.Items(intLoop).Text <> "" And lstFileFolder.Items(intLoop).SubItems(0).Text <> "\File" Then


                        ' The name is the text after the last backslash: "a.txt" for
                        ' "C:\Data\a.txt".
                        drwContainer(dsFile.Tables("Container").Columns("FILENAME")) = lstFileFolder.Items(intLoop).Text.Substring(lstFileFolder.Items(intLoop).Text.LastIndexOf("\") + 1)
                        ' FileLen gives the file size in bytes.
                        drwContainer(dsFile.Tables("Container").Columns("fileSize")) = FileLen(lstFileFolder.Items(intLoop).Text)
                        drwContainer(dsFile.Tables("Container").Columns("OCR_FLAG")) = 0
                    Else
                        drwContainer(dsFile.Tables("Container").Columns("FILENAME")) = ""
                        drwContainer(dsFile.Tables("Container").Columns("fileSize")) = 0
                    End If
                    drwContainer(dsFile.Tables("Container").Columns("fileDesc")) = txtDesc.Text.Trim()
                    drwContainer(dsFile.Tables("Container").Columns("versionNote")) = txtVersionNote.Text.Trim()
                    drwContainer(dsFile.Tables("Container").Columns("SFilepath")) = lstFileFolder.Items(intLoop).Text
                    drwContainer(dsFile.Tables("Container").Columns("ParentFolderPath")) = lstFileFolder.Items(intLoop).SubItems(1).Text
                    drwContainer(dsFile.Tables("Container").Columns("DestinationFilePath")) = strFullParentIDPath.ToString
                    '*** For Creating thumbnail while importing documents
                    Dim intPageCount As Integer = 0
                    ' intPageCount is passed in and then written to PageCount. A Nothing image is
                    ' stored as DBNull.
                    Dim ImageArray As Byte() = CreateThumbnail(lstFileFolder.Items(intLoop).Text, WT, HT, intPageCount, 1)
                    If ImageArray IsNot Nothing Then
                        drwContainer(dsFile.Tables("Container").Columns("Thumbnail")) = ImageArray
                    Else
                        drwContainer(dsFile.Tables("Container").Columns("Thumbnail")) = System.DBNull.Value
                    End If
                    drwContainer(dsFile.Tables("Container").Columns("PageCount")) = intPageCount
                    dsFile.Tables("Container").Rows.Add(drwContainer)
                Else
                    ' This row carries the same columns plus a null Notes. The file name is still
                    ' cut from the path after the last backslash.
                    drwContainer = dsFile.Tables("Container").NewRow
                    drwContainer(dsFile.Tables("Container").Columns("FILEID")) = intLoop
                    drwContainer(dsFile.Tables("Container").Columns("FolderID")) = strFolderHeader
                    If lstFileFolder.Items(intLoop).Text <> "" And lstFileFolder.Items(intLoop).SubItems(0).Text <> "\File" Then
                        drwContainer(dsFile.Tables("Container").Columns("FILENAME")) = lstFileFolder.Items(intLoop).Text.Substring(lstFileFolder.Items(intLoop).Text.LastIndexOf("\") + 1)
                        drwContainer(dsFile.Tables("Container").Columns("OCR_FLAG")) = 0

                        If IsFileFolderPhysicallyExist(lstFileFolder.Items(intLoop).ToString) Then
                            drwContainer(dsFile.Tables("Container").Columns("fileSize")) = FileLen(lstFileFolder.Items(intLoop).Text)
                        Else
                            drwContainer(dsFile.Tables("Container").Columns("fileSize")) = 0
                        End If
                    Else
                        drwContainer(dsFile.Tables("Container").Columns("FILENAME")) = ""
                        drwContainer(dsFile.Tables("Container").Columns("fileSize")) = 0
                    End If
                    drwContainer(dsFile.Tables("Container").Columns("fileDesc")) = txtDesc.Text.Trim()
                    drwContainer(dsFile.Tables("Container").Columns("versionNote")) = txtVersionNote.Text.Trim()
                    drwContainer(dsFile.Tables("Container").Columns("SFilepath")) = lstFileFolder.Items(intLoop).Text
                    drwContainer(dsFile.Tables("Container").Columns("ParentFolderPath")) = lstFileFolder.Items(intLoop).SubItems(1).Text
                    drwContainer(dsFile.Tables("Container").Columns("DestinationFilePath")) = strFullParentIDPath.ToString
                    '*** For Creating thumbnail while importing documents
                    Dim intPageCount As Integer = 0
                    Dim ImageArray As Byte() = CreateThumbnail(lstFileFolder.Items(intLoop).Text, WT, HT, intPageCount, 1)
                    If ImageArray IsNot Nothing Then
                        drwContainer(dsFile.Tables("Container").Columns("Thumbnail")) = ImageArray
                    Else
                        drwContainer(dsFile.Tables("Container").Columns("Thumbnail")) = System.DBNull.Value
                    End If
                    drwContainer(dsFile.Tables("Container").Columns("PageCount")) = intPageCount
                    drwContainer(dsFile.Tables("Container").Columns("Notes")) = System.DBNull.Value
                    dsFile.Tables("Container").Rows.Add(drwContainer)
                    ' Only a non-blank path reaching this branch sets the warning, so empty-folder
                    ' rows do not raise message A105.
                    If lstFileFolder.Items(intLoop).Text <> "" Then blnWarning = True
                End If
            Next

            ' The message is shown once after the loop, however many listed files were not found.
            If blnWarning Then XtraMessageBox.Show(Message("A105"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '                         To fill fileProfile tab in dataset
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillProperty()

        'This procedure is written to
        '   -Fill the fileprofile table in dsfile dataset because it is necessary to shift it to frmStorage from where file will be physically imported


        Dim dtrPropertyValue As DataRow     'to add values into property table
        Dim drPropertyValue As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim strPropertyId As String
        Dim strPropertyVal As String
        Dim intLoop As Short
        Dim dtDate As Date
        Dim strDay, strMonth, strYear As String
        Dim intPropertyValueID As Integer

        Try

            'Select property values, value should match with foldername also.
            drPropertyValue = objDB.cmdExecuteReader("Select * from FolderProfile where FOLDERID ='" & Replace(strFolderHeader, "'", "''") & "'")
            ' FolderProfile gets one row per profile assigned to the folder, with the folder
            ' header as FolderID.
            Do While drPropertyValue.Read

                'Assign dataset
                dtrPropertyValue = dsFile.Tables("FolderProfile").NewRow
                'Add Folder
                dtrPropertyValue(dsFile.Tables("FolderProfile").Columns("FolderID")) = strFolderHeader
                dtrPropertyValue(dsFile.Tables("FolderProfile").Columns("ProfileId")) = drPropertyValue("ProfileID").ToString
                dtrPropertyValue(dsFile.Tables("FolderProfile").Columns("DefaultProfile")) = drPropertyValue("DefaultProfile").ToString
                dsFile.Tables("FolderProfile").Rows.Add(dtrPropertyValue)

            Loop
            ' The reader is closed before objDB.fbCmd is disposed.
            drPropertyValue.Close()
            objDB.fbCmd.Dispose()

            ' Writes one FileProfile row per grid row, all under strProfID. Column 0 is
            ' PROPERTYID, column 3 DEFAULTVALUE and column 4 DATATYPE, in the order SetProfile's
            ' query selects them.
            For intLoop = 0 To gvProp.RowCount - 1

                strPropertyId = gvProp.GetRowCellValue(intLoop, gvProp.Columns(0))
                ' Date values are rewritten as month/day/year with the month and day padded to two
                ' digits, so 5 March 2007 becomes "03/05/2007". Null or blank values stay empty.
                If gvProp.GetRowCellValue(intLoop, gvProp.Columns(4)) = "Date" Then

                    If IsDBNull(gvProp.GetRowCellValue(intLoop, gvProp.Columns(3))) Then
                        strPropertyVal = ""
                    ElseIf gvProp.GetRowCellValue(intLoop, gvProp.Columns(3)) = "" Then
                        strPropertyVal = ""
                    Else
                        strPropertyVal = gvProp.GetRowCellValue(intLoop, gvProp.Columns(3))

                        'Date format change
                        dtDate = Nothing
                        ' CDate parses the text with the current culture, so the stored value must
                        ' be a date that culture can read.
                        dtDate = CDate(strPropertyVal)

                        strMonth = dtDate.Month.ToString
                        strYear = dtDate.Year.ToString
                        strDay = dtDate.Day.ToString
                        If dtDate.Month < 10 Then strMonth = "0" & dtDate.Month
                        If dtDate.Day < 10 Then strDay = "0" & dtDate.Day

                        strPropertyVal = strMonth & "/" & strDay & "/" & strYear

                    End If

                Else
                    ' Other types keep their text, trimmed. A null becomes an empty string through
                    ' Convert.ToString.
                    strPropertyVal = Trim(Convert.ToString(gvProp.GetRowCellValue(intLoop, gvProp.Columns(3))))
                End If
                dtrPropertyValue = dsFile.Tables("FileProfile").NewRow
                dtrPropertyValue(dsFile.Tables("FileProfile").Columns("profileid")) = strProfID
                dtrPropertyValue(dsFile.Tables("FileProfile").Columns("PropertyId")) = strPropertyId
                dtrPropertyValue(dsFile.Tables("FileProfile").Columns("PropertyValue")) = strPropertyVal
                dsFile.Tables("FileProfile").Rows.Add(dtrPropertyValue)

                ' A non-empty Text value is added to PROPERTYVALUE when that property does not
                ' have it yet. Values typed in through the lookup's ProcessNewValue therefore
                ' reach the database here.
                If Not (strPropertyVal Is DBNull.Value Or strPropertyVal = "") And gvProp.GetRowCellValue(intLoop, gvProp.Columns(4)) = "Text" Then

                    If objDB.cmdExecuteScalar("Select count(*) from PROPERTYVALUE where propertyId='" & Replace(strPropertyId, "'", "''") & "' and  propertyvalue ='" & Replace(strPropertyVal, "'", "''") & "'", False) = 0 Then

                        ' Max_ID gives the PID for the new row, and the fourth value is written as
                        ' '1'.
                        intPropertyValueID = Max_ID("PID", "PROPERTYVALUE")
                        objDB.cmdExecuteNonQuery("Insert into PROPERTYVALUE VALUES(" & intPropertyValueID & ",'" & Replace(strPropertyId, "'", "''") & "','" & Replace(strPropertyVal, "'", "''") & "','1')", Nothing, Nothing)
                    End If

                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '                         To Load Application proper
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub frmAddFileFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'This procedure is written to
        '   -Fill the fileprofile table in dsfile dataset because it is necessary to shift it to frmStorage from where file will be physically imported
        '   -Set the buttons Enabled/Disabled

        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Import files and folders..."
            ' Buttons start disabled. On the picker path, AddFileFolder enables them again once
            ' something is listed.
            SetButtons(False)

            If blnOpenDialog Then
                Application.DoEvents()
                FillListFileFolder()
            Else
                ' Without the picker, Import is enabled directly and Remove stays off until a row
                ' is selected.
                cmdImport.Enabled = True
            End If

            ' Runs after the picker has closed, so the profile lookup and grid are filled only
            ' after the list.
            Call GetProfile()
            txtDesc.Focus()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '                         To Get Profiles which are assigned to particular folder
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub GetProfile()

        'This procedure is written to
        '   -Fill profile combobox


        Dim intProfileCount As Integer = 0
        Dim drProfile As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim ds As DataSet
        Try

            lkupProfile.Properties.Columns.Clear()

            ' Reads the folder's profiles ordered by DEFAULTPROFILE, then by name. strProfID ends
            ' as the ID of the last row read, and intProfileCount counts all the rows.
            drProfile = objDB.cmdExecuteReader("select PF.profileid,PF.profilename from PROFILE PF, FOLDERPROFILE FP where PF.profileid = FP.PROFILEID AND FP.FOLDERID ='" & Replace(strFolderHeader.ToString, "'", "''") & "' ORDER BY  FP.DEFAULTPROFILE,PF.PROFILENAME ")
            Do While drProfile.Read()
                Dim strProfileName As String = drProfile(1)
                strProfID = drProfile(0)
                intProfileCount += 1
            Loop
            drProfile.Close()

            ' A second query fills the lookup, ordered by name only. Column 0 is the shown name
            ' and column 1 the ID used as the value.
            ds = objDB.cmdDataset("Select pf.Profilename,pf.Profileid from Profile pf,folderprofile fp where (fp.folderid='" & Replace(strFolderHeader.ToString, "'", "''") & "') and (pf.profileid = fp.profileid) order by pf.profilename")
            lkupProfile.Properties.DataSource = ds.Tables(0)
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
            lkupProfile.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString
            lkupProfile.Properties.ValueMember = ds.Tables(0).Columns(1).ToString
            lkupProfile.Properties.Columns(0).Caption = "Profile Name"
            lkupProfile.Properties.Columns(1).Caption = "Profile ID"

            ' The ID column stays in the drop-down's data but is hidden.
            lkupProfile.Properties.Columns(ds.Tables(0).Columns(1).ToString).Visible = False

            ' The drop-down height is the profile count capped at 7: 3 profiles show 3 rows, and
            ' 10 profiles show 7.
            If intProfileCount < 7 Then
                lkupProfile.Properties.DropDownRows = intProfileCount
            Else
                lkupProfile.Properties.DropDownRows = 7
            End If

            lkupProfile.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)
            ' Setting EditValue raises EditValueChanged, whose handler loads the property grid
            ' through SetProfile. With no profiles, strProfID keeps its earlier value and the grid
            ' is not loaded here.
            If strProfID <> Nothing OrElse strProfID <> "" Then lkupProfile.EditValue = strProfID

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            ' fbCmd is disposed in Finally, also when a query failed.
            objDB.fbCmd.Dispose()
        End Try


    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '                             To change Property and Values on basis of change in Profile
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub lkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.EditValueChanged
        Try

            Dim ProfileRowProp As DataRowView
            ' Finds the chosen row by key. Column 1 is Profileid, per GetProfile's second query.
            ProfileRowProp = lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue)
            strProfID = ProfileRowProp(1).ToString

            ' The lookup cache is rebuilt empty, so Text editors query their value lists again for
            ' the new profile.
            If Not dslkp Is Nothing Then dslkp.Dispose()
            dslkp = New DataSet
            SetProfile()
            ' Focuses the value column so the user can start editing there.
            gvProp.FocusedColumn = gvProp.Columns("DEFAULTVALUE")
            lkupProfile.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub SetProfile()
        Dim dtrPropertyValue As DataRow
        Dim ds As DataSet
        Dim strSqlPropertyValue As String
        Try

            ' The select order fixes the grid column indices read by number elsewhere: 0
            ' PROPERTYID, 1 PROPERTYNAME, 2 REQUIREDFIELD, 3 DEFAULTVALUE, 4 DATATYPE.
            strSqlPropertyValue = "select P.PROPERTYID,P.PROPERTYNAME,S.REQUIREDFIELD,S.DEFAULTVALUE,P.DATATYPE " & _
                                  " FROM PROPERTIES P, PROFILEPROPERTIES S, PROFILE  PF" & _
                                  " WHERE P.PROPERTYID=S.PROPERTYID " & _
                                  " AND PF.PROFILEID=S.PROFILEID " & _
                                  " AND PF.PROFILEID ='" & Replace(strProfID, "'", "''") & "'"

            ds = objDB.cmdDataset(strSqlPropertyValue)
            For Each dtrPropertyValue In ds.Tables(0).Rows
                ' Non-empty defaults of Date properties are passed through formatdate, and only
                ' the date part is kept before binding.
                If dtrPropertyValue("DATATYPE") = "Date" Then
                    If Not (dtrPropertyValue("DEFAULTVALUE").ToString() Is Nothing Or dtrPropertyValue("DEFAULTVALUE").ToString() = "") Then
                        dtrPropertyValue("DEFAULTVALUE") = formatdate(dtrPropertyValue("DEFAULTVALUE")).Date
                    End If
                End If
            Next
            ' Binding creates the grid columns. Hiding PROPERTYID and DATATYPE below does not
            ' change the Columns indices that other code reads by number.
            gdProp.DataSource = ds.Tables(0)
            gvProp.Columns("PROPERTYID").Visible = False
            ' Puts the value column before Required? on screen.
            gvProp.Columns("REQUIREDFIELD").VisibleIndex = 3
            gvProp.Columns("DEFAULTVALUE").VisibleIndex = 2
            gvProp.Columns("DATATYPE").Visible = False
            gvProp.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
            gvProp.Columns("PROPERTYNAME").OptionsColumn.AllowSize = True
            gvProp.Columns("PROPERTYNAME").OptionsColumn.AllowFocus = False
            gvProp.Columns("REQUIREDFIELD").OptionsColumn.AllowEdit = False
            gvProp.Columns("REQUIREDFIELD").OptionsColumn.AllowSize = False
            gvProp.Columns("REQUIREDFIELD").OptionsColumn.AllowFocus = False
            ' The value column is the only one the user can edit or focus.
            gvProp.Columns("DEFAULTVALUE").OptionsColumn.AllowEdit = True
            gvProp.Columns("DEFAULTVALUE").OptionsColumn.AllowFocus = True
            gvProp.Columns("PROPERTYNAME").Width = 100
            gvProp.Columns("REQUIREDFIELD").Width = 30
            gvProp.Columns("DEFAULTVALUE").Width = 270
            gvProp.Columns("PROPERTYNAME").Caption = "Property"
            gvProp.Columns("REQUIREDFIELD").Caption = "Required?"
            gvProp.Columns("DEFAULTVALUE").Caption = "Value"
            gdProp.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub lstFileFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFileFolder.SelectedIndexChanged
        Try


            ' Remove follows the selection alone here, without SetButtons' check of the counters.
            If lstFileFolder.SelectedItems.Count > 0 Then
                cmdRemove.Enabled = True
            Else
                cmdRemove.Enabled = False
            End If

            ' An emptied list also clears the duplicate-check list, so the same files can be added
            ' again.
            If lstFileFolder.Items.Count = 0 Then
                arrFileFolder.Clear()
            End If
            lblCount.Text = "Files (" & intFileCount & ") and Folders(" & intFolderCount & ")"

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when rditem equals the text of an item in rpicmbt. Otherwise it ends without
    ''' assigning a result, and this untyped function then returns Nothing.
    ''' </summary>
    Private Function ChkExits(ByVal rditem As String)
        'This function returns
        '   -Check whether the propertyvalue is already exists or not


        Dim blnValue As Boolean
        Dim count As Integer
        Try

            blnValue = False
            For count = 0 To rpicmbt.Items.Count - 1
                If rditem = rpicmbt.Items(count).ToString Then
                    blnValue = True
                    ChkExits = blnValue
                    Exit Function
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try


    End Function

    Private Sub gvProp_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProp.CustomRowCellEdit
        Try
            ' Only the value column gets a custom editor, chosen by DATATYPE (column 4). A type
            ' other than the four handled here keeps the grid's default editor.
            If e.Column.FieldName = "DEFAULTVALUE" Then

                Dim strPropName As String = gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(1))

                If gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(4)) = "Date" Then


                    ' A Date editor with the short-date mask. The row is remembered so
                    ' CellValueChanged can strip any time part from the stored value.
                    dtpTemp = New RepositoryItemDateEdit
                    dtpTemp.EditMask = "d"

                    inthandle = e.RowHandle
                    blnhandle = True
                    e.RepositoryItem = dtpTemp

                ElseIf gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(4)) = "Numeric" Then

                    Dim strArrNew As String() = New String(1) {}
                    spnNum = New RepositoryItemSpinEdit
                    e.RepositoryItem = spnNum

                ElseIf gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(4)) = "Text" Then

                    ' A new lookup repository item is built each time the cell asks for an editor.
                    rpilookupedit = New RepositoryItemLookUpEdit

                    ' The value list for this property is queried once and cached in dslkp under
                    ' the property name until the profile changes.
                    If Not dslkp.Tables.Contains(strPropName) Then
                        Dim strSql As String = "select  pid,propertyvalue,propertyvalue from propertyvalue where propertyid= (select propertyid from properties where propertyname='" & Replace(strPropName, "'", "''") & "') order by upper(propertyvalue)"
                        objDB.cmdDataset(strSql, dslkp, strPropName)
                    End If
                    rpilookupedit.Properties.DataSource = dslkp.Tables(strPropName)

                    rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strPropName).Columns(1).ToString))
                    rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strPropName).Columns(2).ToString))
                    rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strPropName).Columns(0).ToString))
                    rpilookupedit.Properties.Columns(0).Caption = "PID"
                    rpilookupedit.Properties.Columns(1).Caption = "Property Value"
                    rpilookupedit.Properties.Columns(2).Caption = "Property Value1"

                    rpilookupedit.Properties.Columns(dslkp.Tables(strPropName).Columns(0).ToString).Visible = False
                    rpilookupedit.Properties.Columns(dslkp.Tables(strPropName).Columns(1).ToString).Visible = False
                    ' Display and value members both come from propertyvalue columns, so the cell
                    ' stores the value text itself. The pid column is hidden.
                    rpilookupedit.Properties.DisplayMember = dslkp.Tables(strPropName).Columns(2).ToString
                    rpilookupedit.Properties.ValueMember = dslkp.Tables(strPropName).Columns(1).ToString

                    ' The standard text style lets the user type a value that is not in the list,
                    ' which raises ProcessNewValue.
                    rpilookupedit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                    rpilookupedit.ImmediatePopup = False
                    rpilookupedit.AutoHeight = False
                    rpilookupedit.CaseSensitiveSearch = False
                    rpilookupedit.DropDownRows = 7
                    rpilookupedit.HotTrackItems = True
                    rpilookupedit.NullText = ""
                    rpilookupedit.ReadOnly = False
                    rpilookupedit.ShowFooter = False
                    rpilookupedit.ShowHeader = False
                    rpilookupedit.SortColumnIndex = 3

                    AddHandler rpilookupedit.ProcessNewValue, AddressOf rpilookupedit_ProcessNewValue
                    AddHandler rpilookupedit.KeyUp, AddressOf rpilookupedit_KeyUp
                    e.RepositoryItem = rpilookupedit


                ElseIf gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(4)) = "Static" Then

                    ' Static properties get a combo limited to the stored values. Its text editor
                    ' is disabled, so only listed items can be chosen.
                    rpicmbs = New RepositoryItemComboBox
                    With rpicmbs
                        .HotTrackItems = True
                        .ImmediatePopup = True
                        .AutoComplete = True
                        .Sorted = True
                        .TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                        .NullText = ""
                    End With

                    Dim strSqlcmb As String = "select pid, propertyvalue from propertyvalue where propertyid = (select propertyid from properties where propertyname = '" & Replace(strPropName, "'", "''") & "')"
                    Dim drComboProp As FirebirdSql.Data.FirebirdClient.FbDataReader
                    ' Every value stored for the property is read into the combo. The reader is
                    ' closed after the editor is assigned.
                    drComboProp = objDB.cmdExecuteReader(strSqlcmb)
                    If drComboProp.HasRows Then
                        While drComboProp.Read()
                            rpicmbs.Items.Add(drComboProp(1))
                        End While
                    End If
                    e.RepositoryItem = rpicmbs
                    drComboProp.Close()

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gvProp_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProp.CellValueChanged
        Try
            Dim strValue As String
            Dim strValueArr As String() = New String(2) {}
            ' Runs only after a Date editor was opened. The value is split on spaces and only the
            ' first part kept, so "3/5/2007 12:00:00 AM" becomes "3/5/2007".
            If blnhandle = True Then

                If Not IsDBNull(gvProp.GetRowCellValue(inthandle, "DEFAULTVALUE")) Then
                    strValue = gvProp.GetRowCellValue(inthandle, "DEFAULTVALUE")
                    If strValue <> Nothing Then
                        strValueArr = strValue.Split(" ")
                        ' The flag is cleared before SetRowCellValue, which raises this event
                        ' again. The nested call then skips the trimming.
                        blnhandle = False

                        gvProp.SetRowCellValue(inthandle, "DEFAULTVALUE", strValueArr(0).ToString)
                    End If
                    blnhandle = False
                End If

                blnhandle = False


            End If
            ' Every change, of any type, goes through CheckPropertyValue. When it returns True,
            ' the value is cleared and message A11 is shown, and the clearing raises this event
            ' again with an empty value.
            If CheckPropertyValue(gvProp.GetRowCellValue(e.RowHandle, "DEFAULTVALUE").ToString) = True Then
                gvProp.SetRowCellValue(e.RowHandle, "DEFAULTVALUE", "")
                XtraMessageBox.Show(Message("A11"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gvProp_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProp.CustomColumnDisplayText
        Dim dDate As New Date
        Try
            If e.Column Is gvProp.Columns.ColumnByFieldName("DEFAULTVALUE") Then
                Dim strPropType As String = gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(4))
                ' Date values are shown in the current culture's short date form. Null or blank
                ' cells leave the method early and keep their default text.
                If strPropType = "Date" Then
                    If Not IsDBNull(gvProp.GetRowCellValue(e.RowHandle, e.Column)) Then
                        If gvProp.GetRowCellValue(e.RowHandle, e.Column).trim <> "" Then
                            dDate = CDate(gvProp.GetRowCellValue(e.RowHandle, e.Column))
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If

                    e.DisplayText = dDate.ToShortDateString()
                End If
            End If
            If e.Column Is gvProp.Columns.ColumnByFieldName("REQUIREDFIELD") Then
                Dim strReqFld As String = CStr(gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns.ColumnByFieldName("REQUIREDFIELD")))
                ' REQUIREDFIELD shows Yes only for "1" and No for any other value.
                If strReqFld = "1" Then
                    e.DisplayText = "Yes"
                Else
                    e.DisplayText = "No"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Closing by Cancel also clears blnImportDelete, whatever the check box had set.
            blnImportDelete = False
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Works like Add: more items are appended to the list.
            FillListFileFolder()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub chkImportDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImportDelete.CheckedChanged
        Try
            ' blnImportDelete mirrors the check box. It is not reset here when the form closes
            ' through Import.
            If chkImportDelete.Checked = True Then
                blnImportDelete = True
            Else
                blnImportDelete = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Function GetGridViewInfo(ByVal view As GridView) As GridViewInfo
        Try
            ' Reads GridView's nonpublic field fViewInfo by reflection. If the field is absent or
            ' the read fails, the error is logged and the function returns Nothing.
            Dim fld As System.Reflection.FieldInfo = GetType(GridView).GetField("fViewInfo", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
            Return CType(fld.GetValue(view), GridViewInfo)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Declared WithEvents, so its Handles clauses follow each new instance assigned to it in
    ''' CustomRowCellEdit.
    ''' </summary>
    Friend WithEvents rpilookupedit As New RepositoryItemLookUpEdit
    Private rpicmbt As RepositoryItemComboBox
    Private rpicmbs As RepositoryItemComboBox

    Private Sub rpilookupedit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpilookupedit.KeyUp
        ' This event Handler Is used to delete the selected value form Lookup edit.
        Try
            ' Delete clears the active lookup's value. DirectCast throws if the active editor is
            ' not a LookUpEdit, and the Catch logs it.
            If e.KeyCode = Keys.Delete Then
                Dim edit As LookUpEdit = DirectCast(gvProp.ActiveEditor, LookUpEdit)
                edit.EditValue = Nothing
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub rpilookupedit_ProcessNewValue(ByVal sender As Object, ByVal e As ProcessNewValueEventArgs) Handles rpilookupedit.ProcessNewValue
        ' This event Handler Is used On LookUpEdit to add The New Value.
        'This will add the New Value to the DataTable so that the LookUpEdit automatically accepts a New Value.
        Try
            Dim edit As LookUpEdit = DirectCast(gvProp.ActiveEditor, LookUpEdit)
            Dim pid As String
            Dim strproperty As String = gvProp.GetRowCellValue(gvProp.FocusedRowHandle, "PROPERTYNAME")

            ' An empty typed value clears the editor instead of adding a row.
            If e.DisplayValue = String.Empty Then
                edit.EditValue = Nothing
                e.Handled = True
                Exit Sub
            End If

            ' The typed text goes into this property's cached table so the lookup accepts it. It
            ' reaches the database only when FillProperty inserts missing Text values.
            Dim table As DataTable = DirectCast(edit.Properties.DataSource, DataTable)
            ' pid is 1 for an empty table and 11111 otherwise. The PID column is not the lookup's
            ' value member.
            If table.Rows.Count = 0 Then
                pid = 1
            Else
                pid = 11111
            End If

            Dim row As DataRow = table.NewRow()
            row(1) = e.DisplayValue
            row(2) = e.DisplayValue
            row("PID") = pid
            table.Rows.Add(row)
            ' AcceptChanges marks the new row as unchanged in the cached table.
            table.AcceptChanges()
            ' Both the grid cell and the editor get the typed text, so CellValueChanged sees the
            ' new value.
            gvProp.SetRowCellValue(gvProp.FocusedRowHandle, gvProp.FocusedColumn, e.DisplayValue)
            edit.EditValue = e.DisplayValue
            e.Handled = True

        Catch ex As Exception
            ' Failures here are shown when Show_Error is set, but they are not logged.
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try


    End Sub
End Class
End Namespace
