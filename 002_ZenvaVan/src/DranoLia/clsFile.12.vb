' Copies vault items out of the document store into a folder on disk, and tests whether a string
' starts with a drive letter. ExportTo reads the destination from the main window's folder dialog
' and the selection from either the active grid or the explorer tree. It hands each id to
' ExportItem, which copies files and recurses into folders and cabinets. The kind of each item is
' read from the first two characters of its id.
Imports DevExpress.XtraEditors
Imports System.IO

Namespace DranoLia
Partial Public Class clsFile

    ''' <summary>
    ''' Thread body of frmExport: copies the chosen vault files and folders (the grid selection, or
    ''' the focused tree node) out of the document store into objMain.folDlg.SelectedPath, folders
    ''' with their files and subfolders under their own names.
    ''' </summary>
    Public Shared Sub ExportTo()
        Try
            ' An unset or empty path ends the export with nothing copied.
            Dim strDest As String = objMain.folDlg.SelectedPath
            If strDest Is Nothing OrElse strDest = "" Then Exit Sub
            If blnClickOnGrid Then
                For Each intRow As Integer In objMain.gvActiveView.GetSelectedRows
                    ' A link row carries its target id in LinkTo, so the linked item is exported,
                    ' not the link row. A DBNull or empty LinkTo falls back to the row's own ID.
                    If objMain.gvActiveView.GetRowCellValue(intRow, "LinkTo") IsNot DBNull.Value AndAlso CStr(objMain.gvActiveView.GetRowCellValue(intRow, "LinkTo")) <> "" Then
                        ExportItem(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "LinkTo")), strDest)
                    Else
                        ExportItem(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID")), strDest)
                    End If
                Next
            Else
                ' Tree nodes hold the item id in Tag. With no focused node this line throws, and
                ' the exception is only logged.
                ExportItem(CStr(objMain.trvExplorer.FocusedNode.Tag), strDest)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Shared Sub ExportItem(ByVal strID As String, ByVal strDest As String)
        Dim arrPath() As String
        ' Ids shorter than ten characters are skipped. A prefix other than FL, FD or DR matches no
        ' case and copies nothing.
        If strID Is Nothing OrElse strID.Length < 10 Then Exit Sub
        Select Case strID.Substring(0, 2)
            Case "FL"
                ' GetPath returns a '>'-joined string: the first part names the stored copy and
                ' the second is the item's path. A first part of "False" means no path was found.
                arrPath = GetPath(strID.Substring(0, 10), "N").Split(">")
                If arrPath(0) = "False" Then Exit Sub
                Dim strTarget As String = Path.Combine(strDest, Path.GetFileName(arrPath(1)))
                ' File.Copy with overwrite still fails on a read-only target, so the target's
                ' attributes are reset first.
                If File.Exists(strTarget) Then File.SetAttributes(strTarget, FileAttributes.Normal)
                ' The stored copy sits in strDocsPath under its stored name plus the extension of
                ' the item path, and is written out under the item's own file name.
                File.Copy(strDocsPath & "\" & arrPath(0) & Path.GetExtension(arrPath(1)), strTarget, True)
            Case "FD", "DR"
                Dim strFolderID As String = strID
                ' A cabinet id is turned into its folder id for the child query, while the path is
                ' still looked up by the original id.
                If strID.StartsWith("DR") Then strFolderID = GetFolderID(strID)
                arrPath = GetPath(strID, "N").Split(">")
                ' The last '>' part, with any trailing backslash removed, gives the folder name;
                ' for example, a part ending in "Reports\" gives "Reports".
                Dim strName As String = Path.GetFileName(arrPath(arrPath.Length - 1).TrimEnd("\"c))
                If strName = "" OrElse strName = "False" Then Exit Sub
                Dim strTarget As String = Path.Combine(strDest, strName)
                Directory.CreateDirectory(strTarget)
                ' Only children not flagged deleted are selected: the folder's files and the
                ' subfolders whose header is this folder. Each is exported recursively into the
                ' new directory, so the nesting on disk follows the vault.
                Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select fileid as ID from container where folderid = @id and FILEDELETEFLAG = 'N' union all select folderid as ID from folderstructure where folderheader = @id and FOLDERDELETEFLAG = 'N'")
                fbCmd.Parameters.Add("@id", strFolderID)
                Dim ds As New DataSet
                objDB.cmdDataset(fbCmd, ds, Nothing, "Items")
                For Each dr As DataRow In ds.Tables("Items").Rows
                    ExportItem(CStr(dr("ID")).Trim, strTarget)
                Next
        End Select
    End Sub

    '''-------------------------------------------------------------------------
    ''' <summary>
    ''' Its Used for checking whether the folder is has drive letter or not.
    ''' </summary>
    ''' <param name="strDrive">its Contains Drive Name</param>
    ''' <returns>TRUE when the given folder has drive other wise returns false</returns>
    '''-------------------------------------------------------------------------
    Public Shared Function IsDrive1(ByVal strDrive As String) As Boolean

        ' Loops over character codes 65 to 90 (A to Z) and compares each with the first character
        ' using StrComp's default binary comparison, so only an upper-case letter counts and "c:\"
        ' gives False. An empty or Nothing argument throws, is logged, and the function returns
        ' False.
        Dim booDrive As Boolean = False
        Try
            For sht As Short = 65 To 90

                If StrComp(Chr(sht).ToString(), strDrive.Substring(0, 1)) = 0 Then

                    booDrive = True
                    Exit For
                Else
                    booDrive = False
                End If

            Next
            If booDrive Then
                Return True
            ElseIf Not booDrive Then
                Return False

            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try

    End Function

End Class
End Namespace
