' Fills and manages the properties dialog for a cabinet, folder or file, chosen by the two-letter
' prefix of strFileFolderID ("DR", "FD" or "FL"). FillGeneralInfo loads the general tab from the
' row in drObj and from database lookups, calling FolderSize for containers and CheckLinkFile for
' files. DisplaySize instead totals size and counts over every row selected in the main grid.
' CmdApply_Click validates the new name, then runs the per-tab update routines inside one
' transaction in a fixed order, so that a failure in an earlier step skips the later ones. Every
' database reader here is closed before the shared objDB.fbCmd is disposed.
Imports System.IO
Imports System.ComponentModel
Imports FirebirdSql.Data.FirebirdClient
Imports System.ServiceProcess
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Configuration.Install
Imports System.Management

Imports Microsoft.Win32
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Imports DranoLia.clsMSOfficeFiles
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DranoLia.clsDataType
Imports TaskScheduler
Imports DevelopDotNet

Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Asks the FOLDERSIZE stored procedure for the totals of the current container and writes them
    ''' to lblbyte and lblFileFol. Column 0 of the result is read as the byte size, column 1 as the
    ''' folder count and column 2 as the file count.
    ''' </summary>
    Private Sub FolderSize()
        Try
            Dim objSize As New ArrayList

            ' The four parameter names pair by position with the four values below: the trimmed
            ' ID, a 0.0 size seed and 1 for each count.
            objSize.Add("FLID")
            objSize.Add("SIZE4")
            objSize.Add("FDNT")
            objSize.Add("FLNT")

            Dim objSizeValue As New ArrayList
            objSizeValue.Add(strFileFolderID.Trim)
            objSizeValue.Add(0.0)
            objSizeValue.Add(1)
            objSizeValue.Add(1)

            Dim fbreaderSize As FbDataReader = objDB.storeProcedureReader("FOLDERSIZE", objSize, objSizeValue)
            While fbreaderSize.Read
                ' A size that reads as the text "0.00" is shown literally as "0 bytes" and is not
                ' passed to ConvertSize.
                If fbreaderSize(0) = "0.00" Then
                    lblbyte.Text = "0 bytes"
                    ' The counts are shown as returned less 1 for files and less 2 for folders.
                    ' For example, a result of 5 files and 4 folders displays as "4 Files, 2
                    ' Folders".
                    lblFileFol.Text = (fbreaderSize(2) - 1).ToString & " Files, " & (fbreaderSize(1) - 2).ToString & " Folders"
                Else
                    lblbyte.Text = ConvertSize(fbreaderSize(0)).ToString & "  (" & fbreaderSize(0).ToString & "  bytes)"
                    lblFileFol.Text = (fbreaderSize(2) - 1).ToString & " Files, " & (fbreaderSize(1) - 2).ToString & " Folders"
                End If
            End While

            ' The reader is closed before the shared command is disposed, the same order used
            ' after every reader in this file.
            fbreaderSize.Close()
            objDB.fbCmd.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Fills the general tab. The prefix picks the branch: "DR" and "FD" get container totals and
    ''' icon setup, and "FL" gets file metadata from CONTAINER. The common code after the Select
    ''' then sets the location, name, description, dates and check-out user from drObj.
    ''' </summary>
    Private Sub FillGeneralInfo()
        Try
            ' Each branch assigns split, and the line after the Select reads split(1), so that
            ' line relies on one of the branches having run.
            Dim split() As String
            Select Case strFileFolderID.Substring(0, 2)
                Case "DR", "FD"
                    FolderSize()
                    ' Single quotes are doubled so that an ID containing a quote stays inside the
                    ' SQL string literal.
                    strOwner = objDB.cmdExecuteScalar("select ownerid from folderstructure where folderid= '" & strFileFolderID.Replace("'", "''") & "'", False)
                    If drObj.Item("ID").ToString.Substring(0, 2) = "DR" Then
                        ' GetPath returns segments joined by ">". Only element 1 is kept, so for a
                        ' path "A>B>C" the label gets "B".
                        split = GetPath(strFileFolderID, "N").Split(">"c)
                        lblChOut.Text = "Change Icon:"
                        imgIcon.Visible = True
                        lblCkOut.Visible = False
                        lblLoc.Text = split(1)
                        lblFile.Text = "Cabinet"

                        ' The current icon index comes from the focused grid row's "Icon" cell
                        ' when the dialog was opened from the grid, and otherwise from the tree
                        ' node's StateImageIndex. Either value seeds fillImageCombo.
                        If blnClickOnGrid Then

                            Dim intGroup As Integer = CInt(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Icon"))
                            fillImageCombo(intGroup)
                        Else
                            Dim intGroup As Integer = objMain.trvExplorer.FocusedNode.StateImageIndex
                            fillImageCombo(intGroup)
                        End If
                    ElseIf drObj.Item("ID").ToString.Substring(0, 2) = "FD" Then
                        ' A checked-out folder cannot be renamed, so the name box is made
                        ' read-only.
                        If IsCheckOut(drObj.Item("ID")) Then
                            txtName.Properties.ReadOnly = True

                        End If
                        split = GetPath(drObj.Item("ID"), "N").Split(">"c)
                        lblLoc.Text = split(1)
                        pictFolfil.Image = imgDIcon.Images.Item(0)
                    End If
                Case "FL"

                    ' Reads the file's row from CONTAINER. The modified and accessed labels set in
                    ' this loop are overwritten further down with the values from drObj.
                    Dim frebdr As FbDataReader = objDB.cmdExecuteReader("Select FILECREATEDDATE,FILEMODIFIEDDATE,FILEACCESSEDDATE,FILESIZE,OWNERID," & _
                                                                        "CHECKOUTFLG,VERSIONNOTE,VERSIONOWNER FROM CONTAINER  WHERE (FILEID ='" & strFileFolderID.Trim.Replace("'", "''") & "')")
                    While frebdr.Read
                        lblmod.Text = frebdr("FILEMODIFIEDDATE")
                        lblacd.Text = frebdr("FILEACCESSEDDATE")

                        lblbyte.Text = ConvertSize(frebdr("FILESIZE")).ToString & "  (" & frebdr("FILESIZE").ToString & "  bytes)"
                        strOwner = frebdr("OWNERID")
                        ' A file whose check-out flag is "1" cannot be renamed, so its name box is
                        ' locked.
                        If frebdr("CHECKOUTFLG") = "1" Then
                            txtName.Properties.ReadOnly = True
                        End If
                        ' A null version note is shown as an empty box instead of being assigned
                        ' straight to Text.
                        If IsDBNull(frebdr.Item("VERSIONNOTE")) Then
                            txtVer.Text = ""
                        Else
                            txtVer.Text = frebdr("VERSIONNOTE")
                        End If

                        strVersionOwner = frebdr("VERSIONOWNER")

                    End While
                    frebdr.Close()
                    objDB.fbCmd.Dispose()
                    split = GetPath(drObj.Item("ID"), "N").Split(">"c)
                    lblLoc.Text = split(1)
                    Dim objIcon As New clsGetIcon

                    ' InStr returns the position of the first dot, and any non-zero position
                    ' counts as True. The extension is then taken from the last dot, so "a.b.docx"
                    ' looks up ".docx". Names without a dot use a fixed lookup key instead.
                    If InStr(drObj.Item("Name"), ".") Then
                        imgDIcon.Images.Add(objIcon.GetDefaultIcon(drObj.Item("Name").Substring(drObj.Item("Name").LastIndexOf(".")), 0, False).ToBitmap)
                    Else
                        imgDIcon.Images.Add(objIcon.GetDefaultIcon("Dirgh", 0, False).ToBitmap)
                    End If
                    ' Index 2 assumes that imgDIcon held two images before the Add above, so the
                    ' icon just added is the third image.
                    pictFolfil.Image = imgDIcon.Images.Item(2)
                    CheckLinkFile()

            End Select

            ' Rebuilds the location label from the same path segment, with a fixed root prefix in
            ' front.
            lblLoc.Text = "Docsvault\" & split(1)
            txtName.Text = drObj.Item("Name")
            ' The loaded name is kept in strOldObjectName so that later code can compare the
            ' edited name against it.
            strOldObjectName = drObj.Item("Name")
            strFileName = txtName.Text.Trim
            If drObj.Item("ID").substring(0, 2) = "FL" Then
                ' Link files (.LNK) hide tabs 1 to 3 and reuse the version box as a read-only
                ' "Target:" field that holds the linked item's path. Tag "1" marks this mode, and
                ' CmdApply_Click checks it to skip ShowProfile.
                If Path.GetExtension(drObj("Name")).ToUpper = ".LNK" Then
                    tabctrlNew.TabPages(1).PageVisible = False
                    tabctrlNew.TabPages(2).PageVisible = False
                    tabctrlNew.TabPages(3).PageVisible = False
                    lblVersion.Text = "Target:"
                    lblVersion.Tag = "1"
                    txtVer.Properties.ReadOnly = True
                    split = GetPath(drObj.Item("LinkTo"), "N").Split(">"c)
                    txtVer.Text = "Docsvault\" & split(1)
                End If
            End If
            If Not IsDBNull(drObj.Item("Description")) Then
                txtDescr.Text = drObj.Item("Description")
            Else
                txtDescr.Text = ""
            End If

            lblCrt.Text = drObj.Item("Created Date")
            lblmod.Text = drObj.Item("Modified Date")
            lblmod.Visible = True
            lblacd.Text = drObj.Item("Accessed Date")
            lblacd.Visible = True
            ' A null "Check Out" value leaves the label blank. Otherwise the stored user ID is
            ' resolved to a user name through USERMASTER.
            If IsDBNull(drObj.Item("Check Out")) Then
                lblCkOut.Text = ""
            Else
                Dim frdr As FbDataReader = objDB.cmdExecuteReader("Select USERID,USERNAME FROM USERMASTER WHERE (USERID ='" & drObj.Item("Check Out").ToString.Replace("'", "''") & "')")
                While frdr.Read
                    lblCkOut.Text = frdr("USERNAME")
                End While
                frdr.Close()
                objDB.fbCmd.Dispose()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Shows the hkLinkTo link only when at least one CONTAINER row has this item's ID in its
    ''' LinkTo column.
    ''' </summary>
    Private Sub CheckLinkFile()
        Try
            If objDB.cmdExecuteScalar("Select count(LinkTo) FROM CONTAINER  WHERE (LinkTo ='" & strFileFolderID.Trim.Replace("'", "''") & "')", False) > 0 Then
                hkLinkTo.Visible = True
            Else
                hkLinkTo.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Totals the size, file count and folder count across all rows selected in the main grid.
    ''' Files add their FILESIZE and count as one each, while cabinets and folders add the results
    ''' of FOLDERSIZE.
    ''' </summary>
    Private Sub DisplaySize()
        Try
            Dim tmpSize As Double
            Dim filecnt As Integer
            Dim folcnt As Integer
            Dim rowsSel() As Integer = objMain.gvActiveView.GetSelectedRows
            For x As Integer = 0 To objMain.gvActiveView.SelectedRowsCount - 1
                ' DoEvents lets the UI repaint between rows, since each row can take its own
                ' database round trip.
                Application.DoEvents()
                If IsDBNull(objMain.gvActiveView.GetRowCellValue(rowsSel(x), "Path")) = False Then
                    Dim strFLID As String = objMain.gvActiveView.GetRowCellValue(rowsSel(x), "Path")
                    ' Paths longer than 10 characters are cut to the segment after the last "\",
                    ' so "FD01\FD02\FL0000123" yields "FL0000123". Shorter paths are used whole as
                    ' the ID.
                    If strFLID.Length > 10 Then
                        strFLID = strFLID.Substring(strFLID.LastIndexOf("\") + 1)
                        If strFLID.StartsWith("FL") Then
                            Dim longFileSize As Long = objDB.cmdExecuteScalar("Select FILESIZE FROM CONTAINER WHERE FILEID ='" & strFLID.Trim.Replace("'", "''") & "' ", False)
                            tmpSize += CDbl(longFileSize)
                            filecnt = filecnt + 1
                        Else
                            Dim objSize As New ArrayList

                            objSize.Add("FLID")
                            objSize.Add("SIZE4")
                            objSize.Add("FDNT")
                            objSize.Add("FLNT")

                            Dim objSizeValue As New ArrayList
                            objSizeValue.Add(strFLID.Trim)
                            objSizeValue.Add(0.0)
                            objSizeValue.Add(1)
                            objSizeValue.Add(1)

                            Dim fbSize As FbDataReader = objDB.storeProcedureReader("FOLDERSIZE", objSize, objSizeValue)
                            While fbSize.Read
                                tmpSize = CDbl(tmpSize) + fbSize(0)
                                ' Each container adds its file count less 1 and its folder count
                                ' less 1. For example, a result of 2048 bytes, 3 folders and 4
                                ' files adds 2048 bytes, 3 files and 2 folders.
                                filecnt = filecnt + fbSize(2) - 1
                                folcnt = folcnt + fbSize(1) - 2 + 1


                            End While

                            fbSize.Close()
                            objDB.fbCmd.Dispose()
                        End If
                    Else
                        If strFLID.StartsWith("FL") Then
                            Dim longFileSize As Long = objDB.cmdExecuteScalar("Select FILESIZE FROM CONTAINER WHERE FILEID ='" & strFLID.Trim.Replace("'", "''") & "' ", False)
                            tmpSize += CDbl(longFileSize)
                            filecnt = filecnt + 1
                        Else
                            If strFLID.StartsWith("DR") Then
                                ' For a cabinet, the folder ID stored in Drawer is looked up
                                ' first, and that folder is what gets sized.
                                Dim strFDID As String = objDB.cmdExecuteScalar("Select FOLDERID from Drawer where DRAWERID= '" & strFLID.Replace("'", "''") & "' ", False)
                                Dim objSize As New ArrayList

                                objSize.Add("FLID")
                                objSize.Add("SIZE4")
                                objSize.Add("FDNT")
                                objSize.Add("FLNT")

                                Dim objSizeValue As New ArrayList
                                objSizeValue.Add(strFDID)
                                objSizeValue.Add(0.0)
                                objSizeValue.Add(1)
                                objSizeValue.Add(1)

                                Dim fbSize As FbDataReader = objDB.storeProcedureReader("FOLDERSIZE", objSize, objSizeValue)
                                While fbSize.Read
                                    tmpSize = CDbl(tmpSize) + fbSize(0)
                                    filecnt = filecnt + fbSize(2) - 1
                                    folcnt = folcnt + fbSize(1) - 2 + 1

                                End While

                                fbSize.Close()
                                objDB.fbCmd.Dispose()
                            Else
                                Dim objSize As New ArrayList

                                objSize.Add("FLID")
                                objSize.Add("SIZE4")
                                objSize.Add("FDNT")
                                objSize.Add("FLNT")

                                Dim objSizeValue As New ArrayList
                                objSizeValue.Add(strFLID.Trim)
                                objSizeValue.Add(0.0)
                                objSizeValue.Add(1)
                                objSizeValue.Add(1)

                                Dim fbSize As FbDataReader = objDB.storeProcedureReader("FOLDERSIZE", objSize, objSizeValue)
                                While fbSize.Read
                                    tmpSize = CDbl(tmpSize) + fbSize(0)
                                    filecnt = filecnt + fbSize(2) - 1
                                    folcnt = folcnt + fbSize(1) - 2 + 1

                                End While

                                fbSize.Close()
                                objDB.fbCmd.Dispose()
                            End If
                        End If
                    End If
                End If
            Next

            ' The total is converted with CLng before it is formatted by ConvertSize, while the
            ' raw Double is shown in brackets.
            lblbyte.Text = ConvertSize(CLng(tmpSize)).ToString & "  (" & tmpSize.ToString & "  bytes)"

            lblFileFol.Text = filecnt & " Files, " & folcnt & " Folders"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Closes the dialog without applying anything and then disposes dsUser.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()

            dsUser.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Tab 0 sets blnOwnerChange. Tab 1 configures the profile grid: folders may edit columns 0 and
    ''' 4 and use the subfolder checkbox, while files may edit column 1 and choose a profile from
    ''' cmbProfile. Tabs 2 to 4 do nothing here.
    ''' </summary>
    Private Sub tabbctrlNew_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlNew.SelectedPageChanged
        Try
            Select Case tabctrlNew.SelectedTabPageIndex
                Case 0
                    blnOwnerChange = True
                Case 1
                    If strFileFolderID.StartsWith("FD") Then
                        gvProfile.Columns.Item(0).OptionsColumn.AllowEdit = True
                        gvProfile.Columns.Item(1).OptionsColumn.AllowEdit = False
                        gvProfile.Columns.Item(2).OptionsColumn.AllowEdit = False
                        gvProfile.Columns.Item(3).OptionsColumn.AllowEdit = False
                        gvProfile.Columns.Item(4).OptionsColumn.AllowEdit = True
                        chkProfileSub.Enabled = True
                        cmbProfile.Enabled = False
                    ElseIf strFileFolderID.StartsWith("FL") Then
                        gvProfile.Columns.Item(0).OptionsColumn.AllowEdit = False
                        gvProfile.Columns.Item(1).OptionsColumn.AllowEdit = True
                        gvProfile.Columns.Item(2).OptionsColumn.AllowEdit = False
                        gvProfile.Columns.Item(3).OptionsColumn.AllowEdit = False
                        gvProfile.Columns.Item(4).OptionsColumn.AllowEdit = False
                        chkProfileSub.Enabled = False
                        cmbProfile.Enabled = True
                    End If
                    ' Moving focus to an invalid handle first makes the assignment of 0 a real
                    ' focus change, so handlers bound to focus changes run again even when row 0
                    ' was already focused.
                    gvProfile.FocusedRowHandle = -99999
                    gvProfile.FocusedRowHandle = 0
                Case 2

                Case 3

                Case 4
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Apply all changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdApply.Click
        ' blnTemp records whether this method opened the transaction. Only in that case does it
        ' commit or roll back, which leaves a transaction opened by a caller to that caller.
        Dim blnTemp As Boolean
        Try

            ' Checks the full path that would result, meaning the location up to its last "\" plus
            ' the new name. For example, "Root\Sub\Old" renamed to "New" is measured as
            ' "Root\Sub\New" against the 250-character limit.
            If (lblLoc.Text.Substring(0, lblLoc.Text.LastIndexOf("\")) & "\" & txtName.Text).Length > 250 Then
                XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The item may have been removed since the dialog opened. A missing cabinet and a
            ' missing folder or file get different messages.
            If Not IsFileFolderExist(strFileFolderID) Then
                If drwr = "DR" Then
                    XtraMessageBox.Show(Message("A168"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    XtraMessageBox.Show(Message("A105"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If


            ' On the validation exits below, blnClose is left True. It is reset to False only
            ' after a full successful pass at the end.
            If Checkstring(txtName.Text.Trim, "\/:*?<>|""") = True Then
                XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                blnClose = True
                Exit Sub
            ElseIf (txtName.Text.Trim = "") Or (txtName.Text.Trim.StartsWith(".")) Then
                XtraMessageBox.Show(Message("A98"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Text = drObj.Item("Name")
                blnClose = True
                Exit Sub
            End If
            ' An overlong name is cut to 150 characters after the message, and processing
            ' continues with the cut name.
            If txtName.Text.Trim.Length > 150 Then
                XtraMessageBox.Show(Message("A86"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Text = txtName.Text.ToString.Substring(0, 150)
            End If
            ' Trailing dots are stripped, so "Report.." becomes "Report".
            If txtName.Text.Trim.EndsWith(".") Then
                txtName.Text = Trim(txtName.Text.TrimEnd("."c))
            End If
            If objDB.blnTran = False Then
                objDB.BeginTran()
                blnTemp = True

            End If
            Dim blnUpdate As Boolean = True
            ' The update routines run in a fixed order, general then profile then audit trail then
            ' column chooser. Each runs only if its flag is set and every earlier step returned
            ' True.
            If blnGeneral Or blnProfile Or blnSecurity Or blnAudittrail Or blnColoumnChoser Then
                If blnGeneral Then
                    blnUpdate = UpdateGeneral()
                    ' When this method owns the transaction, a failed general update rolls back
                    ' and stops. Otherwise blnUpdate stays False, which skips the later steps.
                    If Not blnUpdate Then
                        If blnTemp Then
                            objDB.RollbackTran()
                            blnClose = True
                            Exit Sub
                        End If
                    End If
                End If
                If blnProfile And blnUpdate Then
                    blnUpdate = UpdateProfile()
                End If

                If blnAudittrail And blnUpdate Then
                    blnUpdate = UpdateAudittrail()
                End If
                If blnColoumnChoser And blnUpdate Then
                    ' The result of the column chooser update is not checked, so it does not
                    ' affect the commit.
                    UpdateColoumnChoser()
                End If
            End If
            If blnTemp Then
                ' blnRollback is not set in this method, so the choice between commit and rollback
                ' depends on its value from elsewhere in the class.
                If blnRollback Then
                    objDB.RollbackTran()
                Else
                    objDB.CommitTran()
                End If
            End If
            ' After the save, the profile view is refreshed for files that are not in link mode,
            ' unless the dialog came from the viewer.
            If strFileFolderID.Substring(0, 2) = "FL" Then
                If lblVersion.Tag <> "1" Then
                    If blnfrmViewer = False Then
                        ShowProfile(strFileFolderID, drObj.Item("Path"), True)
                    End If
                End If
            End If
            ' From the viewer, the profile is refreshed only when the grid's focused row is still
            ' this item.
            If blnfrmViewer Then
                If objMain.gvActiveView.GetFocusedRowCellValue(objMain.gvActiveView.Columns.Item("ID")).ToString = strFileFolderID Then
                    ShowProfile(strFileFolderID, drObj.Item("Path"), True)
                End If
            End If
            ' Disabling Apply marks the current edits as saved.
            CmdApply.Enabled = False
            blnClose = False
        Catch ex As Exception
            ' Only a transaction opened by this method is rolled back. The Finally block restores
            ' the cursor on every path, including the early exits.
            If blnTemp Then
                objDB.RollbackTran()
            End If
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        Finally
            DefaultCursorProf()
        End Try
    End Sub

End Class
End Namespace
