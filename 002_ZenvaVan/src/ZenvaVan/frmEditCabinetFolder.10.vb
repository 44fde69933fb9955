' Manages two parts of a folder or file edit form: a security grid of users and groups with their
' rights, and a grid of sections with a lookup for picking a parent section. CreateTableSecurity
' builds dsFileright and dtRight, and it must run before FillGridRight. FillGridRight loads the
' rights for SecurityTid into dtRight, and the grid binds to dsFileright.Tables(0), which is that
' same table. The add, edit and remove handlers change only the in-memory dtRight, then enable
' CmdApply and set blnSecurity to mark security as changed. CreateSectionTable loads the sections
' of strFileFolderID into dsSection and then calls FillSectionAssign, which builds the
' parent-section lookup. Errors are passed to WriteLog and are shown in a message box only when
' show_error is True.
Imports System
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Data.OleDb.OleDbCommand
Imports System.Data.OleDb.OleDbConnection
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports DotNet
Imports dotNet.DotnetMapi
Imports TaskScheduler
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports GdPicture
Imports DevExpress.XtraTreeList.Nodes

Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Layout
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraLayout
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Widens the control to fit its text only while it is narrower than 240 pixels, adding a 30
    ''' pixel margin. For example, text measured at 150 wide gives a width of 180. Once the width
    ''' reaches 240 the control is no longer resized, even if the text later gets shorter.
    ''' </summary>
    Private Sub pbxDeleteAT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxDeleteAT.EditValueChanged
        Try
            If Not pbxDeleteAT.Width >= 240 Then
                Using g As Graphics = pbxDeleteAT.CreateGraphics()
                    Dim textSize As System.Drawing.Size = g.MeasureString(pbxDeleteAT.Text, pbxDeleteAT.Font).ToSize()
                    pbxDeleteAT.Size = New Size(textSize.Width + 30, textSize.Height)
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changing the subsetting-security checkbox counts as a security change, just like editing a
    ''' rights row.
    ''' </summary>
    Private Sub chkSecSub_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubsettingSecurity.CheckedChanged
        CmdApply.Enabled = True
        blnSecurity = True
    End Sub

    ''' <summary>
    ''' A double-click on a data cell or on the row indicator opens the current row through cmdEdit.
    ''' Right-button double-clicks and clicks on headers or empty space do nothing. The hit-test
    ''' kind is compared by its enum name as a string.
    ''' </summary>
    Private Sub gdRight_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gdRight.DoubleClick
        Dim hitInfo As New GridHitInfo
        Try
            ' The DirectCast throws if the event args are not mouse args; the handler below
            ' catches this and logs it.
            If DXMouseEventArgs.GetMouseArgs(DirectCast(e, MouseEventArgs)).Button = MouseButtons.Right Then
                Exit Sub
            Else
                hitInfo = gvRight.CalcHitInfo(New System.Drawing.Point(DXMouseEventArgs.GetMouseArgs(DirectCast(e, MouseEventArgs)).X, DXMouseEventArgs.GetMouseArgs(DirectCast(e, MouseEventArgs)).Y))
                If hitInfo.HitTest.ToString = "RowCell" OrElse hitInfo.HitTest.ToString = "RowIndicator" Then
                    cmdEdit.PerformClick()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A left click on the colUser header toggles the sort on User between ascending and
    ''' descending. The Static dn keeps the direction between clicks, so the first click sorts
    ''' ascending and the next sorts descending.
    ''' </summary>
    Private Sub gdRight_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRight.MouseUp
        Try
            Static dn As Boolean = True 'status of sort order
            Static flg As Boolean = True
            If e.Button = MouseButtons.Left Then
                If gvRight.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then
                    Dim s As String = gvRight.CalcHitInfo(New Point(e.X, e.Y)).Column.Name
                    If s = "colUser" Then
                        If dn = True Then
                            ' GUID comes first in the sort string, so User only orders rows that
                            ' share the same GUID value.
                            dtRight.DefaultView.Sort = "GUID,User"
                            dn = False
                        Else
                            dtRight.DefaultView.Sort = "GUID,User desc"
                            dn = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets the add, edit and remove buttons to the same enabled state together.
    ''' </summary>
    Private Sub EnableDisableSetting(ByVal blnEnable As Boolean)
        Try
            cmdAdd.Enabled = blnEnable
            cmdEdit.Enabled = blnEnable
            cmdRemove.Enabled = blnEnable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub FillGridRight()
        Try
            ' Old rows are cleared only when SecurityTid is not empty. With an empty id, the
            ' existing rows stay and any rows from the query are appended to them.
            If SecurityTid <> "" Then dsFileright.Tables(0).Rows.Clear()
            Dim dtStorage As New DataSet

            ' Single quotes are doubled so that the id is a valid SQL string literal.
            objDB.cmdDataset("select userid,Urights from securitytemplate where securityid ='" + Replace(SecurityTid, "'", "''") + "'", dtStorage, "RightTable")
            Dim drIntray As DataRow
            For intssi As Integer = 0 To dtStorage.Tables(0).Rows.Count - 1
                drIntray = dtRight.NewRow

                drIntray(0) = dtStorage.Tables("RightTable").Rows(intssi).Item("USERID")
                ' An id that starts with "UR" is treated as a user and gets its name from
                ' USERMASTER. Any other id is treated as a group and gets its name from
                ' GROUPMASTER.
                If dtStorage.Tables("RightTable").Rows(intssi).Item("USERID").ToString.StartsWith("UR") = True Then
                    drIntray(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & Replace(dtStorage.Tables(0).Rows(intssi).Item("USERID").ToString, "'", "''") & "'", False)
                Else
                    drIntray(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Replace(dtStorage.Tables(0).Rows(intssi).Item("USERID").ToString, "'", "''") & "'", False)
                End If
                ' Urights must have at least 12 characters, and each one goes into its own column,
                ' from 2 to 13. For example, "YNYYNNYYYYNY" puts "Y" in column 2 and "N" in column
                ' 3. A shorter string makes Substring throw, which leaves the grid partly filled.
                For intssiTemp As Integer = 0 To 11
                    drIntray(intssiTemp + 2) = dtStorage.Tables("RightTable").Rows(intssi).Item(1).ToString.Substring(intssiTemp, 1)
                Next
                dtRight.Rows.Add(drIntray)
            Next
            ' dsFileright.Tables(0) is dtRight, added in CreateTableSecurity, so the grid shows
            ' the rows added above.
            gdRight.DataSource = dsFileright.Tables(0)

            dtRight.DefaultView.Sort = "GUID,User"
            ' Runs after the rows are loaded because FillAdminOwner depends on the user data being
            ' in place.
            FillAdminOwner() 'Need User table data

            SecurityGridSetting(gvRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The shared command is disposed in Finally, so this happens even when loading fails.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
    Private Sub CreateTableSecurity()
        Try
            '-Security
            dsFileright = New DataSet
            dtRight = New DataTable("Fileright")
            ' The table made on the line above is replaced at once by the one from
            ' MakeSecurityTable, which is the table the grid and handlers use.
            dtRight = MainModule.MakeSecurityTable
            dsFileright.Tables.Add(dtRight)
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' dsFileright is still read by later methods after this Dispose call.
            dsFileright.Dispose()
        End Try
    End Sub
    Private Sub RefreshSecurity()
        Try
            Try
                ' The inner Try ignores failures, for example when dsUser has fewer than two
                ' tables, so that the grid reload below still runs.
                dsUser.Tables(0).Columns.Clear()
                dsUser.Tables(1).Columns.Clear()
                dsUser.Tables.Clear()
            Catch ex As Exception

            End Try
            FillGridRight()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim frmS As FrmSecurity
        Try
            Dim dr As DataRow
            ' The row takes dtRight's schema but is added only if the dialog returns OK.
            ' FrmSecurity fills it in "A" mode.
            dr = dtRight.NewRow
            frmS = New FrmSecurity(Security.EditFolderFile, dtRight, "A", dr, blnOwnerChange)
            If frmS.ShowDialog = DialogResult.OK Then
                dtRight.Rows.Add(dr)
                ' Accepting marks the new row as unchanged, so a later RejectChanges in cmdEdit
                ' does not remove it.
                dtRight.AcceptChanges()
                gvRight.RefreshData()
                gdRight.DataSource = dsFileright.Tables(0)
                dtRight.DefaultView.Sort = "GUID,User"
                ' Hides the first grid column again after rebinding.
                gvRight.Columns(0).VisibleIndex = -1
                CmdApply.Enabled = True
                blnSecurity = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            frmS.Dispose()
        End Try
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim frmS As frmSecurity
        Try
            ' Accepting before the dialog opens means that RejectChanges on cancel restores
            ' exactly the values shown before editing.
            dtRight.AcceptChanges()
            If gvRight.GetSelectedRows.Count > 0 Then
                ' The GR0001 group cannot be edited; message A263 is shown instead.
                If gvRight.GetRowCellValue(gvRight.GetSelectedRows()(0), "GUID") = "GR0001" Then
                    XtraMessageBox.Show(Message("A263"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' The selected grid row is found in dtRight by its GUID, so the sorted view order
                ' does not matter. The code expects a match and uses the first row found.
                Dim drY() As DataRow = dtRight.Select("GUID = '" & gvRight.GetRowCellValue(gvRight.GetSelectedRows()(0), "GUID") & "'")
                frmS = New frmSecurity(Security.EditFolderFile, dtRight, "E", drY(0), blnOwnerChange)
                If frmS.ShowDialog = DialogResult.OK Then
                    dtRight.AcceptChanges()
                    gvRight.RefreshData()
                    gdRight.DataSource = dsFileright.Tables(0)
                    dtRight.DefaultView.Sort = "GUID,User"
                    CmdApply.Enabled = True
                    blnSecurity = True

                Else
                    ' Cancelling the dialog undoes any changes it made to the row.
                    dtRight.RejectChanges()
                End If
                frmS.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            dtRight.AcceptChanges()
            If gvRight.GetSelectedRows.Count > 0 Then

                ' UR0001 and GR0001 cannot be removed. The check uses the focused row's GUID, and
                ' the "UR" prefix decides which message applies.
                If gvRight.GetFocusedRowCellValue("GUID").ToString.StartsWith("UR") = True Then
                    If gvRight.GetFocusedRowCellValue("GUID") = "UR0001" Then
                        XtraMessageBox.Show(Message("A162"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Else
                    If gvRight.GetFocusedRowCellValue("GUID") = "GR0001" Then
                        XtraMessageBox.Show(Message("A19"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
                ' After the selected rows are deleted, AcceptChanges commits the deletion so those
                ' rows leave the table rather than staying in a deleted state.
                gvRight.DeleteSelectedRows()
                dtRight.AcceptChanges()
                gdRight.Refresh()
                CmdApply.Enabled = True
                blnSecurity = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws the colUser cells itself: a 16x16 icon, then the name to its right on one line, cut
    ''' with an ellipsis if it is too long. Users (GUID starting with "UR") get image 0 and groups
    ''' get image 1. Setting Handled stops the grid's default drawing of the cell.
    ''' </summary>
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Dim rct As RectangleF
        Dim sf As StringFormat
        Try
            ' The text area is moved 16 pixels right to leave room for the icon. For example, a
            ' cell at X=100 and 120 wide gives a text area at X=116 and 104 wide.
            rct = New RectangleF(e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
            sf = New StringFormat
            sf.FormatFlags = StringFormatFlags.NoWrap
            sf.Trimming = StringTrimming.EllipsisCharacter
            If e.Column.Name = "colUser" Then
                If gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString.StartsWith("UR") = True Then
                    e.Graphics.DrawImage(imgUser.Images(0), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rct, sf)
                Else
                    e.Graphics.DrawImage(imgUser.Images(1), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rct, sf)
                End If
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub CreateSectionTable()
        Dim dt As DataTable
        Dim dr As DataRow
        Dim dsSelectedSection As DataSet
        Dim intCount As Integer
        Dim sColor As Color
        Try
            ' The Section table is reused if it already exists and only its rows are cleared;
            ' otherwise it is created with the columns the grid and lookup expect.
            If dsSection.Tables.Contains("Section") Then
                dsSection.Tables("Section").Rows.Clear()
            Else
                dt = New DataTable
                dt.TableName = "Section"
                dt.Columns.Add("SectionID")
                dt.Columns.Add("SectionName")
                dt.Columns.Add("SectionDesc")
                ' Color is an empty placeholder for a swatch. Its visible color comes from ColorNo
                ' in gvSection_RowCellStyle.
                dt.Columns.Add("Color", System.Type.GetType("System.Object"))
                dt.Columns.Add("ColorNo", System.Type.GetType("System.Object"))
                dt.Columns.Add("TransType")
                dt.Columns.Add("OrderIndex", System.Type.GetType("System.Double"))
                dt.Columns.Add("SECTYPE", System.Type.GetType("System.Double"))
                dsSection.Tables.Add(dt)
            End If
            RdoSectype.SelectedIndex = 0
            dsSelectedSection = New DataSet
            ' Rows come back in ORDERID order and are marked with TransType "X". OrderIndex is
            ' then renumbered 1 to n in that order.
            objDB.cmdDataset("select S.SECTIONID,S.SECTIONNAME,S.SECDESCRIPTION,S.SECCOLOR AS COLORNO , 'X' AS TRANSTYPE,S.SECTYPE FROM " & _
                    " SECTION S WHERE " & _
                    " S.FOLDERID = '" & Replace(strFileFolderID.ToString.Trim, "'", "''") & "' ORDER BY ORDERID", dsSelectedSection, "Section")

            For intCount = 0 To dsSelectedSection.Tables(0).Rows.Count - 1
                dr = dsSection.Tables("Section").NewRow
                dr("SectionID") = dsSelectedSection.Tables(0).Rows(intCount).Item("SECTIONID")
                dr("SectionName") = dsSelectedSection.Tables(0).Rows(intCount).Item("SECTIONNAME")
                dr("SectionDesc") = dsSelectedSection.Tables(0).Rows(intCount).Item("SECDESCRIPTION")
                sColor = New Color
                dr("Color") = "" 'color
                dr("ColorNo") = dsSelectedSection.Tables(0).Rows(intCount).Item("COLORNO")
                dr("TransType") = "X"
                ' For example, the third row loaded gets an OrderIndex of 3.
                dr("OrderIndex") = intCount + 1
                dr("SECTYPE") = dsSelectedSection.Tables(0).Rows(intCount).Item("SECTYPE")
                dsSection.Tables("Section").Rows.Add(dr)
                ' This always reads row 0, so the radio group ends up showing the first section's
                ' SECTYPE. When no sections are loaded, it stays at 0.
                RdoSectype.SelectedIndex = dsSection.Tables("Section").Rows(0).Item("SECTYPE")
            Next

            gdSection.DataSource = dsSection.Tables("Section")
            gvSection.Columns("SectionID").Visible = False
            gvSection.Columns("TransType").Visible = False
            gvSection.Columns("OrderIndex").Visible = False
            gvSection.Columns("ColorNo").Visible = False
            gvSection.Columns("SECTYPE").Visible = False
            gvSection.Columns("Color").Width = 50
            ' Builds the parent-section lookup after the grid is bound.
            FillSectionAssign()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub FillSectionAssign()
        Dim dr As DataRow
        Try
            If dsSection.Tables.Contains("ParentSection") Then dsSection.Tables("ParentSection").Rows.Clear()
            lkupSection.Properties.Columns.Clear()
            ' An id that starts with "FD" is a folder, and the code looks for SecType 0 sections
            ' on its parent folder. If there are none, it looks for SecType 1 sections on the
            ' grandparent. Any other id is a file, looked up through its container folder: first
            ' that folder's SecType 0 sections, then the SecType 1 sections of that folder's
            ' parent.
            If strFileFolderID.StartsWith("FD") Then
                objDB.cmdDataset("select sectionname,sectionid from section where folderid = (Select folderheader from folderstructure where folderid  = '" & Replace(strFileFolderID, "'", "''") & "') and SecType = 0 ", dsSection, "ParentSection")
                If dsSection.Tables("ParentSection").Rows.Count = 0 Then
                    objDB.cmdDataset("select sectionname,sectionid from section where folderid = (Select folderheader from folderstructure where folderid  = (Select folderheader from folderstructure where folderid  = '" & Replace(strFileFolderID, "'", "''") & "')) and SecType = 1 ", dsSection, "ParentSection")
                End If
            Else
                objDB.cmdDataset("select sectionname, sectionid from section where folderid = (Select FOLDERID from container where fileid ='" & Replace(strFileFolderID, "'", "''") & "') and SecType = 0 ", dsSection, "ParentSection")
                If dsSection.Tables("ParentSection").Rows.Count = 0 Then
                    objDB.cmdDataset("select sectionname, sectionid from section where folderid = (Select folderheader from folderstructure where folderid =(Select FOLDERID from container where fileid ='" & Replace(strFileFolderID, "'", "''") & "')) and SecType = 1 ", dsSection, "ParentSection")
                End If
            End If
            ' With no parent sections, the whole assignment group is hidden. Otherwise the section
            ' of the current object in drObj is preselected.
            If dsSection.Tables("ParentSection").Rows.Count = 0 Then
                grpSectionAssign.Visible = False
            Else
                lkupSection.EditValue = drObj("SectionID").ToString
            End If
            ' A blank row at the top lets the user choose no section; both its name and id are
            ' empty strings.
            dr = dsSection.Tables("ParentSection").NewRow
            dr(0) = ""
            dr(1) = ""
            dsSection.Tables("ParentSection").Rows.InsertAt(dr, 0)
            ' In multiple-selection mode, a "Multiple Values" row with the value "m" is placed
            ' above the blank row, and it is selected at the end.
            If IsMultiple Then
                dr = dsSection.Tables("ParentSection").NewRow
                dr(0) = "Multiple Values"
                dr(1) = "m"
                dsSection.Tables("ParentSection").Rows.InsertAt(dr, 0)
            End If
            lkupSection.Properties.DataSource = dsSection.Tables("ParentSection")
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(dsSection.Tables("ParentSection").Columns(0).ToString))
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(dsSection.Tables("ParentSection").Columns(1).ToString))
            lkupSection.Properties.DisplayMember = dsSection.Tables("ParentSection").Columns(0).ToString
            lkupSection.Properties.ValueMember = dsSection.Tables("ParentSection").Columns(1).ToString
            lkupSection.Properties.Columns(0).Caption = "Section Name"
            lkupSection.Properties.Columns(1).Caption = "Section ID"
            ' Hides the id column, so the drop-down shows only names.
            lkupSection.Properties.Columns(dsSection.Tables("ParentSection").Columns(1).ToString).Visible = False
            ' The row count includes the inserted blank and "Multiple Values" rows, so every entry
            ' shows without scrolling.
            lkupSection.Properties.DropDownRows = dsSection.Tables("ParentSection").Rows.Count
            lkupSection.Properties.ShowHeader = False
            If IsMultiple Then lkupSection.EditValue = "m"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gvSection_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvSection.RowCellStyle
        Try
            If e.Column.FieldName = "Color" Then
                ' ColorNo is read as an ARGB integer. Setting both BackColor and BackColor2 to it
                ' gives a solid swatch rather than a gradient. A null ColorNo makes the conversion
                ' throw, and the error is logged.
                e.Appearance.BackColor = Color.FromArgb(gvSection.GetRowCellValue(e.RowHandle, "ColorNo"))
                e.Appearance.BackColor2 = Color.FromArgb(gvSection.GetRowCellValue(e.RowHandle, "ColorNo"))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
