' These save routines write a file's or folder's profile values and audit-trail flags to the
' Firebird database, and the event handlers keep the audit check boxes consistent with the "all"
' box. UpdateProfile branches on the two-character prefix of strFileFolderID. For "FL" it replaces
' the file's FILEPROFILE rows and pushes the new values into the main window's tabs and grid. For
' "FD" it passes the selected profiles and the default to the UPDATEFOLDERPROFILE stored
' procedure. SetAuditSettings loads the stored audit flags into the boxes, and UpdateAudittrail
' saves them. Form-level flags (blnProfile, blnAudittrail, blnSecurity, blnRollback) carry pending
' or failed work back to the caller.
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Save functions "
    ''' <summary>
    ''' Returns True both on success and on the early exits for a missing required value or missing
    ''' folder selection; callers tell these apart through blnProfile and blnNoProfile. If the
    ''' prefix is neither "FL" nor "FD", neither branch runs and the result stays False.
    ''' </summary>
    Private Function UpdateProfile() As Boolean
        If strFileFolderID.Substring(0, 2) = "FL" Then
            Try
                UpdateProfile = True
                ' The first loop reads blnrqdfld after each ChkFldEntered call, so it is cleared
                ' here to stop a flag left from an earlier run from ending this one.
                blnrqdfld = False
                Dim introw As Integer = 0

                ' The profile id is looked up by the combo's display name, with each single quote
                ' doubled, so a name such as A'B is sent as 'A''B'.
                strProfid = objDB.cmdExecuteScalar("select profileid from profile where profilename= '" & Replace(cmbProfile.Text, "'", "''") & "'", False)
                ' This first pass only validates every row. Nothing is deleted until all rows
                ' pass, so a missing required value leaves the stored FILEPROFILE rows untouched.
                For introw = 0 To gvProfile.RowCount - 1
                    strPropVal = ""
                    strPropid = ""
                    strDataType = ""
                    strPropid = gvProfile.GetRowCellValue(introw, "PROPERTYID")
                    ' Column 1 holds the entered value; a DBNull or whitespace-only cell is
                    ' treated as an empty string.
                    If ((gvProfile.GetRowCellValue(introw, gvProfile.Columns(1)) Is DBNull.Value) Or gvProfile.GetRowCellValue(introw, gvProfile.Columns(1)).ToString.Trim = "") Then
                        strPropVal = ""
                    Else
                        strPropVal = Trim(CStr(gvProfile.GetRowCellValue(introw, gvProfile.Columns(1))))
                    End If

                    strDataType = gvProfile.GetRowCellValue(introw, "DATATYPE")
                    ChkFldEntered(introw, strPropVal)
                    ' On a missing required value the function returns True but leaves blnProfile
                    ' set, so the profile stays marked as unsaved and nothing is written.
                    If blnrqdfld Then
                        blnProfile = True
                        UpdateProfile = True
                        Exit Function
                    End If
                Next
                Dim delete_SQL As String
                ' All existing rows for the file are removed and one row per grid line is inserted
                ' below, including lines whose value is blank.
                delete_SQL = "delete  from FILEPROFILE where FILEID= '" & strFileFolderID & "'"
                objDB.cmdExecuteNonQuery(delete_SQL, Nothing, Nothing)
                Dim month, year, day As String
                For introw = 0 To gvProfile.RowCount - 1
                    Dim intCount As Integer
                    strPropVal = Nothing
                    strPropid = Nothing
                    strDataType = Nothing
                    strPropid = gvProfile.GetRowCellValue(introw, "PROPERTYID")
                    If ((gvProfile.GetRowCellValue(introw, gvProfile.Columns(1)) Is DBNull.Value) Or gvProfile.GetRowCellValue(introw, gvProfile.Columns(1)).ToString.Trim = "") Then
                        strPropVal = ""
                    Else
                        strPropVal = Trim(CStr(gvProfile.GetRowCellValue(introw, gvProfile.Columns(1))))
                    End If
                    strDataType = gvProfile.GetRowCellValue(introw, "DATATYPE")
                    ' If the data type is date, store the date in mm/dd/yyyy format irrespective of the user settings.
                    If strDataType = "Date" Then
                        ' Check the value before converting it into date.
                        If (strPropVal <> Nothing Or strPropVal.Trim <> "") Then
                            Dim dtdate As New DateTime()
                            dtdate = CDate(strPropVal)
                            month = dtdate.Month.ToString
                            year = dtdate.Year.ToString
                            day = dtdate.Day.ToString

                            ' Month and Day ToString give no leading zero, so padding is added by
                            ' hand: month 7 and day 3 become "07/03/" followed by the year.
                            If dtdate.Month < 10 Then
                                month = "0" & dtdate.Month
                            End If
                            If dtdate.Day < 10 Then
                                day = "0" & dtdate.Day
                            End If

                            strPropVal = month & "/" & day & "/" & year
                        End If
                    End If
                    strProf = "insert into FILEPROFILE (FILEID,PROPERTYID,PROPERTYVALUE,PROFILEID)" _
                    & "values ('" & strFileFolderID & "', '" & strPropid & "', '" & Replace(strPropVal, "'", "''") & "', '" & strProfid & "') "
                    objDB.cmdExecuteNonQuery(strProf, Nothing, Nothing)
                    ' After the insert, a date value is reset to the grid's original text, so the
                    ' main grid below shows the user's own format rather than the stored
                    ' MM/dd/yyyy form.
                    If strDataType = "Date" Then
                        If ((gvProfile.GetRowCellValue(introw, gvProfile.Columns(1)) Is DBNull.Value) Or gvProfile.GetRowCellValue(introw, gvProfile.Columns(1)).ToString.Trim = "") Then
                            strPropVal = ""
                        Else
                            strPropVal = Trim(CStr(gvProfile.GetRowCellValue(introw, gvProfile.Columns(1))))
                        End If
                    End If
                    ' Non-empty text values are added to the PROPERTYVALUE list for this property,
                    ' unless propval_exists already finds them.
                    If strDataType = "Text" Then
                        'Method to Check if the Property Value already Exists;
                        If Not (strPropVal = "" Or strPropVal Is DBNull.Value Or strPropVal = Nothing) Then
                            If Not propval_exists(strPropVal, strPropid) Then
                                ' Because this block runs only when strDataType is "Text", the
                                ' flag written here is 1.
                                If Equals(strDataType, "Static") Then
                                    intpflag = 0
                                Else
                                    intpflag = 1
                                End If
                                ' The new PID comes from Max_ID over the PROPERTYVALUE table, and
                                ' the insert uses that value.
                                intPID = Max_ID("PID", "PROPERTYVALUE")
                                objDB.cmdExecuteNonQuery("insert into PROPERTYVALUE (PROPERTYID,PROPERTYVALUE, PROPERTYFLAG,PID)" &
                                 " values ('" & strPropid & "','" & Replace(strPropVal, "'", "''") & "','" & intpflag & "','" & intPID & "')", Nothing, Nothing)
                            End If
                        End If
                    End If
                    Dim blnIsAvailable As Boolean = False
                    ' The main window is refreshed only if its active grid has a column whose
                    ' caption matches this row's PROPERTYNAME; property ids are not compared.
                    For intCount = 0 To objMain.gvActiveView.Columns.Count - 1
                        ' Check the property name instead of the property id.
                        If objMain.gvActiveView.Columns(intCount).Caption = gvProfile.GetRowCellValue(introw, "PROPERTYNAME").ToString Then
                            blnIsAvailable = True
                            Exit For
                        End If
                    Next
                    If blnIsAvailable = True Then
                        ' The parent directory of the edited item's path is used to find the tab
                        ' that lists this item.
                        Dim strActivefilepath As String = System.IO.Path.GetDirectoryName(drObj.Item("Path").ToString)
                        For i As Int16 = 0 To objMain.tcMain.TabPages.Count - 1
                            If (strFileFolderID = objMain.tcMain.TabPages(i).Tag) Then
                                ' The tab tagged with this item's id gets an icon offset from the
                                ' picker: selection 2 gives image index 23.
                                objMain.tcMain.TabPages(i).ImageIndex = imgIcon.SelectedIndex + 21
                            End If
                            If (objMain.tcMain.TabPages(i).Tag = drObj.Item("Path")) Then
                                objMain.tcMain.TabPages(i).Text = strFileName.Trim
                            End If
                            ' For the tab showing the parent folder, EditHashTable is called with
                            ' that folder's name.
                            If (objMain.tcMain.TabPages(i).Tag = strActivefilepath) Then
                                EditHashTable(System.IO.Path.GetFileName(strActivefilepath), True)
                            End If
                        Next
                        ' A grid row is updated only when the selected tab is the parent folder,
                        ' "<Search>" or "DV".
                        If (objMain.tcMain.SelectedTabPage.Tag = strActivefilepath Or objMain.tcMain.SelectedTabPage.Tag = "<Search>" Or objMain.tcMain.SelectedTabPage.Tag = "DV") Then
                            Dim startInt As Int16
                            ' Search and "DV" grids are scanned from row 0, and a folder grid from
                            ' row 1, so the first row of a folder grid is never matched.
                            If (objMain.tcMain.SelectedTabPage.Tag = "<Search>" Or objMain.tcMain.SelectedTabPage.Tag = "DV") Then
                                startInt = 0
                            Else
                                startInt = 1
                            End If

                            For i As Int16 = startInt To objMain.gvActiveView.RowCount - 1
                                ' The first row whose Name equals the edited item's name gets the
                                ' new value in the column named after the property, then the scan
                                ' stops.
                                If objMain.gvActiveView.GetRowCellValue(i, "Name") = drObj.Item("Name") Then
                                    objMain.gvActiveView.SetRowCellValue(i, gvProfile.GetRowCellValue(introw, "PROPERTYNAME").ToString, strPropVal)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
                ' The audit event is written once after every row is saved, and blnProfile is then
                ' cleared to mark the profile as saved.
                AddEvent(strFileFolderID, AuditEvent.ChangedProfile, False)
                blnProfile = False
                UpdateProfile = True
                Exit Function
            Catch objExp As Exception
                WriteLog(objExp.ToString)
                If Show_Error = True Then
                    MessageBox.Show(objExp.ToString)
                End If
                ' blnRollback tells the caller that the save failed part way; the function returns
                ' False.
                blnRollback = True
                UpdateProfile = False
            End Try
        End If

        If strFileFolderID.Substring(0, 2) = "FD" Then
            Try
                UpdateProfile = True
                ' blnNoProfile is set only by the two checks below, which let the caller tell a
                ' missing selection apart from a failure.
                blnNoProfile = False
                Dim i As Integer = 0
                Dim intcount As Integer = 0, strname As String = Nothing, Default_val As String = Nothing
                For i = 0 To gvProfile.RowCount - 1
                    ' Column 0 marks the profiles chosen for the folder with "1". At least one is
                    ' required, otherwise message A92 is shown and the function exits with
                    ' blnProfile and blnNoProfile set.
                    If gvProfile.GetRowCellValue(i, gvProfile.Columns(0)) = "1" Then
                        intcount = intcount + 1
                    End If
                Next
                If intcount = 0 Then
                    XtraMessageBox.Show(Message("A92"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnProfile = True
                    blnNoProfile = True
                    Exit Function
                End If
                intcount = 0
                For i = 0 To gvProfile.RowCount - 1
                    ' Column 4 marks the default profile with "1"; if none is marked, message A93
                    ' is shown and the same flags are set.
                    If gvProfile.GetRowCellValue(i, gvProfile.Columns(4)) = "1" Then
                        intcount = intcount + 1
                    End If
                Next
                If intcount = 0 Then
                    XtraMessageBox.Show(Message("A93"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnProfile = True
                    blnNoProfile = True
                    Exit Function
                End If
                ' The column 1 values of chosen rows are joined with no separator, so "P1" and
                ' "P2" give "P1P2". If several rows are marked default, the last one wins.
                For i = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(i, gvProfile.Columns(0)) = "1" Then
                        strname = strname & gvProfile.GetRowCellValue(i, gvProfile.Columns(1))
                    End If
                    If gvProfile.GetRowCellValue(i, gvProfile.Columns(4)) = "1" Then
                        Default_val = CStr(gvProfile.GetRowCellValue(i, gvProfile.Columns(1)))
                    End If
                Next
                ' OPT is 0 when chkProfileSub is unchecked or chkProfile is indeterminate, and 1
                ' otherwise. The name list and value list are matched by position.
                If chkProfileSub.CheckState = CheckState.Unchecked Or chkProfile.CheckState = CheckState.Indeterminate Then
                    Dim cmdName_stored As New ArrayList()
                    cmdName_stored.Add("OPT")
                    cmdName_stored.Add("FLDID")
                    cmdName_stored.Add("PRFIDS")
                    cmdName_stored.Add("DEFA")
                    cmdName_stored.Add("CUID")
                    Dim arlValues As New ArrayList()
                    arlValues.Add(0)
                    arlValues.Add(strFileFolderID)
                    arlValues.Add(strname)
                    arlValues.Add(Default_val)
                    arlValues.Add(strUserId)
                    objDB.storeProcedureNonQuery("UPDATEFOLDERPROFILE", cmdName_stored, arlValues)
                    UpdateProfile = True
                    Exit Function
                End If
                Dim cmdName_stored1 As New ArrayList()
                cmdName_stored1.Add("OPT")
                cmdName_stored1.Add("FLDID")
                cmdName_stored1.Add("PRFIDS")
                cmdName_stored1.Add("DEFA")
                cmdName_stored1.Add("CUID")
                Dim arlValues1 As New ArrayList()
                arlValues1.Add(1)
                arlValues1.Add(strFileFolderID)
                arlValues1.Add(strname)
                arlValues1.Add(Default_val)
                arlValues1.Add(strUserId)
                objDB.storeProcedureNonQuery("UPDATEFOLDERPROFILE", cmdName_stored1, arlValues1)
                UpdateProfile = True
            Catch ex As Exception
                WriteLog(ex.ToString)
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
                blnRollback = True
                UpdateProfile = False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Saves the flag string built by getAuditflags through clsVer_Audit. blnAudittrail is cleared
    ''' only on success, and a failure sets blnRollback and returns False.
    ''' </summary>
    Private Function UpdateAudittrail() As Boolean
        Dim objAudit As New clsVer_Audit
        Try
            Dim strAudit As String = getAuditflags()
            objAudit.Save_AuditTrail(strFileFolderID, strAudit)
            UpdateAudittrail = True
            blnAudittrail = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
            blnRollback = True
            UpdateAudittrail = False
        Finally
            ' This only drops the local reference; it does not close or release anything else.
            objAudit = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Marks security as changed and enables Apply so the change can be saved.
    ''' </summary>
    Private Sub chkSecSub_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSecSub.CheckedChanged
        Me.CmdApply.Enabled = True
        blnSecurity = True
    End Sub
    ''' <summary>
    ''' Checking the box sets all seventeen audit boxes. Unchecking clears them only when each box
    ''' in the test was still checked. That test covers every box except chkScanned.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAll.CheckedChanged
        blnAudittrail = True
        Try
            If Me.chkAll.Checked = True Then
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
            Else
                ' This guard matters because the shared handler unchecks this box whenever one
                ' audit box is cleared. For example, if chkCopy is unticked, that handler sets
                ' chkAll to False and this handler runs again. Because chkCopy is now False, the
                ' test fails and the other boxes keep their state.
                If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And _
                chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True _
                And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True _
                 And chkChangedOwner.Checked = True And chkRoute.Checked = True Then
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
                End If
            End If
        Catch objExp As Exception
            WriteLog(objExp.ToString)
            If Show_Error = True Then
                MessageBox.Show(objExp.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Handles every audit box except chkScanned, and also handles chkSubsettings. It checks chkAll
    ''' only when all sixteen boxes in the test are checked. While chkAll's own handler sets the
    ''' boxes one at a time, this handler unchecks chkAll and checks it again when the last box in
    ''' the test is set.
    ''' </summary>
    Private Sub chkAdd_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkAudit.CheckedChanged, chkVersion.CheckedChanged, chkSubsettings.CheckedChanged, chkView.CheckedChanged, chkRoute.CheckedChanged, chkRestore.CheckedChanged, chkRename.CheckedChanged, chkPerDeleted.CheckedChanged, chkProfile.CheckedChanged, chkMoved2Trash.CheckedChanged, chkCheckedout.CheckedChanged, chkMove.CheckedChanged, chkCopy.CheckedChanged, chkCheckedin.CheckedChanged, chkChangedOwner.CheckedChanged, chkSecurity.CheckedChanged, chkAdd.CheckedChanged
        Try
            If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And _
                chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True _
                And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True _
                 And chkChangedOwner.Checked = True And chkRoute.Checked = True Then
                chkAll.Checked = True
            Else
                chkAll.Checked = False
            End If
            CmdApply.Enabled = True
            blnAudittrail = True
        Catch objExp As Exception
            WriteLog(objExp.ToString)
            If Show_Error = True Then
                MsgBox(objExp.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Setting each box fires the shared handler, which sets blnAudittrail. The flag is cleared
    ''' only after a successful read, so loading the stored settings does not count as a user
    ''' change.
    ''' </summary>
    Private Sub SetAuditSettings()
        blnAudittrail = True
        Dim objReader As FbDataReader = Nothing
        Try
            sqlStr = "select subsettings,Aadd,acopy,amove,changesecurity,changeowner,aviewed,arename,movedtotrash,arestored,versionchanged,ascanned,arouted," & _
                    "checkedin,checkedout,profilechanged,permanentdeleted,subsettings,changeaudit from audittrail"
            ' The query is filtered by folderid or fileid according to the prefix; any other
            ' prefix adds no where clause.
            If strFileFolderID.Substring(0, 2) = "FD" Then
                sqlStr = sqlStr & " where folderid='" & strFileFolderID & "'"
            ElseIf strFileFolderID.Substring(0, 2) = "FL" Then
                sqlStr = sqlStr & " where fileid='" & strFileFolderID & "'"
            End If

            objReader = objDB.cmdExecuteReader(sqlStr)
            ' Each row overwrites the boxes, so the last row read wins. A value other than "0" or
            ' "1", such as NULL read as an empty string, leaves that box as it was.
            While objReader.Read
                If Convert.ToString(objReader("aadd")) = "0" Then
                    chkAdd.Checked = False
                ElseIf Convert.ToString(objReader("aadd")) = "1" Then
                    chkAdd.Checked = True
                End If
                If Convert.ToString(objReader("acopy")) = "0" Then
                    chkCopy.Checked = False
                ElseIf Convert.ToString(objReader("acopy")) = "1" Then
                    chkCopy.Checked = True
                End If
                If Convert.ToString(objReader("amove")) = "0" Then
                    chkMove.Checked = False
                ElseIf Convert.ToString(objReader("amove")) = "1" Then
                    chkMove.Checked = True
                End If
                If Convert.ToString(objReader("changesecurity")) = "0" Then
                    chkSecurity.Checked = False
                ElseIf Convert.ToString(objReader("changesecurity")) = "1" Then
                    chkSecurity.Checked = True
                End If
                If Convert.ToString(objReader("changeowner")) = "0" Then
                    chkChangedOwner.Checked = False
                ElseIf Convert.ToString(objReader("changeowner")) = "1" Then
                    chkChangedOwner.Checked = True
                End If
                If Convert.ToString(objReader("aviewed")) = "0" Then
                    chkView.Checked = False
                ElseIf Convert.ToString(objReader("aviewed")) = "1" Then
                    chkView.Checked = True
                End If
                If Convert.ToString(objReader("arename")) = "0" Then
                    chkRename.Checked = False
                ElseIf Convert.ToString(objReader("arename")) = "1" Then
                    chkRename.Checked = True
                End If
                If Convert.ToString(objReader("movedtotrash")) = "0" Then
                    chkMoved2Trash.Checked = False
                ElseIf Convert.ToString(objReader("movedtotrash")) = "1" Then
                    chkMoved2Trash.Checked = True
                End If
                If Convert.ToString(objReader("arestored")) = "0" Then
                    chkRestore.Checked = False
                ElseIf Convert.ToString(objReader("arestored")) = "1" Then
                    chkRestore.Checked = True
                End If
                If Convert.ToString(objReader("versionchanged")) = "0" Then
                    chkVersion.Checked = False
                ElseIf Convert.ToString(objReader("versionchanged")) = "1" Then
                    chkVersion.Checked = True
                End If
                If Convert.ToString(objReader("ascanned")) = "0" Then
                    chkScanned.Checked = False
                ElseIf Convert.ToString(objReader("ascanned")) = "1" Then
                    chkScanned.Checked = True
                End If
                If Convert.ToString(objReader("arouted")) = "0" Then
                    chkRoute.Checked = False
                ElseIf Convert.ToString(objReader("arouted")) = "1" Then
                    chkRoute.Checked = True
                End If
                If Convert.ToString(objReader("checkedin")) = "0" Then
                    chkCheckedin.Checked = False
                ElseIf Convert.ToString(objReader("checkedin")) = "1" Then
                    chkCheckedin.Checked = True
                End If
                If Convert.ToString(objReader("checkedout")) = "0" Then
                    chkCheckedout.Checked = False
                ElseIf Convert.ToString(objReader("checkedout")) = "1" Then
                    chkCheckedout.Checked = True
                End If
                If Convert.ToString(objReader("profilechanged")) = "0" Then
                    chkProfile.Checked = False
                ElseIf Convert.ToString(objReader("profilechanged")) = "1" Then
                    chkProfile.Checked = True
                End If
                If Convert.ToString(objReader("permanentdeleted")) = "0" Then
                    chkPerDeleted.Checked = False
                ElseIf Convert.ToString(objReader("permanentdeleted")) = "1" Then
                    chkPerDeleted.Checked = True
                End If
                If Convert.ToString(objReader("changeaudit")) = "0" Then
                    ChkAudit.Checked = False
                ElseIf Convert.ToString(objReader("changeaudit")) = "1" Then
                    ChkAudit.Checked = True
                End If
            End While
            ' The reader is closed and the shared objDB.fbCmd disposed on success; the catch block
            ' does the same, guarded against a reader that was never opened or is already closed.
            objReader.Close()
            objDB.fbCmd.Dispose()
            blnAudittrail = False
        Catch objExp As Exception
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objDB.fbCmd IsNot Nothing Then objDB.fbCmd.Dispose()
            WriteLog(objExp.ToString)
            If Show_Error = True Then
                MessageBox.Show(objExp.ToString)
            End If
        End Try

    End Sub
#End Region

End Class
End Namespace
