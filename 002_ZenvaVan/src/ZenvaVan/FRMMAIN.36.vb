' Handles the flag menu of the main form's file grid and the password prompts for protected PDF
' files. Opening the flag popup rebuilds it from the FLAGMASTER table, with one item per flag.
' Each flag item's click goes to the same handler as the customise items. That handler either
' replaces the FLAGASSIGN row of each selected grid row with the chosen flag, or opens the flag
' editor. The clear handler deletes those rows instead. Both handlers update the grid cells, the
' status caption and the information panel in place rather than reloading. The two password
' routines share one dialog and re-prompt recursively until the PDF component accepts the password
' or the user cancels.
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraLayout
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Management
Imports System.Drawing.Drawing2D
Imports System.Security
Imports System.diagnostics
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports TaskScheduler
Imports DevExpress.XtraRichEdit
Imports DevExpress.Utils
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Field"

#End Region

#Region "Flag Icon operations"

    ''' <summary>
    ''' Serves the two fixed customise items and every flag item created in popFlag_Popup. A click
    ''' counts as a flag choice when its caption differs from popCustomiseFlag's and its Tag is not
    ''' "Customize Flags". Otherwise the user needs the CUSTOMIZEFLAGS_ICONS application right to
    ''' open frmFlag.
    ''' </summary>
    Private Sub popCustomiseFlag_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCustomiseFlag.ItemClick, popCustomizeFlag.ItemClick
        Try
            Dim b As Array
            Dim blnApply As Boolean
            blnApply = True
            If e.Item.Caption <> popCustomiseFlag.Caption.ToString And e.Item.Tag <> "Customize Flags" Then
                ' Selected rows are handled one by one. Rows the user may flag are written even
                ' when others are refused, and the refusal message comes only after the loop.
                b = MainModule.objMain.gvActiveView.GetSelectedRows
                Dim intcounter As Short
                For intcounter = 0 To b.Length - 1
                    ' Rows with an empty ID are skipped silently and do not count as refused.
                    If gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString() <> "" Then
                        ' Flagging needs the CREATEVERSION right on the item, judged from its SEID
                        ' and OWNERID columns.
                        If MainModule.FileFolderRight(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), "SEID"), MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), "OWNERID"), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) = True Then


                            Dim dtFlag As DataTable
                            ' Menu captions hold "&&" for each "&" in a flag name (see
                            ' popFlag_Popup), so the escaping is undone before matching FLGNAME.
                            ' For example, the caption "R&&D" looks up "R&D".
                            dtFlag = objDB.cmdDataTable("select FLAGID,FLAGIMAGEID from FLAGMASTER where FLGNAME ='" & Replace(Replace(e.Item.Caption, "'", "''"), "&&", "&") & "'")
                            Dim intCount As Integer
                            Dim intFlagIcon As Integer
                            Dim StrFlagID, StrSQL As String
                            ' If several flags share the name, the last row returned wins.
                            For intCount = 0 To dtFlag.Rows.Count - 1
                                StrFlagID = dtFlag.Rows(intCount)("FLAGID")
                                intFlagIcon = dtFlag.Rows(intCount)("FLAGIMAGEID")
                            Next
                            dtFlag.Dispose()
                            ' When no flag matches the name, this row is left untouched and is not
                            ' counted as refused.
                            If StrFlagID Is Nothing Then Continue For
                            ' The first two characters of ID pick the target. "DR" rows are keyed
                            ' in FLAGASSIGN by their Path as FOLDERID, "FD" rows by their ID as
                            ' FOLDERID, and every other row by its ID as FILEID.
                            If MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "DR" Then
                                ' Deleting before inserting keeps at most one flag per folder, so
                                ' picking a flag replaces the old one.
                                objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("Path")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                                StrSQL = "Insert into FLAGASSIGN (FLAGID,FOLDERID) values('" + Replace(StrFlagID.ToString(), "'", "''") + "','" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("Path")).ToString, "'", "''") & "')"
                                objDB.cmdExecuteNonQuery(StrSQL, Nothing, Nothing, Nothing, Nothing)
                            ElseIf MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                                objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                                StrSQL = "Insert into FLAGASSIGN (FLAGID,FOLDERID) values('" + Replace(StrFlagID.ToString(), "'", "''") + "','" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString, "'", "''") & "')"
                                objDB.cmdExecuteNonQuery(StrSQL, Nothing, Nothing, Nothing, Nothing)
                            Else
                                objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                                StrSQL = "Insert into FLAGASSIGN (FLAGID,FILEID) values('" + Replace(StrFlagID.ToString(), "'", "''") + "','" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString, "'", "''") & "')"
                                objDB.cmdExecuteNonQuery(StrSQL, Nothing, Nothing, Nothing, Nothing)
                                ' A file with a LinkTo value gives the same flag to the linked
                                ' file, again replacing that file's previous flag.
                                If MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("LinkTo")).ToString <> "" Then

                                    objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("LinkTo")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                                    StrSQL = "Insert into FLAGASSIGN (FLAGID,FILEID) values('" + Replace(StrFlagID.ToString(), "'", "''") + "','" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("LinkTo")).ToString, "'", "''") & "')"
                                    objDB.cmdExecuteNonQuery(StrSQL, Nothing, Nothing, Nothing, Nothing)
                                End If
                            End If

                            ' The grid cells are set directly so the icon shows without a reload.
                            ' FLAGNAME stores the unescaped name.
                            MainModule.objMain.gvActiveView.SetRowCellValue(b(intcounter), "FLAGICON", intFlagIcon)
                            MainModule.objMain.gvActiveView.SetRowCellValue(b(intcounter), "FLAGNAME", Replace(e.Item.Caption, "&&", "&"))
                            MainModule.objMain.BarStaticblnk.Caption = "Flag: " + e.Item.Caption
                            MainModule.objMain.gvActiveView.Invalidate()
                            ' When the information panel is visible, the cached "General" table is
                            ' dropped from dsInfo before TabInformation is called again for the
                            ' selected tab page, so the panel reflects the new flag.
                            If Not MainModule.objMain.PnlBottom Is Nothing AndAlso MainModule.objMain.PnlBottom.Visible = True Then
                                If MainModule.objMain.dsInfo.Tables.Contains("General") = True Then
                                    MainModule.objMain.dsInfo.Tables.Remove("General")
                                End If
                                TabInformation(MainModule.objMain.TabInfo.SelectedTabPage.Name, "")
                            End If
                        Else
                            blnApply = False
                        End If
                    End If
                Next intcounter
                If blnApply = False Then
                    ' A single selected row gets message A49 when refused. A selection of several
                    ' rows gets A135, even if only one of them was refused.
                    If b.Length = 1 Then
                        XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        XtraMessageBox.Show(MainModule.Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Exit Sub
                End If
            ElseIf Applicationright(MainModule.APPRIGHT.CUSTOMIZEFLAGS_ICONS) = True Then
                Dim frm As New frmFlag
                frm.ShowDialog()
                frm.Dispose()
                ' After the editor closes, the view is refreshed through mnuRefresh_ItemClick so
                ' that changed flags appear.
                mnuRefresh_ItemClick(Nothing, Nothing)
            Else
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Failures are logged, and the exception text is shown only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The menu is rebuilt on every opening so that it matches FLAGMASTER, sorted by name without
    ''' regard to case.
    ''' </summary>
    Private Sub popFlag_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles popFlag.Popup
        Try

            ' Clearing first and then re-adding the clear and customise items keeps them at link
            ' positions 0 and 1, ahead of the flags.
            popFlag.ItemLinks.Clear()
            popFlag.AddItem(popupClearFlag)
            popFlag.AddItem(popCustomiseFlag)
            Dim dtFlags As DataTable
            dtFlags = objDB.cmdDataTable("Select FlgName,FLAGIMAGEID from flagMaster order by upper(FLGNAME)")
            Dim intCount As Integer = 1, intLoop As Integer = imgMenu.Images.Count

            For intCount = 0 To dtFlags.Rows.Count - 1

                ' Flag images are appended to imgMenu, so the items' ImageIndex values start at
                ' the image count from before this loop. With 10 images already present, the first
                ' flag uses 10 and the second uses 11.
                imgMenu.Images.Add(CType(ImgFlag.Images.Item(dtFlags.Rows(intCount)("FLAGIMAGEID")), Image))
                popFlagAssign = New BarButtonItem
                ' Doubling "&" stops the menu from reading it as an access-key marker. The click
                ' handler reverses this before its lookup.
                popFlagAssign.Caption = Replace(dtFlags.Rows(intCount)("FlgName"), "&", "&&")
                ' Item Ids run from 203 upward in sort order.
                popFlagAssign.Id = 203 + intCount
                popFlagAssign.Name = dtFlags.Rows(intCount)("FlgName")
                popFlag.AddItem(popFlagAssign)
                popFlag.Tag = dtFlags.Rows(intCount)("FlgName")
                popFlagAssign.ImageIndex = intLoop
                intLoop = intLoop + 1
                ' The first flag item sits at link index 2, so a group separator is drawn between
                ' it and the two fixed items.
                If intCount = 0 Then
                    CType(popFlag, BarCustomContainerItem).ItemLinks(2).BeginGroup = True
                End If
                ' Every flag item shares the customise handler, which tells them apart by caption.
                AddHandler popFlagAssign.ItemClick, AddressOf popCustomiseFlag_ItemClick
            Next
            dtFlags.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Removes flags from the selected rows, with the same per-row CREATEVERSION check and refusal
    ''' messages as assigning. Here the right is checked before the empty-ID test, so a row with an
    ''' empty ID can still count as refused.
    ''' </summary>
    Private Sub popupClearFlag_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupClearFlag.ItemClick
        Try
            Dim b As Array
            Dim blnApply As Boolean
            blnApply = True
            b = MainModule.objMain.gvActiveView.GetSelectedRows
            Dim intcounter As Short
            For intcounter = 0 To b.Length - 1
                If FileFolderRight(gvActiveView.GetRowCellValue(b(intcounter), "SEID"), MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), "OWNERID"), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) = True Then
                    If MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString() <> "" Then
                        ' "FD" rows are keyed by ID and "DR" rows by Path, matching how flags are
                        ' assigned.
                        If MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                            objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        Else
                            If MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "DR" Then
                                objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("Path")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            Else
                                ' Only "FL" rows delete by FILEID, together with their LinkTo
                                ' file. Rows with any other prefix lose no database row, but their
                                ' grid cells are still cleared below.
                                If MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FL" Then
                                    objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("ID")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                    If MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("LinkTo")).ToString <> "" Then
                                        objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & Replace(MainModule.objMain.gvActiveView.GetRowCellValue(b(intcounter), MainModule.objMain.gvActiveView.Columns("LinkTo")).ToString(), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                                    End If

                                End If
                            End If
                        End If

                        ' The grid cells are reset to -1 and DBNull directly, so the icon
                        ' disappears without a reload.
                        MainModule.objMain.gvActiveView.SetRowCellValue(b(intcounter), "FLAGICON", -1)
                        MainModule.objMain.gvActiveView.SetRowCellValue(b(intcounter), "FLAGNAME", System.DBNull.Value)
                        MainModule.objMain.BarStaticblnk.Caption = ""
                        MainModule.objMain.gvActiveView.Invalidate()
                        If Not MainModule.objMain.PnlBottom Is Nothing AndAlso MainModule.objMain.PnlBottom.Visible = True Then
                            If MainModule.objMain.dsInfo.Tables.Contains("General") = True Then
                                MainModule.objMain.dsInfo.Tables.Remove("General")
                            End If
                            TabInformation(MainModule.objMain.TabInfo.SelectedTabPage.Name, "")
                        End If
                    End If
                Else
                    blnApply = False
                End If
            Next intcounter
            If blnApply = False Then
                If b.Length = 1 Then
                    XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    XtraMessageBox.Show(MainModule.Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Exit Sub

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Asks for the password of the PDF at strfladrs_pdf and loads the file into AxVSPDFEditmain. A
    ''' nonzero Load result shows A211 and asks again through a recursive call, until a load returns
    ''' zero or the user cancels, which sets blnpswd_notGiven. The text box is not cleared here, so
    ''' a retry starts with the previous entry.
    ''' </summary>
    Private Sub open_pswdDFile()

        If Me.Width > 2 AndAlso Me.Height > 2 Then
            ' The dialog is centred horizontally, with its bottom 2 pixels above the form's
            ' vertical middle. For an 800 by 600 form and a 300 by 150 dialog, it lands at (250,
            ' 148). The size check skips this while the form is collapsed to almost nothing.
            objfrmpswd.Location = New Point(CInt(Me.Width / 2 - objfrmpswd.Width / 2), CInt(Me.Height / 2 - objfrmpswd.Height - 2))
        End If


        If objfrmpswd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            If AxVSPDFEditmain.Load(strfladrs_pdf, objfrmpswd.Textbox1.Text.Trim) <> 0 Then
                XtraMessageBox.Show(MainModule.Message("A211"), strDVTitleClient, MessageBoxButtons.OK)

                open_pswdDFile()
            End If
        Else
            blnpswd_notGiven = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Gives the same prompt for a file to be merged, but only checks the password with
    ''' IsPasswordOK and does not load the file. The outcome goes to strmergepswd: the trimmed
    ''' password on success, or "#1" on cancel. The function's own return value is never set.
    ''' </summary>
    Private Function open_pswdDFile_merge(ByVal strflnm As String) As String
        Try


            If Me.Width > 2 AndAlso Me.Height > 2 Then
                objfrmpswd.Location = New Point(CInt(Me.Width / 2 - objfrmpswd.Width / 2), CInt(Me.Height / 2 - objfrmpswd.Height - 2))
            End If
            ' Clearing the box means each prompt, including retries, starts empty.
            objfrmpswd.Textbox1.Text = ""
            If objfrmpswd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                If AxVSPDFEditmain.IsPasswordOK(strflnm, objfrmpswd.Textbox1.Text.Trim) = False Then
                    XtraMessageBox.Show(MainModule.Message("A211"), strDVTitleClient, MessageBoxButtons.OK)
                    ' Each wrong password adds a recursion level, and the innermost call sets
                    ' strmergepswd before this one exits.
                    open_pswdDFile_merge(strflnm)
                    Exit Function
                Else
                    strmergepswd = objfrmpswd.Textbox1.Text.Trim
                End If
            Else
                strmergepswd = "#1"
                Exit Function
            End If
        Catch ex As Exception
            ' Unlike the flag handlers, this routine shows errors directly and does not write them
            ' to the log.
            MessageBox.Show(ex.ToString())
        End Try
    End Function

End Class
End Namespace
