' Collects the files and folders a user picks into the "source" table of dsTree and then imports
' them. The constructor that takes a parent path derives the destination folder header and a
' section ID from that path, and adds the tree table once. Picks go from the open dialog in
' FillListFileFolder to the public AddFileFolder, which recurses through subfolders with the
' private AddFileFolder overload and AddFiles, skipping shortcuts and repeats. cmdImport_Click
' checks required properties, loads destination folder data into dsFile and calls clsFile.Import;
' addin_Import fills dsFile's FileProfile table first and then calls the same handler.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Runtime.InteropServices
Imports GdPicture
Imports DevExpress.XtraVerticalGrid.Rows
Imports GalbeRio
Imports System.ComponentModel
Imports System.Linq
Namespace ZenvaVan
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Public blnFromWF As Boolean = False
    ''' <summary>
    ''' Accepted paths, kept for the life of the form; the public AddFileFolder checks it to reject
    ''' a path that is already listed.
    ''' </summary>
    Private arrFileFolder As New ArrayList

    Private strSql As String = ""
    Dim dsproperty As New DataSet
    Private strPropValue As String = ""
    ''' <summary>
    ''' Each dialog pick is appended here in full with AddRange, before any filtering, so it can
    ''' hold shortcuts and repeats that the tree rejects.
    ''' </summary>
    Public arrImpFilesFolders As New ArrayList
    Private dslkp As New DataSet
    Friend WithEvents rpilookupedit As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents repbtn_Add_Sim As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private oGdPictureImaging As New GdPictureImaging
    Private strSecID As String = ""
    Public dsTree As New DataSet
    Private oldVal As String = String.Empty
    Private collProDS As New Collection
    Private dsAssign As New DataSet
    Enum ImportFrom
        Web
        Win
        Addins
        WatchFolder
        Batchscan
    End Enum
    ''' <summary>
    ''' Three slots, indexes 0 to 2; cmdImport_Click writes only index 1.
    ''' </summary>
    Public strfileIdPath(2) As String

    Public Property filePath() As String()
        Get
            Return strfileIdPath
        End Get
        Set(ByVal value As String())
            strfileIdPath = value
        End Set
    End Property
    ''' <summary>
    ''' When set, a PDF in the focused node is imported with the OCR profile even if chkOCR is not
    ''' ticked.
    ''' </summary>
    Public WriteOnly Property setOCRforFolder() As Boolean
        Set(ByVal value As Boolean)
            blnOCRFolder = value
        End Set
    End Property
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Only stores the import source and message; the parent-path setup of the other constructor
    ''' does not run, so dsTree keeps no tables here.
    ''' </summary>
    Public Sub New(ByVal importFrom As ImportFrom, ByVal strMessage As String)
        InitializeComponent()
        impFrom = importFrom
        strAddinsMsg = strMessage
    End Sub
    ''' <summary>
    ''' Example: "\A\0123456789\Docs" loses its leading backslash, giving header "Docs" and
    ''' sectionID "0123456789", the 10 characters before the last backslash. Fewer than 10
    ''' characters there makes Substring throw. A path with no backslash becomes the header and
    ''' leaves sectionID as it was.
    ''' </summary>
    Public Sub New(ByVal strParentID As String, Optional ByVal blnShowOpenDialog As Boolean = True)
        InitializeComponent()
        intFileCount = 0
        intFolderCount = 0
        If strParentID.ToString.StartsWith("\") Then
            strParentID = strParentID.Substring(1)
        End If
        strFullParentIDPath = strParentID.ToString
        If InStr(strParentID.ToString, "\") <> 0 Then
            strFolderHeader = strParentID.ToString.Substring((strParentID.ToString.LastIndexOf("\") + 1))
            sectionID = strParentID.Substring(strParentID.LastIndexOf("\") - 10, 10)
        Else
            strFolderHeader = strParentID
        End If
        blnOpenDialog = blnShowOpenDialog
        'Tree WorkFlow
        If dsTree.Tables.Count = 0 Then
            dsTree.Tables.Add(TreeTable())
            PropProf.createDSFl_prof()
            Me.trvAdd.ExpandAll()
        End If
    End Sub
    Private Sub FillListFileFolder()
        ' This local hides the field of the same name, so the Finally block clears only the dialog
        ' result and not the accumulated list.
        Dim arrFileFolder As New ArrayList
        ' The dialog opens at the location stored under "OpDefaultLoc"; once a pick succeeds, the
        ' location the dialog reports is saved back to that key.
        Dim opDivFile As New OpenDialog.clsOpenDialog(getXml("OpDefaultLoc"))
        Try
            With opDivFile
                .FilterPattern = "*.*|All files"
                .Multiselect = True
                .Title = "Import files and folders..."
                .Icon = Icon
                arrFileFolder = .showOpenDialog(MainModule.strSkinName)
                Application.DoEvents()
                ' Nothing means the dialog was cancelled: the label is refreshed and Remove is
                ' disabled, while the Import button keeps its state.
                If arrFileFolder Is Nothing Then
                    Me.lblCount.Text = intFileCount & " Files && " & intFolderCount & " Folders"
                    Me.btnRemove.Enabled = False
                    Return
                End If
                arrImpFilesFolders.AddRange(arrFileFolder)

                editXml("OpDefaultLoc", .strNewDefaultLoc, False)
                ' This is the index of the last backslash in the first pick; for "C:\Scans\a.pdf"
                ' it is 8.
                intFolderPathLength = arrFileFolder(0).LastIndexOf("\")
                AddFileFolder(arrFileFolder, Nothing)
            End With
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If Not arrFileFolder Is Nothing Then
                arrFileFolder.Clear()
            End If
            opDivFile = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' When arrCreatedDate is given, it is read at the same index as arrFLFD, so it needs at least
    ''' as many entries. After the loop the label and buttons are refreshed from the file and folder
    ''' counters.
    ''' </summary>
    Public Sub AddFileFolder(ByVal arrFLFD As ArrayList, Optional ByVal arrCreatedDate() As String = Nothing)
        Try
            For i As Integer = 0 To arrFLFD.Count - 1
                If System.IO.File.Exists(arrFLFD(i).ToString) Then
                    ' A file passes only if it is neither a shortcut nor already listed, and the
                    ' "source" table has no row for its path.
                    If Not (IO.Path.GetExtension(arrFLFD(i).ToString).ToUpper = ".LNK" OrElse arrFileFolder.Contains(arrFLFD(i).ToString)) AndAlso dsTree.Tables("source").Rows.Find(arrFLFD(i).ToString) Is Nothing Then
                        ' These are exact equality tests, so an entry is skipped only when its
                        ' attributes match one of the three combinations exactly; Directory,
                        ' Hidden and Archive together still passes.
                        If Not GetAttr(arrFLFD(i).ToString()) = (FileAttribute.Directory Or FileAttribute.Hidden Or FileAttribute.ReadOnly) And Not GetAttr(arrFLFD(i).ToString()) = (FileAttribute.Directory Or FileAttribute.Hidden Or FileAttribute.System) And Not GetAttr(arrFLFD(i).ToString()) = (FileAttribute.Directory Or FileAttribute.Hidden) Then
                            arrFileFolder.Add(arrFLFD(i).ToString.Trim)
                            If Not arrCreatedDate Is Nothing Then
                                addRecord(arrFLFD(i).ToString, "direct", arrCreatedDate(i))
                            Else
                                addRecord(arrFLFD(i).ToString, "direct", Nothing)
                            End If
                        End If
                    End If

                ElseIf System.IO.Directory.Exists(arrFLFD(i).ToString) Then
                    ' For a picked directory, its subfolders are walked first and then its own
                    ' files; the directory path itself never goes into arrFileFolder.
                    AddFileFolder(arrFLFD(i).ToString)
                    AddFiles(arrFLFD(i).ToString)
                End If
            Next
            Me.lblCount.Text = intFileCount & " Files && " & intFolderCount & " Folders"
            If intFileCount <= 0 And intFolderCount <= 0 Then
                SetButtons(False)
            Else
                SetButtons(True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' When enabling, Remove turns on only if the tree has nodes; Import always follows the flag.
    ''' </summary>
    Private Sub SetButtons(ByVal blnFlg As Boolean)
        Try
            If blnFlg = True Then
                If Me.trvAdd.Nodes.Count > 0 Then
                    Me.btnRemove.Enabled = True
                Else
                    Me.btnRemove.Enabled = False
                End If
            Else
                Me.btnRemove.Enabled = blnFlg
            End If
            Me.cmdImport.Enabled = blnFlg
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub AddFileFolder(ByVal strFolderPath As String)
        Try
            ' Only the subfolders of a folder with this name are skipped. The caller's loop still
            ' passes the folder itself to AddFiles. An exception from GetDirectories is logged,
            ' ending just that branch.
            If Not IO.Path.GetFileName(strFolderPath) = "System Volume Information" Then
                Dim arrDir As String() = IO.Directory.GetDirectories(strFolderPath)
                For i As Integer = 0 To arrDir.Length - 1
                    AddFileFolder(arrDir(i))
                    AddFiles(arrDir(i).ToString)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub AddFiles(ByVal StrFolder As String)
        Try
            Dim arrFiles As String() = IO.Directory.GetFiles(StrFolder)
            ' A folder with no direct files, even one that has subfolders, gets its own "folder"
            ' record so that it still shows in the tree.
            If arrFiles.Count = 0 AndAlso dsTree.Tables("source").Rows.Find(StrFolder) Is Nothing Then
                addRecord(StrFolder, "folder", Nothing)
            End If

            For i As Integer = 0 To arrFiles.Length - 1
                If System.IO.File.Exists(arrFiles(i)) Then
                    ' Unlike the public overload, this path checks only the "source" table for
                    ' repeats, not arrFileFolder.
                    If (IO.Path.GetExtension(arrFiles(i)).ToUpper = ".LNK") OrElse Not dsTree.Tables("source").Rows.Find(arrFiles(i)) Is Nothing Then
                        Continue For
                    End If
                    If Not GetAttr(arrFiles(i)) = (FileAttribute.Directory Or FileAttribute.Hidden Or FileAttribute.ReadOnly) And Not GetAttr(arrFiles(i)) = (FileAttribute.Directory Or FileAttribute.Hidden Or FileAttribute.System) And Not GetAttr(arrFiles(i)) = (FileAttribute.Directory Or FileAttribute.Hidden) Then
                        arrFileFolder.Add(arrFiles(i))
                        addRecord(arrFiles(i).ToString, "file", Nothing)

                    End If

                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            FillListFileFolder()
            ' Clearing focus first makes the assignment a real change even when node 0 was already
            ' focused; cmdImport_Click reads the focused node's Path.
            If trvAdd.Nodes.Count >= 1 Then
                trvAdd.FocusedNode = Nothing
                trvAdd.FocusedNode = trvAdd.Nodes(0)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Columns 0, 1 and 2 of the first table map to profileid, PropertyId and PropertyValue. The
    ''' Short counter caps this at 32,767 rows. Setting blnAddinsProfile makes cmdImport_Click skip
    ''' the required-field check and the rebuild of dsFile, so these FileProfile rows survive into
    ''' the import.
    ''' </summary>
    Public Sub addin_Import(ByRef ruleProfile As DataSet)
        Try
            Dim i As Short
            Dim rowFileProfile As DataRow
            dsFile = Schema_dataset()

            For i = 0 To ruleProfile.Tables(0).Rows.Count - 1
                rowFileProfile = dsFile.Tables("FileProfile").NewRow()
                rowFileProfile.Item(dsFile.Tables("FileProfile").Columns("profileid")) = ruleProfile.Tables(0).Rows(i).Item(0)
                rowFileProfile.Item(dsFile.Tables("FileProfile").Columns("PropertyId")) = ruleProfile.Tables(0).Rows(i).Item(1)
                rowFileProfile.Item(dsFile.Tables("FileProfile").Columns("PropertyValue")) = ruleProfile.Tables(0).Rows(i).Item(2)
                dsFile.Tables("FileProfile").Rows.Add(rowFileProfile)
            Next
            blnAddinsProfile = True
            cmdImport_Click(Nothing, Nothing)


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Buttons are disabled for the whole run. They come back on if the required-field check stops
    ''' the import or the Catch runs, and a successful import closes the form with OK.
    ''' </summary>
    Public Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Try
            Dim objFile As clsFile = New clsFile(Nothing, Nothing)
            blnImport = True
            cmdImport.Enabled = False
            btnAdd.Enabled = False
            cmdCancel.Enabled = False
            'filedetailsprofiledata
            If blnFromWF = False Then
                ' A focused node is required here, and only its Path chooses the OCR mode: a PDF
                ' gets Import if chkOCR is 1 or the folder OCR flag is set, otherwise
                ' NotdoOCRImport; any other file gets OtherThanPDF.
                If trvAdd.FocusedNode.Item("Path").ToString.ToUpper.EndsWith("PDF") Then
                    PropProf.setFiledetailsprofiledata(trvAdd.FocusedNode.Item("Path").ToString, "", "", lkupSection.EditValue, txtDesc.Text.Trim, "", IIf(chkOCR.EditValue = 1 Or blnOCRFolder, ProfileProperties.OCRProf.Import, ProfileProperties.OCRProf.NotdoOCRImport))
                Else
                    PropProf.setFiledetailsprofiledata(trvAdd.FocusedNode.Item("Path").ToString, "", "", lkupSection.EditValue, txtDesc.Text.Trim, "", ProfileProperties.OCRProf.OtherThanPDF)
                End If
            End If

            If Not blnAddinsProfile Then
                ' True means a row in "Properties" has reqfl "2"; the user is told and can try
                ' again.
                If blnFromWF = False AndAlso RequiredFldCheck() Then
                    XtraMessageBox.Show(Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmdImport.Enabled = True
                    btnAdd.Enabled = True
                    cmdCancel.Enabled = True
                    Exit Sub
                End If
                dsFile = Schema_dataset()
                ' Quotes are doubled for the SQL literal, so a header a'b becomes 'a''b'.
                objDB.cmdDataset("select folderid,securityid,auditid,profileid,AUDITINHERIT from folderstructure where folderid='" & Replace(strFolderHeader, "'", "''") & "'", dsFile, "DestinationFolder")
                FillProperty()
            End If
            ' The image is released and the container is filled under a wait dialog, and only then
            ' does clsFile.Import run.
            ReleaseGDPImage()
            WaitDialogFrm("Preparing data.", Nothing)
            WaitCursor()
            FillContainer()
            WaitDialogFormClose(False)

            DefaultCursorSB()
            Application.DoEvents()
            clsFile.Import()
            ' Only Addins and WatchFolder imports record the highest file ID in slot 1, so the
            ' caller can read it through filePath.
            If impFrom = ImportFrom.Addins Or impFrom = ImportFrom.WatchFolder Then
                strfileIdPath(1) = clsFile.strMaxFileID
            End If
            dsFile.Tables.Clear()
            objFile = Nothing
            dslkp.Dispose()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            Application.DoEvents()
        Catch ex As Exception
            WaitDialogFormClose(False)
            cmdImport.Enabled = True
            btnAdd.Enabled = True
            cmdCancel.Enabled = True
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs on success and failure alike. On failure the buttons disabled above are
            ' re-enabled in the Catch.
            dsFile = Nothing
            blnImport = False
        End Try
    End Sub
    ''' <summary>
    ''' If the query throws, the error is logged and the function returns the default False, so the
    ''' import goes ahead.
    ''' </summary>
    Private Function RequiredFldCheck() As Boolean
        Try
            Dim DR = From item In PropProf.dsFl_Prof.Tables("Properties") Where item("reqfl") = "2" Select item
            If DR.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
End Class
End Namespace
