' Runs the import form for files and folders. On load it either fills the list from an existing
' selection or, for add-in, mail and watch-folder imports, first shows an open-vault dialog to
' choose the destination folder and name. In those cases it copies the incoming item into a temp
' folder and queues it. The chosen destination sets strFullParentIDPath and strFolderHeader, which
' GetProfile and GetSection then read to load profile lookups and sections, so those fields must
' be set first. Files are queued through AddFileFolder and addRecord, which add a row to the
' "source" table built by TreeTable, add a tree node and register blank profile data for the path.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports GdPicture
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.InteropServices
Imports System.Collections
Imports System.Threading
Imports System.Windows.Forms
Imports System.Reflection
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports GalbeRio.Common
Imports GalbeRio.ModMain
Imports System.Linq


Namespace ZenvaVan
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Handles add-in and ImportFrom.Outlook imports. strAddinsMsg is split on "?" into fields. For
    ''' Outlook, field 2 holds "&lt;"-separated file names, field 3 the dialog filter and field 4
    ''' check-in data. For add-ins, field 1 is the source file path. After the user picks a folder,
    ''' the item is placed under the temp Dest folder, queued, and its checkout path is stored in
    ''' strfileIdPath(0).
    ''' </summary>
    Public Sub OpenVaultForAddins()
        Dim strDestPath As String
        Dim strOutlookID As String
        Dim arrMsg() As String
        Dim arrMsgCheckIn() As String
        Dim arrFileNamePath() As String

        Try
            strDestPath = System.IO.Path.GetTempPath & "Docsvault\Addins\Dest\"
            arrMsg = strAddinsMsg.Split("?")
            If impFrom = ImportFrom.Outlook Then
                ' A single name arrives as "a.msg<", which splits into 2 elements ("a.msg" and
                ' ""). Several names, such as "a.msg<b.msg<", give more elements, and the dialog
                ' is then opened with a hint text and True instead of a fixed name.
                arrFileNamePath = arrMsg(2).Split("<")
                If arrFileNamePath.Count = 2 Then
                    openDLGSMB = New OpenVault.frmOpenvault(strUserId, "ADDINS_O", arrFileNamePath(0), False, arrMsg(3), "DV", False, False)
                Else
                    Dim strFileName As String
                    strFileName = "Use the next import dialog to change names for individual items."
                    openDLGSMB = New OpenVault.frmOpenvault(strUserId, "ADDINS_O", strFileName, True, arrMsg(3), "DV", False, False)
                End If

                arrMsgCheckIn = arrMsg(4).Split("<")
            Else
                openDLGSMB = New OpenVault.frmOpenvault(strUserId, "ADDINS", System.IO.Path.GetFileName(arrMsg(1)), False, "*.msg", "DV", False, False)
                strOutlookID = arrMsg(2)
            End If


            openDLGSMB.TopMost = True

            ' Cancelling the vault dialog cancels this form too, before any file is copied or
            ' queued.
            If openDLGSMB.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Call openDLGSMB.Dispose()
                Exit Sub
            End If

            ' The user needs the new-file right on the chosen folder's security and owner IDs.
            ' Otherwise the import stops with a message and the form is cancelled.
            If Not FileFolderRight(openDLGSMB.SecurityID, openDLGSMB.OwnerID, RIGHT.NEWFILE, Nothing, Nothing) Then
                XtraMessageBox.Show(Message("A49"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call openDLGSMB.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If

            Dim strFileName1 As String
            If impFrom = ImportFrom.Addins Then
                strFileName1 = openDLGSMB.strFileName
            Else
                strFileName1 = openDLGSMB.strFileName
            End If
            Dim strParentIDPath As String
            ' Only the first selected destination is used. A leading backslash is removed so that
            ' the later path splits see a relative ID path.
            strParentIDPath = openDLGSMB.arrIDPath(0).ToString

            If strParentIDPath.ToString.StartsWith("\") Then
                strParentIDPath = strParentIDPath.Substring(1)
            End If

            Dim newMsgFolderPath As String

            ' An add-in source is copied, overwriting any existing file, into the Dest folder
            ' under the chosen name. A single Outlook item already sits in Dest under its original
            ' name and is renamed there. Multi-item Outlook imports keep their names.
            If impFrom = ImportFrom.Addins Then
                newMsgFolderPath = strDestPath + strFileName1
                If Not Directory.Exists(strDestPath) Then
                    Directory.CreateDirectory(strDestPath)
                End If
                File.Copy(arrMsg(1), newMsgFolderPath, True)
            ElseIf arrFileNamePath.Count = 2 Then
                File.Move(strDestPath & arrFileNamePath(0), strDestPath & strFileName1)
            End If


            ' strFolderHeader takes the last ID segment, so "F1\F2" gives "F2", and a path without
            ' a backslash is used whole. GetProfile reads strFolderHeader and GetSection reads
            ' strFullParentIDPath, so both must be set before those calls.
            strFullParentIDPath = strParentIDPath.ToString
            If InStr(strParentIDPath.ToString, "\") Then
                strFolderHeader = strParentIDPath.ToString.Substring(strParentIDPath.ToString.LastIndexOf("\") + 1)
            Else
                strFolderHeader = strParentIDPath
            End If

            ' The tree table and profile dataset are created only once. Later imports on the same
            ' form reuse them.
            If dsTree.Tables.Count = 0 Then
                dsTree.Tables.Add(TreeTable())
                PropProf.createDSFl_prof()
                trvAdd.ExpandAll()

            End If
            Call GetProfile()
            Call GetSection()

            Dim alFiles As New ArrayList

            If impFrom = ImportFrom.Outlook Then
                If arrFileNamePath.Count = 2 Then
                    newMsgFolderPath = strDestPath + strFileName1
                    alFiles.Add(newMsgFolderPath)
                Else
                    ' For the split "a.msg<b.msg<" = ["a.msg","b.msg",""], i runs 1 to 2 and adds
                    ' elements 0 and 1, so the trailing empty element is skipped.
                    For i As Integer = 1 To arrFileNamePath.Count - 1
                        newMsgFolderPath = strDestPath + arrFileNamePath(i - 1)
                        alFiles.Add(newMsgFolderPath)
                    Next
                End If
            Else
                alFiles.Add(newMsgFolderPath)
            End If

            If arrMsgCheckIn IsNot Nothing Then
                Call AddFileFolder(alFiles, arrMsgCheckIn)
            Else
                Call AddFileFolder(alFiles, Nothing)
            End If

            Dim strCheckoutFolder As String
            ' An empty checkout folder closes the form after the file has already been queued.
            ' Otherwise the chosen folder becomes the shared strCheckoutFilePath.
            strCheckoutFolder = SetChekoutPath(strCheckoutFilePath)
            If strCheckoutFolder = "" Then
                Me.Close()
                Exit Sub
            Else
                strCheckoutFilePath = strCheckoutFolder
            End If
            ' Drops the first segment of the name path and appends the file name. For example,
            ' checkout "C:\Out\", name path "Root\Clients\Acme" and file "x.msg" give
            ' "C:\Out\Clients\Acme\x.msg".
            Me.strfileIdPath(0) = strCheckoutFilePath & openDLGSMB.arrNamePath(0).ToString.Substring(openDLGSMB.arrNamePath(0).ToString.IndexOf("\") + 1) & "\" & strFileName1
            Call openDLGSMB.Dispose()
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Handles a watch-folder import. strAddinsMsg is the full source path. The file is copied into
    ''' the TempWCD temp folder under the name chosen in the vault dialog, then queued.
    ''' strfileIdPath(0) receives the destination ID path rather than a checkout path.
    ''' </summary>
    Public Sub OpenVaultForWatchFolder()
        Try

            openDLGSMB = New OpenVault.frmOpenvault(strUserId, "ADDINS", System.IO.Path.GetFileName(strAddinsMsg), False, "*.msg", "DV", False, False)
            openDLGSMB.TopMost = True

            If openDLGSMB.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If

            Dim strFileName1 As String = openDLGSMB.strFileName
            Dim strParentIDPath As String = openDLGSMB.arrIDPath(0).ToString
            If strParentIDPath.ToString.StartsWith("\") Then
                strParentIDPath = strParentIDPath.Substring(1)
            End If

            Dim newMsgFolderPath As String
            Directory.CreateDirectory(System.IO.Path.GetTempPath & "Docsvault\TempWCD")
            newMsgFolderPath = System.IO.Path.GetTempPath() & "Docsvault\TempWCD\" + strFileName1
            WaitDialogFrm("File is too long", Nothing)
            Dim errorCount As Int16 = 0
' Retries the copy while IOException occurs, for example while another process still holds the
' file. Attempts are 500 ms apart. The 11th failure makes errorCount 11, closes the wait dialog,
' shows a message and rethrows to the outer Catch, which logs it.
Repeat:
            Try
                If File.Exists(newMsgFolderPath) Then
                    ' Clears attributes such as read-only on a previous copy so that the overwrite
                    ' can succeed.
                    File.SetAttributes(newMsgFolderPath, FileAttributes.Normal)
                End If
                File.Copy(strAddinsMsg, newMsgFolderPath, True)
            Catch ex As IOException
                errorCount += 1
                System.Threading.Thread.Sleep(500)
                If errorCount > 10 Then
                    WaitDialogFormClose(False)
                    Call WriteLog(ex.ToString)
                    XtraMessageBox.Show(Message("A330"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Throw ex
                Else
                    GoTo Repeat
                End If
            Catch ex As Exception
                WaitDialogFormClose(False)
                Throw ex
            End Try
            WaitDialogFormClose(False)

            strFullParentIDPath = strParentIDPath.ToString
            If InStr(strParentIDPath.ToString, "\") Then
                strFolderHeader = strParentIDPath.ToString.Substring(strParentIDPath.ToString.LastIndexOf("\") + 1)
            Else
                strFolderHeader = strParentIDPath
            End If

            If dsTree.Tables.Count = 0 Then
                dsTree.Tables.Add(TreeTable())

                PropProf.createDSFl_prof()
                trvAdd.ExpandAll()
            End If
            Call GetProfile()
            Call GetSection()

            Dim alFiles As New ArrayList

            alFiles.Add(newMsgFolderPath)

            Call AddFileFolder(alFiles, Nothing)
            Me.strfileIdPath(0) = openDLGSMB.arrIDPath(0).ToString

        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the start-up path: an existing selection when blnOpenDialog is set, the vault dialog
    ''' flow for add-in, Outlook or watch-folder imports, and otherwise just enables the Import
    ''' button. Shared settings are then restored from the saved configuration.
    ''' </summary>
    Private Sub frmAddFileFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Import files and folders..."

            trvAdd.StateImageList = objMain.imglstMain
            ' The imaging components get their license before any thumbnail or image work.
            gdThumpnailViewer.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")
            oGdPictureImaging.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")
            If blnOpenDialog Then
                Call GetProfile()

                Call GetSection()
                Application.DoEvents()
                Call FillListFileFolder()
            ElseIf impFrom = ImportFrom.Addins OrElse impFrom = ImportFrom.Outlook Then
                OpenVaultForAddins()
            ElseIf impFrom = ImportFrom.WatchFolder Then
                OpenVaultForWatchFolder()
            Else
                cmdImport.Enabled = True
            End If

            If trvAdd.Nodes.Count >= 1 Then
                ' Clearing focus before focusing node 0 forces a real change of focused node, so
                ' focus-change handling runs even if node 0 was already focused.
                trvAdd.FocusedNode = Nothing
                trvAdd.FocusedNode = trvAdd.Nodes.Item(0)
            End If

            chkImportDelete.Checked = getXml("ImportDeleteSource")
            chkOriSystem.Checked = getXml("ImportKeepSysDate")

            ' These mode flags are reset once loading is done, so they do not affect a later
            ' import.
            blnWFBackup = False
            blnServerWF = False
            blnScan = False

            txtDesc.Focus()
            txtDesc.Select()

        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the sections for the destination folder into lkupSection. For a nested path, the first
    ''' 10 characters of the last segment are matched against Section.folderid with SecType 0. If
    ''' that finds nothing, the first 10 characters of the parent segment are matched with SecType
    ''' 1. A path without a backslash is used whole with SecType 0. A segment shorter than 10
    ''' characters makes Substring throw, and the error is caught and logged.
    ''' </summary>
    Public Sub GetSection()
        Dim dsSection As DataSet
        Try
            lkupSection.Properties.Columns.Clear()

            If InStr(strFullParentIDPath, "\") Then
                sectionID = System.IO.Path.GetFileName(strFullParentIDPath).ToString.Substring(0, 10)
                ' Single quotes in the ID are doubled before it is placed in the SQL literal.
                dsSection = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & sectionID.Replace("'", "''") & "' and SecType = 0 order by s.orderid")
                If dsSection.Tables(0).Rows.Count = 0 Then
                    sectionID = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(strFullParentIDPath)).ToString.Substring(0, 10)
                    dsSection = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & sectionID.Replace("'", "''") & "' and SecType = 1 order by s.orderid")
                End If
            Else
                sectionID = strFullParentIDPath
                dsSection = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & sectionID.Replace("'", "''") & "' and SecType = 0 order by s.orderid")
            End If

            ' With no sections, blnSection is cleared and the lookup is disabled. This method
            ' never re-enables it.
            If dsSection.Tables(0).Rows.Count = 0 Then
                blnSection = False
                lkupSection.Enabled = False
                lblSection.Enabled = False

            Else
                blnSection = True

            End If

            Dim strSection As DataRow
            ' A blank first row lets the user pick no section, and the drop-down height counts
            ' that row as well.
            strSection = dsSection.Tables(0).NewRow
            strSection(0) = ""
            strSection(1) = ""
            dsSection.Tables(0).Rows.InsertAt(strSection, 0)

            lkupSection.Properties.DataSource = dsSection.Tables(0)
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(dsSection.Tables(0).Columns(0).ToString))
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(dsSection.Tables(0).Columns(1).ToString))
            lkupSection.Properties.DisplayMember = dsSection.Tables(0).Columns(0).ToString
            lkupSection.Properties.ValueMember = dsSection.Tables(0).Columns(1).ToString
            lkupSection.Properties.Columns(0).Caption = "Section Name"
            lkupSection.Properties.Columns(1).Caption = "Section ID"
            ' The section ID column is hidden, but it is still the ValueMember that becomes
            ' strSecID when the selection changes.
            lkupSection.Properties.Columns(dsSection.Tables(0).Columns(1).ToString).Visible = False
            lkupSection.Properties.DropDownRows = dsSection.Tables(0).Rows.Count
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Loads the profile lookups for the folder named in strFolderHeader and allows editing, so
    ''' strFolderHeader must be set beforehand.
    ''' </summary>
    Private Sub GetProfile()
        Try
            PropProf.GetLookupData(strFolderHeader, False)
            PropProf.AllowEdit = True
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub PropProf_ProfileChanged(ByVal value As Object) Handles PropProf.ProfileChanged
        Try
            If Not value Is Nothing Then
                ' A null profile value leaves the previous strProfID in place.
                strProfID = value.ToString
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Sub

    Private Sub lkupSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupSection.EditValueChanged
        Try
            strSecID = lkupSection.EditValue
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Scans rpicmbt.Items in order, comparing each item's ToString to rditem, and returns True at
    ''' the first exact, case-sensitive match.
    ''' </summary>
    Private Function ChkExits(ByVal rditem As String) As Object
        Dim exst As Boolean
        Dim intI As Integer

        Try
            exst = False
            For intI = 0 To rpicmbt.Items.Count - 1
                If rditem = rpicmbt.Items(intI).ToString() Then

                    exst = True
                    Return exst
                End If
            Next
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Clears the delete-source choice before closing, so a cancelled import does not carry
            ' it forward.
            blnImportDelete = False
            Me.Close()
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkImportDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImportDelete.CheckedChanged
        Try
            If chkImportDelete.Checked Then
                blnImportDelete = True
            Else
                blnImportDelete = False
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' GridView does not expose its view info publicly, so the private field "fViewInfo" is read by
    ''' reflection. If that field is absent, GetField yields Nothing and GetValue throws, and the
    ''' error is caught and logged.
    ''' </summary>
    Public Function GetGridViewInfo(ByVal view As GridView) As GridViewInfo
        Try
            Dim pi As FieldInfo = GetType(GridView).GetField("fViewInfo", BindingFlags.NonPublic Or BindingFlags.Instance)
            Return CType(pi.GetValue(view), GridViewInfo)
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the "source" table that addRecord fills. All columns are strings. Path is the primary
    ''' key, so adding the same path twice raises a ConstraintException at Rows.Add.
    ''' </summary>
    Function TreeTable() As DataTable
        Try
            Dim tb As New DataTable("source")
            Dim col(5) As DataColumn
            Dim pk(0) As DataColumn

            col(0) = New DataColumn("Name", Type.GetType("System.String"))
            col(1) = New DataColumn("Path", Type.GetType("System.String"))
            col(2) = New DataColumn("Dir", Type.GetType("System.String"))
            col(3) = New DataColumn("FileFolder", Type.GetType("System.String"))
            col(4) = New DataColumn("DirID", Type.GetType("System.String"))
            col(5) = New DataColumn("CreatedDate", Type.GetType("System.String"))
            tb.Columns.AddRange(col)
            pk(0) = col(1)
            tb.PrimaryKey = pk
            Return tb
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Holds a section, description and profile for each path, all as strings.
    ''' </summary>
    Public Function DescProfTable() As DataTable
        Try
            Dim dtDProf As New DataTable("descprof")
            Dim coldProf(3) As DataColumn

            coldProf(0) = New DataColumn("Path", Type.GetType("System.String"))
            coldProf(1) = New DataColumn("Section", Type.GetType("System.String"))
            coldProf(2) = New DataColumn("Description", Type.GetType("System.String"))
            coldProf(3) = New DataColumn("Profile", Type.GetType("System.String"))
            dtDProf.Columns.AddRange(coldProf)

            Return dtDProf
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Holds the property definitions for each path, with every value, including the required flag
    ''' and data type, stored as a string.
    ''' </summary>
    Public Function PropertiesTable() As DataTable
        Dim dtProp As DataTable
        Dim colProp(5) As DataColumn
        Try
            dtProp = New DataTable("properties")
            colProp(0) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
            colProp(1) = New DataColumn("PROPERTYNAME", Type.GetType("System.String"))
            colProp(2) = New DataColumn("REQUIREDFIELD", Type.GetType("System.String"))
            colProp(3) = New DataColumn("DEFAULTVALUE", Type.GetType("System.String"))
            colProp(4) = New DataColumn("DATATYPE", Type.GetType("System.String"))
            colProp(5) = New DataColumn("PATH", Type.GetType("System.String"))
            dtProp.Columns.AddRange(colProp)
            Return dtProp
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds one import item. It fills a "source" row, adds the tree node and registers empty
    ''' profile data for the path. intFolderPathLength is the length of the selected root prefix,
    ''' and Dir is the part of the path after that prefix. strTag chooses the case: "folder" (EF),
    ''' "file" (FF) or "direct" (DF, with the fixed Dir "\File").
    ''' </summary>
    Public Function addRecord(ByVal strPath As String, ByRef strTag As String, Optional ByVal CreatedDate As String = Nothing) As Boolean
        Dim r As DataRow
        r = dsTree.Tables("source").NewRow
        Try
            r("Name") = strPath.Substring(strPath.ToString.LastIndexOf("\") + 1)
            r("Path") = strPath
            Select Case strTag
                Case "folder"
                    r("Dir") = strPath.ToString.Substring(intFolderPathLength)
                    r("DirID") = r("Dir")
                    r("FileFolder") = "EF"
                Case "file"
                    ' For root "C:\Data" (length 7) and "C:\Data\Sub\x.pdf", the last backslash is
                    ' at index 11, so Substring(7, 4) gives Dir "\Sub" and Name "x.pdf".
                    r("Dir") = strPath.Substring(intFolderPathLength, strPath.LastIndexOf("\") - intFolderPathLength).ToString.Trim
                    r("DirID") = r("Dir")
                    r("FileFolder") = "FF"
                Case "direct"
                    r("Dir") = "\File"
                    r("DirID") = r("Dir")
                    r("FileFolder") = "DF"
                    If CreatedDate IsNot Nothing Then
                        r("CreatedDate") = CreatedDate
                    End If
            End Select
            ' The tree node is added before the row. If Rows.Add then fails, for example on a
            ' duplicate Path, the Catch only logs the error.
            addNode(r("Name"), strPath, r("Dir"), strTag)
            dsTree.Tables("source").Rows.Add(r)
            ' The path is uppercased, so ".pdf" and ".PDF" both match. PDFs in an OCR folder are
            ' registered for OCR import, and every other file as non-PDF.
            If blnOCRFolder And strPath.ToString.ToUpper().EndsWith("PDF") Then
                PropProf.setFiledetailsprofiledata(strPath, "", "", "", "", "", ProfileProperties.OCRProf.Import)
            Else
                PropProf.setFiledetailsprofiledata(strPath, "", "", "", "", "", ProfileProperties.OCRProf.OtherThanPDF)
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Function
End Class
End Namespace
