Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports FirebirdSql.Data.FirebirdClient
Imports System.Management
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Namespace DranoLia
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Close()
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Function getAuditflags() As String
        Dim aFlag As String
        Try

            If chkAdd.Checked = True Then
                aFlag = "1" & "-"
            Else
                aFlag = "0" & "-"
            End If

            If chkChangedOwner.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkCheckedin.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkCheckedout.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkCopy.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkMove.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkMoved2Trash.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkPerDeleted.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkProfile.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkRename.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkRestore.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkRoute.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkScanned.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If


            If chkSecurity.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkVersion.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkView.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If

            If chkSubsettings.Checked = True Then
                aFlag = aFlag & "1" & "-"
            Else
                aFlag = aFlag & "0" & "-"
            End If


            If ChkAudit.Checked = True Then
                aFlag = aFlag & "1"
            Else
                aFlag = aFlag & "0"
            End If
            Return aFlag
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    Private Sub LoadProfile()
        Try
            CreateProfileTable()
            ProfileData()
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub CreateProfileTable()
        Try
            Dim dtcol(5) As DataColumn
            dtcol(0) = New DataColumn("Add", Type.GetType("System.String"))
            dtcol(1) = New DataColumn("ProfileID", Type.GetType("System.String"))
            dtcol(2) = New DataColumn("Profile Name", Type.GetType("System.String"))
            dtcol(3) = New DataColumn("Description", Type.GetType("System.String"))
            dtcol(4) = New DataColumn("Default", Type.GetType("System.String"))

            dtProfile.Columns.AddRange(dtcol)
            gdProfile.DataSource = dtProfile

            rpiChkReq = New RepositoryItemCheckEdit
            rpiChkReq.NullStyle = StyleIndeterminate.Grayed
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns("Add").ColumnEdit = rpiChkReq
            gvProfile.Columns("Default").VisibleIndex = 4

            rpiDefault = New RepositoryItemCheckEdit
            rpiDefault.NullStyle = StyleIndeterminate.Grayed
            rpiDefault.CheckStyle = CheckStyles.UserDefined
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("Default").ColumnEdit = rpiDefault

            gvProfile.Columns("ProfileID").VisibleIndex = -1
            gvProfile.Columns("Profile Name").Caption = "Profile"
            gvProfile.Columns("Description").Caption = "Description"
            gvProfile.Columns("Add").Width = 40
            gvProfile.Columns("Add").Visible = True
            gvProfile.Columns("Profile Name").Width = 100
            gvProfile.Columns("Description").Width = 200
            gvProfile.Columns("Default").Width = 55
            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Default").OptionsColumn.AllowEdit = True
            gvProfile.Columns("Add").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProfile.Columns("Add").SortOrder = ColumnSortOrder.None
            gvProfile.Columns("Default").SortOrder = ColumnSortOrder.None
            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False

            gvProfile.Columns("Profile Name").OptionsColumn.AllowFocus = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowMove = False
            gvProfile.Columns("Description").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Add").OptionsColumn.AllowMove = False
            gvProfile.Columns("Default").OptionsColumn.AllowMove = False

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub ProfileData()
        Dim fbProfRdr As FbDataReader
        Try
            fbProfRdr = objDB.cmdExecuteReader("Select profileid,profilename,profiledesc from profile")
            While fbProfRdr.Read
                drowProfile = dtProfile.NewRow
                drowProfile.Item(0) = 0
                drowProfile.Item(1) = fbProfRdr("PROFILEID")
                drowProfile.Item(2) = fbProfRdr("PROFILENAME")
                drowProfile.Item(3) = fbProfRdr("PROFILEDESC")
                drowProfile.Item(4) = 0
                dtProfile.Rows.Add(drowProfile)
            End While
            If blnFolder = False Then
                For intloop = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(intloop, gvProfile.Columns("Add"), "1")
                Next
                gvProfile.SetRowCellValue(0, "Default", "1")
                Exit Sub
            Else
                fbProfRdr = objDB.cmdExecuteReader("Select FOLDERID,PROFILEID,DEFAULTPROFILE FROM FOLDERPROFILE WHERE FOLDERID ='" & Replace(StrParentId, "'", "''") & "'")
                While fbProfRdr.Read
                    For intloop = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("ProfileID")) = fbProfRdr("PROFILEID") Then

                            gvProfile.SetRowCellValue(intloop, gvProfile.Columns("Add"), "1")
                            If fbProfRdr("DEFAULTPROFILE") = "1" Then
                                gvProfile.SetRowCellValue(intloop, gvProfile.Columns("Default"), "1")
                            End If

                        End If
                    Next
                End While
            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            fbProfRdr.Close()
            objDB.fbCmd.Dispose()
        End Try
    End Sub

    Private Sub rpiChkReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rpiChkReq.Click
        Dim intloop As Integer
        Try
            Dim RowNo As Integer = gvProfile.FocusedRowHandle
            Dim desChk As Boolean = False
            Dim RChk As Boolean = False
            For intloop = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intloop, "Add") = "1" Then
                    desChk = True
                    Exit For
                End If
            Next

            For intloop = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(RowNo, "Add") = "1" Then
                    RChk = True
                    Exit For
                End If
            Next
            If desChk = False And RChk = False Then
                gvProfile.SetRowCellValue(RowNo, "Default", "1")
            End If
            If desChk = True And RChk = True Then
                If gvProfile.GetRowCellValue(RowNo, "Add") = "1" And gvProfile.GetRowCellValue(RowNo, "Default") = "1" Then

                    gvProfile.SetRowCellValue(RowNo, "Add", "0")
                    gvProfile.SetRowCellValue(RowNo, "Default", "0")
                    dtProfile.AcceptChanges()

                    For intloop = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intloop, "Add") = "1" Then
                            gvProfile.SetRowCellValue(intloop, "Default", "1")
                            dtProfile.AcceptChanges()
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub Save_ProfileData(ByVal strFileID As String)
        Dim intprof As Integer = 0
        Dim noADD As Boolean = True
        Try
            For intprof = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intprof, "Add") = "1" Then
                    noADD = False
                    Exit For
                End If
            Next
            If noADD = True Then
                Dim param As ArrayList
                Dim inraram As ArrayList

                param = New ArrayList
                param.Add("FLID")
                param.Add("PFID")
                param.Add("DFID")

                inraram = New ArrayList
                inraram.Add(strFileID.Trim)
                inraram.Add("PF0001")
                inraram.Add("1")
                objDB.storeProcedureNonQuery("NEWFOLDERPROFILE", param, inraram)
                Exit Sub
            End If
            For intloop = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("Add")) = True Then
                    Dim param As ArrayList
                    Dim inraram As ArrayList

                    param = New ArrayList
                    param.Add("FLID")
                    param.Add("PFID")
                    param.Add("DFID")

                    inraram = New ArrayList
                    inraram.Add(strFileID.Trim)
                    inraram.Add(gvProfile.GetRowCellValue(intloop, gvProfile.Columns("ProfileID")))
                    If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("Default")) = True Then
                        inraram.Add("1")
                    Else
                        inraram.Add("0")
                    End If
                    objDB.storeProcedureNonQuery("NEWFOLDERPROFILE", param, inraram)
                End If
            Next
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Function CheckDefaultSelected() As Boolean
        Try
            For intloop = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("Add")) = True Then
                    CheckDefaultSelected = True
                    Exit Function
                End If
            Next
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    Private Sub rpiChkReq_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpiChkReq.KeyUp
        Dim intloop As Short
        Dim intcount As Short
        Dim selrow As Short
        If e.KeyCode = Keys.Space Then
            Try
                intcount = 0
                For intloop = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(intloop, "Default") = "1" Then
                        intcount = intcount + 1
                        Exit For
                    End If
                Next
                If intcount > 0 Then
                    If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Add") = "0" Then
                        rpiDefault.Enabled = True
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "1")
                        dtProfile.AcceptChanges()
                        Exit Sub
                    End If
                    intcount = 0
                    gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "0")
                    gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "0")
                    dtProfile.AcceptChanges()
                    For intloop = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intloop, "Add") = "1" Then
                            intcount = intcount + 1
                            selrow = intloop
                        End If
                    Next
                    If intcount = 1 Then
                        gvProfile.SetRowCellValue(selrow, "Default", "1")
                        dtProfile.AcceptChanges()
                    End If
                    Exit Sub

                Else
                    If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Add") = "0" Then
                        rpiDefault.Enabled = True
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "1")
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "1")
                        dtProfile.AcceptChanges()
                    Else
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "0")
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "0")
                        dtProfile.AcceptChanges()
                    End If
                    intcount = 0
                    For intloop = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intloop, "Add") = "1" Then
                            intcount = intcount + 1
                            selrow = intloop
                        End If
                    Next
                    If intcount = 1 Then
                        gvProfile.SetRowCellValue(selrow, "Default", "1")
                        dtProfile.AcceptChanges()
                    End If
                End If

            Catch ex As System.Exception
                WriteLog(ex.ToString)
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End If
    End Sub
    Private Sub rpiDefault_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpiDefault.KeyUp
        Dim intloop As Integer
        Dim intcount As Integer
        If e.KeyCode = Keys.Space Then
            Try
                intcount = 0
                For intloop = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(intloop, "Default") = "1" Then
                        intcount = intcount + 1
                        Exit For
                    End If
                Next
                If intcount > 0 Then
                    If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Add") = "1" Then
                        If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Default") = "1" Then
                            gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "1")
                            dtProfile.AcceptChanges()
                        Else
                            gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "1")
                            gvProfile.SetRowCellValue(intloop, "Default", "0")
                            dtProfile.AcceptChanges()
                        End If

                    ElseIf gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Default") = "1" Then
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "1")
                        dtProfile.AcceptChanges()
                    Else
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "0")
                        dtProfile.AcceptChanges()
                    End If
                    Exit Sub

                Else
                    If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Default") = "0" Then
                        If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Add") = "0" Then
                            gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "0")
                            dtProfile.AcceptChanges()
                        Else
                            gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "1")
                            dtProfile.AcceptChanges()
                        End If
                    End If
                End If


            Catch ex As System.Exception
                WriteLog(ex.ToString)
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End If
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Try
            If chkAll.Checked = True Then
                chkAdd.Checked = True
                chkChangedOwner.Checked = True
                chkCheckedin.Checked = True
                chkCheckedout.Checked = True
                chkCopy.Checked = True
                chkMove.Checked = True
                chkMoved2Trash.Checked = True
                chkPerDeleted.Checked = True
                chkProfile.Checked = True
                chkRename.Checked = True
                chkRestore.Checked = True
                chkRoute.Checked = True
                chkScanned.Checked = True
                chkSecurity.Checked = True
                chkVersion.Checked = True
                chkView.Checked = True
                ChkAudit.Checked = True
                Exit Sub
            End If
            If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True _
            And chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True _
            And chkPerDeleted.Checked = True And chkProfile.Checked = True And chkRename.Checked = True And chkRestore.Checked = True _
            And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True And chkChangedOwner.Checked = True _
            And chkRoute.Checked = True Then
            Else
                Exit Sub
            End If
            chkAdd.Checked = False
            chkChangedOwner.Checked = False
            chkCheckedin.Checked = False
            chkCheckedout.Checked = False
            chkCopy.Checked = False
            chkMove.Checked = False
            chkMoved2Trash.Checked = False
            chkPerDeleted.Checked = False
            chkProfile.Checked = False
            chkRename.Checked = False
            chkRestore.Checked = False
            chkRoute.Checked = False
            chkScanned.Checked = False
            chkSecurity.Checked = False
            chkVersion.Checked = False
            chkView.Checked = False
            ChkAudit.Checked = False
            chkView.Enabled = True
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
