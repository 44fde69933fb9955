' Handles part of an options form: deleting properties, listing collect (watch) folders, filling
' the group and user grids, and saving import and task settings. Database work goes through the
' shared objDB helper, and values are placed in SQL text with single quotes doubled. Settings go
' through editXml, and the running parts (drop folder, main-form timers) are then updated to
' match. cmdAdd_Click moves users into lbMembers and sets blnFavoriteChanged, which
' SaveTaskOptions later reads before it writes the member list to the database. Every method with
' a body catches all exceptions, passes them to WriteLog, and shows them in a message box only
' when show_error is True.
#Region "Imports"
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Windows
Imports System.Runtime
Imports System.Data.DataTable
Imports DevExpress.Utils.Drawing

#End Region
Namespace ZenvaVan
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Properties Tab"
    ''' <summary>
    ''' Deletes the property focused in the grid. It refuses with a warning when any profile still
    ''' uses the property, and deletes only after the user confirms. Column 0 of the grid holds
    ''' PROPERTYID.
    ''' </summary>
    Private Sub cmdDelProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelProp.Click
        Dim intresult As Integer

        Try
            If gvProperty.SelectedRowsCount > 0 Then
                strPropertyID = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0))
                ' A count other than zero means at least one row in Profileproperties still refers
                ' to this property, so nothing is deleted.
                intresult = objDB.cmdExecuteScalar("select count(PROPERTYID) from  Profileproperties where propertyid= '" & Replace(strPropertyID, "'", "''") & "'", False)
                If intresult <> 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A17"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' Button2 makes No the default answer, so pressing Enter does not delete.
                If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A14") & " Index?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' Dependent rows in propertyvalue go before the Properties row itself, and
                    ' folder settings for the property are cleared after it, so no values are left
                    ' pointing at a deleted property.
                    objDB.cmdExecuteNonQuery("delete from propertyvalue where propertyid='" & Replace(strPropertyID, "'", "''") & "'")
                    objDB.cmdExecuteNonQuery("Delete from Properties where PROPERTYID='" & Replace(strPropertyID, "'", "''") & "'")
                    objDB.cmdExecuteNonQuery("Delete from foldersetting where propertyid='" & Replace(strPropertyID, "'", "''") & "'")

                    'Refresh the Grid
                    dsProperty = New DataSet
                    ' Reloads the whole property list so the grid no longer shows the deleted row.
                    dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE from PROPERTIES")
                    gdProperty.DataSource = dsProperty.Tables(0)
                    gvProfile.RefreshData()
                    gdProperty.Focus()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Collect Folder"
    ''' <summary>
    ''' Fills the collect-folder grid with this user's watch folders on this computer where
    ''' LOCAL_GLOBALWATCHFOLDER is 0, sorted by folder name. It hides the internal columns and
    ''' renames the shown ones.
    ''' </summary>
    Private Sub getwatchfolderdata()
        Try
            Dim dsCollect As New DataSet
            dsCollect = objDB.cmdDataset("SELECT * FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = 0 AND USERID = '" & Replace(strUserId, "'", "''") & "' AND COMPUTERNAME = '" & Replace(strComputerName, "'", "''") & "' order by FOLDERNAME ")
            gdCollectFolder.DataSource = dsCollect.Tables(0)
            ' Column names here must match the WATCHFOLDER columns returned by SELECT *. A missing
            ' name makes the Columns lookup return Nothing, and the exception is then logged by
            ' the Catch.
            gvCollectFolder.Columns("WFID").Visible = False
            gvCollectFolder.Columns("LOCAL_GLOBALWATCHFOLDER").Visible = False
            gvCollectFolder.Columns("USERID").Visible = False
            gvCollectFolder.Columns("COMPUTERNAME").Visible = False
            gvCollectFolder.Columns("WF_DELETED_MARKED").Visible = False
            gvCollectFolder.Columns("PRESERVEFOL").Visible = False
            gvCollectFolder.Columns("FOLDERNAME").Caption = "Folder Name"
            gvCollectFolder.Columns("FOLDERPATH").Caption = "Path"
            gvCollectFolder.Columns("KEEPORIGINALDATE").Caption = "Apply Original Date"
            gvCollectFolder.Columns("INCLUDESUBFOL").Caption = "Include sub folder"
            gvCollectFolder.Columns("PRESERVEFOL").Caption = "Preserve folder structure"
            gvCollectFolder.Columns("DELETEFROMSOURCE").Caption = "Delete from source"
            gvCollectFolder.Columns("LASTMODIFYDATETIME").Visible = False
            gvCollectFolder.Columns("CHECKMINUTES").Visible = False
            gvCollectFolder.Columns("DESCRIPTION").Caption = "Description"
            ' INCLUDESUBFOL was given a caption above, but it is hidden here, so it does not
            ' appear in the grid. PRESERVEFOL is hidden in the same way.
            gvCollectFolder.Columns("INCLUDESUBFOL").Visible = False
            gvCollectFolder.Columns("KEEPORIGINALOBJ").Visible = False
            ' With no rows there is nothing to edit or delete, so both buttons are disabled. This
            ' method never turns them back on when rows exist.
            If dsCollect.Tables(0).Rows.Count = 0 Then
                btncltfldredit.Enabled = False
                btncltfldrDelete.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Permission Tab"
    ''' <summary>
    ''' Fills the "Group" and "User" tables of dsUserGroup and binds them to their grids. It then
    ''' hides the add, edit and delete buttons, leaving only the View buttons.
    ''' </summary>
    Private Sub Load_UserGroup()
        Try
            If dsUserGroup.Tables.Count = 0 Then
                dsUserGroup.Tables.Add("Group")
                dsUserGroup.Tables.Add("User")
            End If
            ' Clears every table before loading, so the cmdDataset calls below start from an empty
            ' DataSet each time this runs.
            dsUserGroup.Tables.Clear()

            objDB.cmdDataset("Select GROUPID,GROUPNAME,GROUPDESC from GROUPMASTER order by GROUPNAME", dsUserGroup, "Group")
            ' The lookup "GROUP" finds the table filled as "Group" because DataTableCollection
            ' name lookup ignores case when only one table matches.
            gdGroup.DataSource = dsUserGroup.Tables("GROUP")
            ' A VisibleIndex of -1 removes the ID column from view while keeping it in the data
            ' for later lookups.
            gvGroup.Columns("GROUPID").VisibleIndex = -1

            gvGroup.Columns(1).Caption = "Name"
            gvGroup.Columns(2).Caption = "Description"
            gvGroup.OptionsSelection.EnableAppearanceFocusedCell = False
            gvGroup.Columns("GROUPNAME").Width = 100
            gvGroup.Columns("GROUPNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            gvGroup.Columns("GROUPDESC").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
            gvGroup.Columns("GROUPNAME").OptionsColumn.AllowMove = False
            gvGroup.Columns("GROUPDESC").OptionsColumn.AllowMove = False

            ' Edit and Delete are enabled only when a group row is selected. The buttons are then
            ' hidden further down either way.
            If gvGroup.SelectedRowsCount > 0 Then
                cmdEditGroup.Enabled = True
                cmdDeleteGroup.Enabled = True
            Else
                cmdEditGroup.Enabled = False
                cmdDeleteGroup.Enabled = False
            End If

            ' Lists users with delFlag '1' and leaves out the signed-in user, so the current user
            ' never appears in this grid.
            objDB.cmdDataset("Select USERID,USERNAME,FULLNAME,USERDESC from USERMASTER where delFlag='1' and userid <>'" & Replace(strUserId, "'", "''") & "'order by USERNAME", dsUserGroup, "User")
            gdUser.DataSource = dsUserGroup.Tables("USER")
            gvUser.Columns("USERID").VisibleIndex = -1

            gvUser.OptionsSelection.EnableAppearanceFocusedCell = False
            gvUser.Columns(1).Caption = "User"
            gvUser.Columns(2).Caption = "Name"
            gvUser.Columns(3).Caption = "Description"
            gvUser.Columns("USERNAME").Width = 70
            gvUser.Columns("FULLNAME").Width = 90
            gvUser.Columns("USERDESC").Width = 90
            gvUser.Columns("USERNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            gvUser.Columns("USERDESC").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
            gvUser.Columns("USERNAME").OptionsColumn.AllowMove = False
            gvUser.Columns("FULLNAME").OptionsColumn.AllowMove = False
            gvUser.Columns("USERDESC").OptionsColumn.AllowMove = False

            cmdAddGroup.Focus()
            ' Moves the View button to the X position of the Delete button, keeping its own Y, so
            ' it fills the place of the buttons hidden below.
            cmdViewGroup.Location = New System.Drawing.Point(cmdDeleteGroup.Location.X, cmdViewGroup.Location.Y)
            cmdViewGroup.Visible = True
            cmdAddGroup.Visible = False
            cmdEditGroup.Visible = False
            cmdDeleteGroup.Visible = False

            cmdViewUser.Location = New System.Drawing.Point(cmdDeleteUser.Location.X, cmdViewUser.Location.Y)
            cmdViewUser.Visible = True
            cmdAddUser.Visible = False
            cmdEditUser.Visible = False
            cmdDeleteUser.Visible = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Import Options"

    Private Sub cmdAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUser.Click

    End Sub

    Private Sub cmdEditUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditUser.Click

    End Sub

#End Region

    ''' <summary>
    ''' Checking this box clears chkDelFilesChkFold, and the handler for that box does the reverse,
    ''' so at most one of the two stays checked. Setting a box to False does not loop, because each
    ''' handler acts only when its own box becomes checked.
    ''' </summary>
    Private Sub chkKeepFilesChkOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepFilesChkOut.CheckedChanged
        Try
            If chkKeepFilesChkOut.Checked = True Then

                chkDelFilesChkFold.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the profile editor on a double-click, but only for users with the
    ''' CREATEPROFILEPROPERTY right. The form-level point pt is used for the hit test, and -999 in
    ''' either coordinate skips it.
    ''' </summary>
    Private Sub gdProfile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdProfile.DoubleClick
        Try
            If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) = True Then
                If Not pt.X = -999 And Not pt.Y = -999 Then
                    Dim ht As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
                    ht = gvProfile.CalcHitInfo(pt)
                    ' Only a hit on a data cell opens the editor. Double-clicks on headers,
                    ' indicators or empty grid space do nothing.
                    If ht.HitTest.ToString = "RowCell" Then
                        Me.cmdEditProf_Click(sender, e)
                    End If
                    ht = Nothing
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
    ''' Does the same as the profile grid handler, but for the property grid, and opens the property
    ''' editor.
    ''' </summary>
    Private Sub gdProperty_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdProperty.DoubleClick
        Try
            If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) = True Then
                If Not pt.X = -999 And Not pt.Y = -999 Then
                    Dim ht As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
                    ht = gvProperty.CalcHitInfo(pt)
                    If ht.HitTest.ToString = "RowCell" Then
                        Me.cmdEditProp_Click(sender, e)
                    End If
                    ht = Nothing
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkDelFilesChkFold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelFilesChkFold.CheckedChanged
        Try
            If chkDelFilesChkFold.Checked = True Then


                chkKeepFilesChkOut.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the Normal.dot template between two saved copies in the user's Templates folder. False
    ''' saves the current template as Normal_DVProPost and restores Normal_DVProPre; True does the
    ''' reverse. Each copy is skipped when its source is missing, overwrites its target, and errors
    ''' are logged.
    ''' </summary>
    Private Sub NormalDotSetting(ByVal boolEnable As Boolean)
        Try

            ' Boolean.ToString returns exactly "True" or "False", so each case matches exactly one
            ' value of boolEnable.
            Select Case boolEnable.ToString
                Case "False"
                    ' The current Normal.dot is saved to Normal_DVProPost before Normal_DVProPre
                    ' is copied over it, so the active template is kept before it is replaced.
                    If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot") Then
                        System.IO.File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProPost", True)
                    End If
                    If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProPre") Then
                        System.IO.File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProPre", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", True)

                    End If
                Case "True"

                    ' This mirrors the False case: the current template is first saved as
                    ' Normal_DVProPre, then Normal_DVProPost is restored.
                    If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot") Then
                        System.IO.File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProPre", True)
                    End If

                    If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProPost") Then
                        System.IO.File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProPost", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", True)
                    End If
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows the task member dialog modally and then disposes it, because a form shown with
    ''' ShowDialog is only hidden, not disposed, when it closes.
    ''' </summary>
    Private Sub cmdAddTaskMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim frmTask As New frmTaskMember
            frmTask.ShowDialog()
            frmTask.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub cmdServerSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Call connectionLost(True, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The open mode and PDF editor options apply only when opening files is turned on. Turning it
    ''' off also unchecks chkpdfeditor, so no checked setting stays hidden behind a disabled box.
    ''' </summary>
    Private Sub chkOpenFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpenFile.CheckedChanged
        Try
            If chkOpenFile.Checked = True Then
                rbtnOpen.Enabled = True
                chkpdfeditor.Enabled = True
            Else
                rbtnOpen.Enabled = False
                chkpdfeditor.Enabled = False
                chkpdfeditor.Checked = False

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#Region "Folder Icons Settings"



    ''' <summary>
    ''' Lets the user pick a folder and puts a fixed checkout subfolder name under it into
    ''' txtChkFld. The result always ends in a backslash.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim browse As FolderBrowserDialog

        browse = New FolderBrowserDialog
        Try

            If browse.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If browse.SelectedPath Is Nothing Then
                Else
                    ' A root such as "C:\" already ends with a backslash, so the name is appended
                    ' directly. "D:\Docs" gets a separator first, giving "D:\Docs\" followed by
                    ' the subfolder name and a trailing backslash.
                    If browse.SelectedPath.EndsWith("\") Then
                        txtChkFld.Text = browse.SelectedPath & "Melranex Checkout Folder\"
                    Else
                        txtChkFld.Text = browse.SelectedPath & "\" & "Melranex Checkout Folder\"
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The dialog is disposed in Finally, so it is released even when an exception is
            ' caught.
            browse.Dispose()
        End Try
    End Sub


#End Region

#Region "Import Options"
    ''' <summary>
    ''' Writes the drop-folder and import options to the settings and then restarts the drop folder
    ''' with the same values, so the running state matches what was just saved.
    ''' </summary>
    Private Sub SaveImportOptions()
        Try
            'Drop folder settings

            editXml("DropFolder", chkDropfolder.Checked)
            editXml("DropLoc", cmbDropLoc.Text)

            editXml("ImportDeleteSource", chkImportDeleteSource.Checked)
            editXml("ImportKeepSysDate", chkImportKeepSysDate.Checked)
            'setup drop folder
            StartDropFolder(chkDropfolder.Checked, cmbDropLoc.Text)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Task Options"
    ''' <summary>
    ''' Saves the reminder, tray-notification and task-duration settings and switches the main
    ''' form's timers to match. When the favourite members changed, it also writes the member list
    ''' through the addtaskmember stored procedure.
    ''' </summary>
    Private Sub SaveTaskOptions()
        Try
            'popup reminder
            editXml("Donotpopupreminder", cbxPopUpReminders.Checked.ToString)
            'systray
            editXml("donotnotifytask", cbxSysTrayNotification.Checked.ToString)
            ' Keeps the in-memory flag in step with the saved setting, so the change takes effect
            ' without reading the settings again.
            blnDonotNotifyTasks = cbxSysTrayNotification.Checked

            'Marking task as done
            editXml("FileTaskDuration", Convert.ToInt32(spinMarkDone.Value))
            ' The checkbox means "do not pop up", so checked turns the reminder timer off and
            ' unchecked turns it on. The new-task timer below follows the same inverted rule.
            If cbxPopUpReminders.Checked = True Then
                objMain.tmrReminder.Enabled = False
            Else
                objMain.tmrReminder.Enabled = True
            End If
            'checktask timer setting
            If cbxSysTrayNotification.Checked = True Then
                objMain.tmrCheckForNewTasks.Enabled = False

            Else
                objMain.tmrCheckForNewTasks.Enabled = True
            End If
            ' Builds a comma-separated list of user IDs from the display names in lbMembers. Each
            ' name's position in username is used to pick the matching entry from userid, so the
            ' two must be kept in the same order. For members "ann" and "bob" at positions 2 and
            ' 5, the result is userid(2) & "," & userid(5), with no trailing comma.
            If blnFavoriteChanged = True Then
                Dim members As String
                For Each obj As Object In lbMembers.Items
                    If obj <> lbMembers.Items(lbMembers.Items.Count - 1) Then
                        members &= userid(username.IndexOf(obj)) & ","
                    Else
                        members &= userid(username.IndexOf(obj))
                    End If
                Next
                arrParam = New ArrayList
                arrValue = New ArrayList
                arrParam.Add("userid")
                arrParam.Add("memberid")
                arrValue.Add(strUserId)
                ' An empty member list leaves members as Nothing, and DBNull is sent instead of an
                ' empty string.
                If members <> Nothing Then
                    arrValue.Add(members)
                Else
                    arrValue.Add(DBNull.Value)
                End If

                objDB.storeProcedureNonQuery("addtaskmember", arrParam, arrValue)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Moves the selected users from lbUsers to lbMembers and marks the favourites as changed, so
    ''' SaveTaskOptions writes them. The indices are copied first, because adding and removing items
    ''' can change the live SelectedIndices collection.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' The array has one more slot than the selection count, because VB array bounds are
            ' upper limits. The extra slot is never read.
            Dim index(lbUsers.SelectedIndices.Count) As Short
            For i As Short = 0 To lbUsers.SelectedIndices.Count - 1
                index(i) = lbUsers.SelectedIndices(i)
            Next
            For i As Short = 0 To lbUsers.SelectedIndices.Count - 1
                lbMembers.Items.Add(lbUsers.Items(index(i)))
            Next
            ' Removes from the highest stored index down, so each removal leaves the lower stored
            ' indices still pointing at the same items. With selected indices 1 and 3, item 3 is
            ' removed first, then item 1.
            For i As Short = lbUsers.SelectedIndices.Count - 1 To 0 Step -1
                lbUsers.Items.Remove(lbUsers.Items(index(i)))
            Next
            blnFavoriteChanged = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
