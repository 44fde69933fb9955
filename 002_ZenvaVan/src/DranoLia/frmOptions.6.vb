' Exports the document store to a folder the user picks, and handles the indexing, purge and OCR
' options on the options form. ExporEntireRepository loads folder and container lookup tables into
' form fields. It then walks the Docs store with the recursive ExportDocs, which rebuilds the
' folder tree under a Docsvault subfolder using the stored names. Next it copies each recorded
' file version beside its document. ExportDocs keeps the current target path in the shared field
' ao and reports failures through blnExport, which the caller reads at the end.
Imports System.Data.OleDb
Imports System.Security
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Namespace DranoLia
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Indexing "
#End Region

#Region " Auto Export "

    Public Sub ExporEntireRepository()
        Dim pkeys(1) As DataColumn

        Dim pconid(1) As DataColumn
        Dim td1 As Boolean, td2 As Boolean = True 'STAR-52
        Dim PB As DevExpress.Utils.WaitDialogForm = Nothing
        Try
            If (td1 = True Or td2 = True) = False Then 'STAR-52
                Exit Sub
            End If
            Dim hwnd As Integer = Me.Handle.ToInt32()
            ' An empty result from NormalBrowseFolder ends the method without doing anything.
            Dim strBrowseForder As String = NormalBrowseFolder()
            If strBrowseForder <> "" Then
                ' An existing Docsvault folder at the target is written into and its files are
                ' overwritten, so the user must confirm (ER3) first.
                If Directory.Exists(strBrowseForder.Trim + "\Docsvault") Then
                    If XtraMessageBox.Show(Message("ER3"), MainModule.strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
                Me.Cursor = Cursors.WaitCursor
                ' Docs\ is appended directly to this registry value below, so the stored location
                ' has to end with a path separator.
                DocFolderPath = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DocsLocation")
                PB = New DevExpress.Utils.WaitDialogForm("", "Export Repository in progress..." & vbCrLf & "Please wait...", New Size(250, 75), Me)
                Application.DoEvents()

                ' Both tables are form fields that ExportDocs searches with Rows.Find; the primary
                ' keys set below are what let Find work by FolderID and FileID.
                dtFolder = New DataTable
                dtContainer = New DataTable
                dtFolder = objdb.cmdDataTable("Select FolderID,FolderName from FolderStructure")
                pkeys(0) = (dtFolder.Columns("folderid"))
                dtFolder.PrimaryKey = pkeys

                dtContainer = objdb.cmdDataTable("Select FileID,FileName From Container")
                pconid(0) = (dtContainer.Columns("fileid"))
                dtContainer.PrimaryKey = pconid

                ' Each top-level folder starts its own walk with blnAddDocsvault True, which
                ' resets ao to the target's Docsvault folder so one walk's path cannot carry into
                ' the next.
                For Each dir As String In Directory.GetDirectories(DocFolderPath & "Docs\")
                    ExportDocs(dir, strBrowseForder, True)
                Next
                ' Second pass: finds version rows whose FILEID starts with a container FileID
                ' (first 10 characters) and copies their files.
                For i As Integer = 0 To dtContainer.Rows.Count - 1
                    Dim dsFileversion As New DataSet
                    dsFileversion = objdb.cmdDataset("Select * from fileversion where substring(fileid from 1 for 10) ='" & dtContainer.Rows(i)("fileid").ToString.Replace("'", "''") & "'")

                    For j As Integer = 0 To dsFileversion.Tables(0).Rows.Count - 1
                        ' GetPath's result is split on '>' and its first two parts are used;
                        ' words(0) is then replaced by the version's path in the store, and
                        ' words(1) becomes its export path.
                        Dim words() As String = GetPath(dsFileversion.Tables(0).Rows(j)("FILEID").ToString.Substring(0, 10), "N").Split(">")
                        ' Source path: the folder part of column 1, then the version ID from
                        ' column 0, then column 1's extension.
                        words(0) = dsFileversion.Tables(0).Rows(j)(1).ToString.Substring(0, dsFileversion.Tables(0).Rows(j)(1).ToString.LastIndexOf("\") + 1) + dsFileversion.Tables(0).Rows(j)(0).ToString + Path.GetExtension(dsFileversion.Tables(0).Rows(j)(1).ToString)
                        ' The suffix is column 0's name without extension, minus its first 10
                        ' characters; for example, column 0 '0123456789_3' with words(1)
                        ' 'Sales\Plan.docx' gives 'Sales\Plan_3.docx'.
                        words(1) = words(1).Substring(0, words(1).LastIndexOf("\") + 1) + Path.GetFileNameWithoutExtension(words(1)) + Path.GetFileNameWithoutExtension(dsFileversion.Tables(0).Rows(j)(0).ToString).Substring(10) + Path.GetExtension(words(1))
                        ' Versions whose file is absent from the store are skipped, and existing
                        ' targets are overwritten.
                        If File.Exists(DocFolderPath & "Docs\" & words(0)) Then
                            File.Copy(DocFolderPath & "Docs\" & words(0), strBrowseForder + "\Docsvault\" & words(1), True)
                        End If
                    Next
                Next

                ' ExportDocs sets blnExport when any folder step throws, so ER1 reports success
                ' and ER2 an error.
                If blnExport = False Then
                    PB.Dispose()
                    XtraMessageBox.Show(Message("ER1"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    PB.Dispose()
                    XtraMessageBox.Show(Message("ER2"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Me.Cursor = Cursors.Arrow
            End If
        Catch ex As Exception
            ' The wait dialog and cursor are reset before logging, so the form is usable again
            ' after a failure.
            If PB IsNot Nothing Then PB.Dispose()
            Me.Cursor = Cursors.Arrow
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString) 'Show_Error
        End Try
    End Sub
    ''' <summary>
    ''' Current destination folder during the recursive export: each ExportDocs level appends one
    ''' name on entry and strips the last segment before returning, so additions and removals must
    ''' stay balanced.
    ''' </summary>
    Dim ao As String

    Public Sub ExportDocs(ByVal dirName As String, Optional ByVal spath As String = "", Optional ByVal blnAddDocsvault As Boolean = False)
        ' With blnAddDocsvault True the path restarts at spath\Docsvault; recursive calls pass
        ' False and continue from the inherited ao.
        If blnAddDocsvault Then ao = spath & "\Docsvault"
        Dim di As New IO.DirectoryInfo(dirName)
        Dim directories As IO.DirectoryInfo()
        Dim ro As DataRow
        Dim files As IO.FileInfo()


        Dim i As Short
        Dim blnAppended As Boolean

        Try
            ' Folder names on disk are FolderIDs; an ID missing from FolderStructure ends the
            ' call, which skips that folder and everything beneath it and leaves ao untouched.
            If dirName <> DocFolderPath Then
                ro = dtFolder.Rows.Find(IO.Path.GetFileName(dirName))
                If ro IsNot Nothing Then
                    ao = ao & "\" & ro.Item("foldername")
                    blnAppended = True
                Else : Exit Sub
                End If
            Else
                ' The store root maps to Docsvault itself, and ro stays Nothing, so no directory
                ' is created here.
                ao = spath & "\" & "Docsvault"
            End If
            If ro IsNot Nothing Then
                Directory.CreateDirectory(ao)
            End If
            directories = di.GetDirectories()
            files = di.GetFiles()
            For i = 0 To files.Length - 1
                ' The container key is the name up to its first dot, so 'ABC.1.pdf' looks up
                ' 'ABC'; a name with no dot or a leading dot is looked up whole.
                If files(i).Name.IndexOf(".") > 0 Then
                    ro = dtContainer.Rows.Find(files(i).Name.Substring(0, files(i).Name.IndexOf(".")))
                Else : ro = dtContainer.Rows.Find(files(i).Name)
                End If

                If ro IsNot Nothing Then
                    ' A destination longer than 250 characters is reported (ER4) and stops the
                    ' remaining files in this folder, though its subfolders are still walked.
                    If (ao & "\" & ro.Item("filename")).ToString.Length > 250 Then
                        XtraMessageBox.Show(Me, Message("ER4"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    ' Clearing the attributes lets File.Copy overwrite a read-only file from an
                    ' earlier export.
                    If File.Exists(ao & "\" & ro.Item("filename")) Then
                        File.SetAttributes(ao & "\" & ro.Item("filename"), FileAttributes.Normal)
                    End If

                    File.Copy(files(i).FullName, ao & "\" & ro.Item("filename"), True)
                End If



            Next
            For i = 0 To directories.Length - 1

                ' Subfolders continue from the current ao rather than restarting at Docsvault.
                ExportDocs(directories(i).FullName, ao)
            Next
            ' Removes the segment this call added; for the store root it removes \Docsvault.
            ao = ao.Substring(0, ao.LastIndexOf("\"))
        Catch ex As Exception
            ' The segment is removed only if this call added it, keeping ao right for sibling
            ' folders, and blnExport marks the export as failed.
            If blnAppended Then ao = ao.Substring(0, ao.LastIndexOf("\"))
            WriteLog(ex.ToString)
            blnExport = True
        End Try
    End Sub
    Private Sub cmdPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurge.Click
        Try
            ' The purge dialog is modal and disposed on close; any error from it is ignored.
            Using frm As New frmPurgeFiles
                frm.ShowDialog()
            End Using
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub btnIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIndex.Click
        Try
            ' Two confirmations (IN1 Yes, then IN3 OK) are needed before Reindexing runs on the
            ' store's Docs folder; IN4 appears only when it reports success.
            If XtraMessageBox.Show(Message("IN1"), MainModule.strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If XtraMessageBox.Show(Message("IN3"), MainModule.strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    Dim IsSuccess As Boolean
                    Dim clsind As New ClsIndexing
                    IsSuccess = clsind.Reindexing(strDocsLocation & "Docs", False)
                    If IsSuccess Then
                        XtraMessageBox.Show(Message("IN4"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Message("IN5"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Show_Error Then MsgBox(ex.ToString) 'Show_Error
        End Try
    End Sub
    Private Sub btnReindex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReindex.Click
        Try
            ' Same confirmation and reindexing flow as btnIndex_Click.
            If XtraMessageBox.Show(Message("IN1"), MainModule.strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If XtraMessageBox.Show(Message("IN3"), MainModule.strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    Dim IsSuccess As Boolean
                    Dim clsind As New ClsIndexing
                    IsSuccess = clsind.Reindexing(strDocsLocation & "Docs", False)
                    If IsSuccess Then
                        XtraMessageBox.Show(Message("IN4"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Message("IN5"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Show_Error Then MsgBox(ex.ToString) 'Show_Error
        End Try

    End Sub

    Private Sub chkOCR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOCR.CheckedChanged
        ' Records only that the OCR option was touched, not its new value.
        blnOCRChange = True
    End Sub

    Private Sub chkIndex_Disable_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIndex_Disable.CheckStateChanged


    End Sub

    Private Sub chkIndex_Disable_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles chkIndex_Disable.EditValueChanging

        Try
            ' Probes for the rights to change Windows Search before the check value changes.
            ' SaveAll writes the SystemIndex crawl scopes, which needs those rights; with nothing
            ' changed it leaves the user's scopes as they are.
            Dim objSM As New Microsoft.Search.Interop.CSearchManager
            Dim objCatalogManger As Microsoft.Search.Interop.CSearchCatalogManager
            Dim objScopeManager As Microsoft.Search.Interop.CSearchCrawlScopeManager

            objCatalogManger = objSM.GetCatalog("SystemIndex")
            objScopeManager = objCatalogManger.GetCrawlScopeManager()
            objScopeManager.SaveAll()

            blnIdxRights = True
        Catch ex As Exception
            ' Rights are judged by the exception text: on an access-denied message the change is
            ' cancelled, so the box keeps its value, and blnIdxRights is cleared; any other error
            ' is swallowed and the change goes ahead.
            If InStr(ex.ToString, "Access is denied.") Then
                blnIdxRights = False
                XtraMessageBox.Show(Message("A217"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
            End If
        End Try

    End Sub

    Private Sub chkIndex_Disable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIndex_Disable.CheckedChanged
        Try
            ' Reindex is available only while indexing is not disabled; btnIndex is not affected.
            If chkIndex_Disable.Checked = True Then
                btnReindex.Enabled = False
            Else
                btnReindex.Enabled = True
            End If
        Catch ex As Exception

            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
