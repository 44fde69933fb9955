' Handles part of an options dialog. The text of the node focused in trvOptions picks the tab
' page, header label and icon, and loads that page's data. The group and user grids open frmGroup
' and frmUser dialogs in a numeric mode, then either update the bound DataSet directly or call a
' stored procedure and drop the grid row. Profile and property double-clicks hit-test the point
' saved by the last MouseUp on either grid, held in the shared pt field. Two check-out checkboxes
' clear each other so that at most one stays checked.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32.RegistryKey
Imports System.Runtime.InteropServices
Imports System.Reflection.Assembly
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Data
Imports System.Data
Imports System.Windows
Namespace DranoLia
Partial Public Class frmOptions
	Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

	''' <summary>
	''' Uses the first column of the focused row as the property ID. Deletion is refused while any
	''' Profileproperties row still names that property. Otherwise, once the user confirms, the
	''' property's value rows and then the property row are deleted, and the property grid is
	''' reloaded.
	''' </summary>
	Private Sub cmdDelProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelProp.Click
        Try
            If gvProperty.SelectedRowsCount > 0 Then

                strPropertyID = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0))
                Dim strcount As Integer
                Dim varstr As String
                ' Single quotes are doubled so the ID can sit inside a SQL string literal: an ID
                ' such as ab'c is sent as 'ab''c'.
                varstr = "select count(PROPERTYID) from  Profileproperties where propertyid= '" & strPropertyID.Replace("'", "''") & "'"
                ' With Option Strict Off, the scalar returned by the count query is converted to
                ' Integer implicitly; a count of 3 becomes 3.
                strcount = objDB.cmdExecuteScalar(varstr, False)

                ' Any non-zero count means at least one profile uses this property, so the warning
                ' is shown and nothing is deleted.
                If strcount <> 0 Then
                    XtraMessageBox.Show(Message("A17"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If


                ' Button2, the No button, is the default, so pressing Enter on the prompt does not
                ' delete.
                If XtraMessageBox.Show(Message("A16") & " Property?", strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Rows in propertyvalue that refer to the property are removed before the
                    ' property row itself.
                    objDB.cmdExecuteNonQuery("delete from propertyvalue where propertyid='" & strPropertyID.Replace("'", "''") & "'", Nothing, Nothing)
                    objDB.cmdExecuteNonQuery("Delete from Properties where PROPERTYID='" & strPropertyID.Replace("'", "''") & "'", Nothing, Nothing)

                    dsProperty = New DataSet
                    ' The whole list is re-queried from the database rather than removing the row
                    ' locally, so the grid shows exactly what remains in PROPERTIES.
                    dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE from PROPERTIES")
                    gdProperty.DataSource = dsProperty.Tables(0)
                    gvProfile.RefreshData()
                    gdProperty.Focus()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
	End Sub

    ''' <summary>
    ''' Maps the focused tree node's text to a page. For each branch the image index matches the tab
    ''' index, from General at 0 to Index/OCR at 7. Text that matches no branch leaves the label,
    ''' icon and page as they were.
    ''' </summary>
    Private Sub tcOptions_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcOptions.SelectedPageChanged
        Try
            Dim strOption As String
            ' When the focused node has no display text there is nothing to map, so the handler
            ' returns early.
            If trvOptions.FocusedNode.GetDisplayText(0) Is Nothing Then
                Exit Sub
            End If
            strOption = trvOptions.FocusedNode.GetDisplayText(0)


            If strOption = "General" Then
                lblSelectedBar.Text = "General"
                lblIcon.Image = imglstOption.Images(0)
                tcOptions.SelectedTabPageIndex = 0

                cbxStartDocsvault.Focus()

            ElseIf strOption = "Group/User" Then
                lblSelectedBar.Text = "Group/User"
                lblIcon.Image = imglstOption.Images(1)
                tcOptions.SelectedTabPageIndex = 1
                Call Load_UserGroup()

            ElseIf strOption = "Tasks" Then
                lblSelectedBar.Text = "Tasks"
                lblIcon.Image = imglstOption.Images(2)
                tcOptions.SelectedTabPageIndex = 2
                spinMarkDone.Focus()

            ElseIf strOption = "Profiles" Then
                ' The Profiles node shows the header "Profiles/Properties" because that one page
                ' holds both grids, and both are loaded here.
                lblSelectedBar.Text = "Profiles/Properties"
                lblIcon.Image = imglstOption.Images(3)
                tcOptions.SelectedTabPageIndex = 3
                Load_ProfileData()
                Load_PropertyData()
                ' All six profile and property buttons follow the single CREATEPROFILEPROPERTY
                ' right. The same right gates the double-click edits on the two grids further
                ' down.
                If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) Then
                    cmdAddProf.Enabled = True
                    cmdEditProf.Enabled = True
                    cmdDeleteProf.Enabled = True
                    cmdAddProp.Enabled = True
                    cmdEditProp.Enabled = True
                    cmdDelProp.Enabled = True
                Else
                    cmdAddProf.Enabled = False
                    cmdEditProf.Enabled = False
                    cmdDeleteProf.Enabled = False
                    cmdAddProp.Enabled = False
                    cmdEditProp.Enabled = False
                    cmdDelProp.Enabled = False
                End If
            ElseIf strOption = "CheckIn/Out" Then

                ' blnCheckout is set to True on every visit to the CheckIn/Out page and is never
                ' reset in this handler.
                blnCheckout = True

                lblSelectedBar.Text = "Check In/Check Out"
                lblIcon.Image = imglstOption.Images(4)
                tcOptions.SelectedTabPageIndex = 4
            ElseIf strOption = "Repository" Then
                lblSelectedBar.Text = "Repository"
                lblIcon.Image = imglstOption.Images(5)
                tcOptions.SelectedTabPageIndex = 5

            ElseIf strOption = "Others" Then
                lblSelectedBar.Text = "Others"
                lblIcon.Image = imglstOption.Images(6)
                tcOptions.SelectedTabPageIndex = 6

            ElseIf strOption = "Index/OCR" Then
                ' The indexing status and the OCR counts are refreshed before the page is shown,
                ' so the label reflects the database at the moment of the visit.
                Call Index_Status()
                Call OCRCount_status()
                lblSelectedBar.Text = "Index/OCR"
                lblIcon.Image = imglstOption.Images(7)
                tcOptions.SelectedTabPageIndex = 7


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub Index_Status()
        Dim objindex As New ClsIndexing()
        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Counts container rows that are not deleted (filedeleteflag 'N'), split by ocr_flag: 2 gives
    ''' the OCR'ed count and 1 gives the pending count. For example, counts of 5 and 3 produce "5
    ''' files OCR’ed and 3 files pending to be OCR’ed." Errors are logged and the label keeps its
    ''' old text.
    ''' </summary>
    Public Sub OCRCount_status()
        Try
            Dim ocradd As String
            Dim ocrreq As String

            ocradd = objDB.cmdExecuteScalar("select count(ocr_flag) from container where ocr_flag=2 and filedeleteflag='N'", False)
            ocrreq = objDB.cmdExecuteScalar("select count(ocr_flag) from container where ocr_flag=1 and filedeleteflag='N'", False)

            lblOCRCount.Text = ocradd & " files OCR’ed and " & ocrreq & " files pending to be OCR’ed."

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

	''' <summary>
	''' Fills the Group and User tables of dsUserGroup, binds them to the two grids and sets up
	''' captions, widths, sorting and column moving. It then switches both panels to view-only: each
	''' View button is moved to its Delete button's X position, and the Add, Edit and Delete buttons
	''' are hidden.
	''' </summary>
	Private Sub Load_UserGroup()
		Try
			If dsUserGroup.Tables.Count = 0 Then
				dsUserGroup.Tables.Add("Group")
				dsUserGroup.Tables.Add("User")
			End If
			' All tables are cleared on every call, so repeat visits to the page start from an
			' empty DataSet before the two queries fill it.
			dsUserGroup.Tables.Clear()

			objDB.cmdDataset("Select GROUPID,GROUPNAME,GROUPDESC from GROUPMASTER order by GROUPNAME", dsUserGroup, "Group")
			' The table is looked up as "GROUP" although it is filled as "Group".
			' DataTableCollection lookup falls back to a case-insensitive match when only one
			' table matches.
			gdGroup.DataSource = dsUserGroup.Tables("GROUP")
			' A VisibleIndex of -1 hides the ID column from view but keeps it in the data, so
			' GetFocusedRowCellValue("GROUPID") still works.
			gvGroup.Columns("GROUPID").VisibleIndex = -1

			' Captions are set by position, so they depend on the column order of the SELECT
			' above: ID, name, description.
			gvGroup.Columns(1).Caption = "Name"
			gvGroup.Columns(2).Caption = "Description"

			gvGroup.OptionsSelection.EnableAppearanceFocusedCell = False

			gvGroup.Columns("GROUPNAME").Width = 100
			gvGroup.Columns("GROUPNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
			gvGroup.Columns("GROUPDESC").OptionsColumn.AllowSort = DefaultBoolean.False
			gvGroup.Columns("GROUPNAME").OptionsColumn.AllowMove = False
			gvGroup.Columns("GROUPDESC").OptionsColumn.AllowMove = False

            ' Edit and Delete are enabled only when a row is selected. The later block still hides
            ' both buttons.
            If gvGroup.SelectedRowsCount > 0 Then
                cmdEditGroup.Enabled = True
                cmdDeleteGroup.Enabled = True
            Else
                cmdEditGroup.Enabled = False
                cmdDeleteGroup.Enabled = False
            End If

			' Lists only users whose delflag is '1' and leaves out the signed-in user, whose ID is
			' in strUserId.
			objDB.cmdDataset("Select USERID,USERNAME,FULLNAME,USERDESC from USERMASTER where delflag='1' and userid <>'" & strUserId.Replace("'", "''") & "'order by USERNAME", dsUserGroup, "User")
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
			gvUser.Columns("USERDESC").OptionsColumn.AllowSort = DefaultBoolean.False
			gvUser.Columns("USERNAME").OptionsColumn.AllowMove = False
			gvUser.Columns("FULLNAME").OptionsColumn.AllowMove = False
			gvUser.Columns("USERDESC").OptionsColumn.AllowMove = False

            cmdAddGroup.Focus()

            ' Only X is copied, so the View button takes Delete's horizontal slot and keeps its
            ' own vertical position.
            cmdViewGroup.Location = New Point(cmdDeleteGroup.Location.X, cmdViewGroup.Location.Y)
            cmdViewGroup.Visible = True

            cmdAddGroup.Visible = False
            cmdEditGroup.Visible = False
            cmdDeleteGroup.Visible = False



            cmdViewUser.Location = New Point(cmdDeleteUser.Location.X, cmdViewUser.Location.Y)
            cmdViewUser.Visible = True

            cmdAddUser.Visible = False
            cmdEditUser.Visible = False
            cmdDeleteUser.Visible = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
	''' <summary>
	''' Opens frmGroup in mode 1 with an empty ID. On OK, a row built from the dialog's grId, grName
	''' and grDesc is appended to the local Group table without re-querying. The dialog is disposed
	''' in Finally even if adding the row fails.
	''' </summary>
	Private Sub cmdAddGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddGroup.Click
		Dim datRow As DataRow
		Dim objGroup As New frmGroup(1, "")
		Try
			If objGroup.ShowDialog = Windows.Forms.DialogResult.OK Then
				datRow = dsUserGroup.Tables("Group").NewRow
				datRow("GROUPID") = objGroup.grId
				datRow("GROUPNAME") = objGroup.grName
				datRow("GROUPDESC") = objGroup.grDesc
				dsUserGroup.Tables("Group").Rows.Add(datRow)
			End If
			objGroup.Close()
		Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
		Finally
			objGroup.Dispose()
		End Try
	End Sub
	''' <summary>
	''' Opens frmGroup in mode 2 for the focused GROUPID. On OK, only the name and description cells
	''' of the focused row are overwritten in the grid. The Using block disposes the dialog.
	''' </summary>
	Private Sub cmdEditGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditGroup.Click
		Try
			If gvGroup.SelectedRowsCount > 0 Then
				Using objGroup As New frmGroup(2, gvGroup.GetFocusedRowCellValue("GROUPID"))
				If objGroup.ShowDialog = Windows.Forms.DialogResult.OK Then
					gvGroup.SetFocusedRowCellValue(gvGroup.Columns("GROUPNAME"), objGroup.grName)
					gvGroup.SetFocusedRowCellValue(gvGroup.Columns("GROUPDESC"), objGroup.grDesc)
				End If
				objGroup.Close()
				End Using
			End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
		End Try
	End Sub
	''' <summary>
	''' Deletes the focused group through the DELGROUP procedure, passing a single parameter named
	''' gid, and then removes the selected rows from the grid.
	''' </summary>
	Private Sub cmdDeleteGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteGroup.Click
		Dim arlColumns, arlData As ArrayList
        Try

            If gvGroup.SelectedRowsCount > 0 Then
                Dim gId As String = gvGroup.GetFocusedRowCellValue(gvGroup.Columns("GROUPID"))
                ' StrComp returns 0 on a match. The group IDs GR01, GR02 and GR03 are refused with
                ' message A77 before any prompt is shown.
                If StrComp(gId, "GR01") = 0 OrElse StrComp(gId, "GR02") = 0 OrElse StrComp(gId, "GR03") = 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A77"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                If XtraMessageBox.Show(Message("A14") & " Group?", strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    arlColumns = New ArrayList
                    arlData = New ArrayList
                    arlColumns.Add("gid") : arlData.Add(gId)
                    objDB.storeProcedureNonQuery("DELGROUP", arlColumns, arlData)
                    gvGroup.DeleteSelectedRows()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Both lists are released whether or not the delete succeeded. They stay Nothing if no
            ' delete was attempted.
            arlColumns = Nothing : arlData = Nothing
        End Try

    End Sub


	''' <summary>
	''' Works like the group add but uses frmUser in mode 1, copying the ID, user name, full name
	''' and description into a new row of the User table.
	''' </summary>
	Private Sub cmdAddUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddUser.Click
		Dim datRow As DataRow
		Dim objUser As New frmUser(1, "")
		Try
			If objUser.ShowDialog = Windows.Forms.DialogResult.OK Then
				datRow = dsUserGroup.Tables("User").NewRow
				datRow("USERID") = objUser.urId
				datRow("USERNAME") = objUser.urUser
				datRow("FULLNAME") = objUser.urName
				datRow("USERDESC") = objUser.urDesc
				dsUserGroup.Tables("User").Rows.Add(datRow)
			End If
			objUser.Close()
		Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
		Finally
			objUser.Dispose()
		End Try
	End Sub
	''' <summary>
	''' Opens frmUser in mode 2 for the focused USERID. On OK, the user name, full name and
	''' description cells of the focused row are rewritten.
	''' </summary>
	Private Sub cmdEditUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditUser.Click
		Try
			If gvUser.SelectedRowsCount > 0 Then
				Using objUser As New frmUser(2, gvUser.GetFocusedRowCellValue("USERID"))
				If objUser.ShowDialog = Windows.Forms.DialogResult.OK Then
					gvUser.SetFocusedRowCellValue(gvUser.Columns("USERNAME"), objUser.urUser)
					gvUser.SetFocusedRowCellValue(gvUser.Columns("FULLNAME"), objUser.urName)
					gvUser.SetFocusedRowCellValue(gvUser.Columns("USERDESC"), objUser.urDesc)
				End If
				objUser.Close()
				End Using
			End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
		End Try
	End Sub
	''' <summary>
	''' The local strUserId hides the variable of the same name used in Load_UserGroup, so assigning
	''' it here never changes the signed-in user's ID.
	''' </summary>
	Private Sub cmdDeleteUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteUser.Click
		Dim strUserId As String
		Dim arlColumns, arlData As ArrayList
		Try
			If gvUser.SelectedRowsCount > 0 Then
				' The confirmation joins message A14 and message A78 with a carriage return. No is
				' the default button.
				If XtraMessageBox.Show(Message("A14") & " User?" & vbCr & Message("A78"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
					strUserId = gvUser.GetFocusedRowCellValue("USERID")
					arlColumns = New ArrayList : arlData = New ArrayList
					arlColumns.Add("uid") : arlData.Add(strUserId)
					' DELUSER receives two parameters, uid with the user's ID and intid with the
					' string "2", in that order.
					arlColumns.Add("intid") : arlData.Add("2")
					objDB.storeProcedureNonQuery("DELUSER", arlColumns, arlData)
					gvUser.DeleteSelectedRows()
				End If
			End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
		End Try
	End Sub

    ''' <summary>
    ''' Opens a read-only look at the focused group through frmGroup in mode 3. The result of
    ''' ShowDialog is ignored, so the grid is never changed.
    ''' </summary>
    Private Sub cmdViewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewGroup.Click
        Try
            If gvGroup.SelectedRowsCount > 0 Then
                Using objGroup As New frmGroup(3, gvGroup.GetFocusedRowCellValue("GROUPID"))
                objGroup.ShowDialog()
                objGroup.Close()
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the focused user through frmUser in mode 4, ignoring the result, so the user grid
    ''' stays as it is.
    ''' </summary>
    Private Sub cmdViewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewUser.Click
        Try
            If gvUser.SelectedRowsCount > 0 Then
                Using objUser As New frmUser(4, gvUser.GetFocusedRowCellValue("USERID"))
                objUser.ShowDialog()
                objUser.Close()
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checking this box clears chkDelFilesChkFold. The handler that clearing fires sees Checked as
    ''' False and does nothing, so the two handlers cannot loop.
    ''' </summary>
    Private Sub chkKeepFilesChkOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepFilesChkOut.CheckedChanged
        Try
            If chkKeepFilesChkOut.Checked Then
                chkDelFilesChkFold.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Double-click carries no position, so the point stored by the last MouseUp is hit-tested
    ''' instead. Only a hit on a data cell (RowCell) opens the profile editor, so clicks on headers
    ''' or empty space are ignored.
    ''' </summary>
    Private Sub gdProfile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdProfile.DoubleClick
        Try
            If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) Then

                ' A value of -999 in either coordinate skips the hit test. And evaluates both
                ' comparisons.
                If pt.X <> -999 And pt.Y <> -999 Then
                    Dim hi As GridHitInfo = New GridHitInfo()
                    hi = gvProfile.CalcHitInfo(pt)
                    If hi.HitTest.ToString = "RowCell" Then

                        cmdEditProf_Click(sender, e)
                    End If
                    hi = Nothing
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' gdProfile and gdProperty both write this one pt field, so it always holds the last mouse-up
    ''' point on whichever grid was clicked last.
    ''' </summary>
    Private Sub gdProfile_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdProfile.MouseUp
        pt = New Point(e.X, e.Y)
    End Sub

    Private Sub gdProperty_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdProperty.MouseUp
        pt = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Mirrors the profile double-click for the property grid. With the CREATEPROFILEPROPERTY
    ''' right, a double-click on a RowCell calls the property edit handler.
    ''' </summary>
    Private Sub gdProperty_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdProperty.DoubleClick
        Try
            If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) Then
                If pt.X <> -999 And pt.Y <> -999 Then
                    Dim hi As GridHitInfo = New GridHitInfo()
                    hi = gvProperty.CalcHitInfo(pt)
                    If hi.HitTest.ToString = "RowCell" Then

                        cmdEditProp_Click(sender, e)
                    End If
                    hi = Nothing
                End If


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of chkKeepFilesChkOut_CheckedChanged: checking this box clears the other one.
    ''' </summary>
    Private Sub chkDelFilesChkFold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelFilesChkFold.CheckedChanged
        Try
            If chkDelFilesChkFold.Checked Then
                chkKeepFilesChkOut.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
