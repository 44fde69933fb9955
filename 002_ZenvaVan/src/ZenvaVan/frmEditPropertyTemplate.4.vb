' Loads, shows and saves two kinds of template: audit templates, kept as a string of digit flags,
' and security templates, kept as a list of users or groups with twelve rights each. Both setup
' routines branch on blnfrmEditMode and, when editing, first read the TEMPLATEMASTER row for
' strTemplateID. They then fill the controls: the audit checkboxes from one flag string, or the
' shared dtRight table behind gdRight. For security templates, CreateTableSecurity must run before
' FillGridRight. The add, edit and remove buttons change dtRight in memory, and the save button
' turns its rows into comma-separated strings for a stored procedure.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraLayout
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Audit template"
    ''' <summary>
    ''' Packs the audit checkboxes into one string with one digit per box, '1' for checked and '0'
    ''' for cleared. The 22 positions follow the same order that AuditTemplateData reads back, so
    ''' the two methods must change together.
    ''' </summary>
    Private Function getAuditflags() As String
        Dim strAudit As String
        Try
            ' Bounds 0 to 21 give 22 slots. Convert.ToInt32 on a Boolean yields 1 or 0, so each
            ' slot holds exactly one character.
            Dim strReturn(21) As String
            strReturn(0) = Convert.ToInt32(chkSubsettings.Checked).ToString()
            strReturn(1) = Convert.ToInt32(chkView.Checked).ToString
            strReturn(2) = Convert.ToInt32(chkAdd.Checked).ToString
            strReturn(3) = Convert.ToInt32(chkCopy.Checked).ToString
            strReturn(4) = Convert.ToInt32(chkRoute.Checked).ToString
            strReturn(5) = Convert.ToInt32(chkRename.Checked).ToString
            strReturn(6) = Convert.ToInt32(chkMove.Checked).ToString
            strReturn(7) = Convert.ToInt32(chkCheckedin.Checked).ToString
            strReturn(8) = Convert.ToInt32(chkCheckedout.Checked).ToString
            strReturn(9) = Convert.ToInt32(chkVersion.Checked).ToString
            strReturn(10) = Convert.ToInt32(ChkAudit.Checked).ToString
            strReturn(11) = Convert.ToInt32(chkProfile.Checked).ToString
            strReturn(12) = Convert.ToInt32(chkSecurity.Checked).ToString
            strReturn(13) = Convert.ToInt32(chkChangedOwner.Checked).ToString
            strReturn(14) = Convert.ToInt32(chkMoved2Trash.Checked).ToString
            strReturn(15) = Convert.ToInt32(chkRestore.Checked).ToString
            strReturn(16) = Convert.ToInt32(chkPerDeleted.Checked).ToString
            strReturn(17) = Convert.ToInt32(chkExport.Checked).ToString
            strReturn(18) = Convert.ToInt32(chkScanned.Checked).ToString
            strReturn(19) = Convert.ToInt32(chkOverWrite.Checked).ToString
            strReturn(20) = Convert.ToInt32(chkPrint.Checked).ToString
            strReturn(21) = Convert.ToInt32(chkNotes.Checked).ToString
            ' With only View and Add checked, the result is "0110" followed by eighteen zeros, 22
            ' characters in all.
            strAudit = String.Concat(strReturn)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
        Return (strAudit)
    End Function
#End Region

    ''' <summary>
    ''' Shows the audit group. In add mode it blanks the name and description; in edit mode it loads
    ''' them, the flag digits and the lock state of the existing template.
    ''' </summary>
    Private Sub SetAuditTemplate()
        Try
            grpAuditTemplate.Visible = True
            Select Case blnfrmEditMode
                Case False
                    txtAuditTemplate.Text = ""
                    txtAuditTempDesc.Text = ""
                Case True
                    dsTemplate = New DataSet
                    ' Rows(0) is read directly below, so a template id with no TEMPLATEMASTER row
                    ' throws here and only the catch block's log and message follow.
                    dsTemplate = objDB.cmdDataset("Select * from TEMPLATEMASTER where TEMPLATEID = '" & Replace(strTemplateID, "'", "''") & "'")
                    txtAuditTemplate.Text = dsTemplate.Tables(0).Rows(0)("TEMPNAME")
                    txtAuditTempDesc.Text = IIf(IsDBNull(dsTemplate.Tables(0).Rows(0)("TEMPDESC")) = True, "", dsTemplate.Tables(0).Rows(0)("TEMPDESC"))
                    ' The checkboxes are set between loading the text and copying it into Tag, so
                    ' the Tag copies hold the values as stored.
                    AuditTemplateData(strTemplateID)
                    txtAuditTemplate.Tag = txtAuditTemplate.Text
                    txtAuditTempDesc.Tag = txtAuditTempDesc.Text
                    ' Option Strict Off lets the TEMPLOCK column convert to Boolean at run time; a
                    ' null in that column would fail the conversion and end up in the catch block.
                    chkPreventEditAudit.Checked = dsTemplate.Tables(0).Rows(0)("TEMPLOCK")
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets every audit checkbox from the AUDITFLG digits of the audittemplate row with the given
    ''' id. When there is no row, the boxes keep their current state.
    ''' </summary>
    Private Sub AuditTemplateData(Optional ByVal strAuditTemplate As String = Nothing)
        Try
            Dim dtFlag As New DataTable
            ' The audit template is looked up by the same id that keys TEMPLATEMASTER, as
            ' SetAuditTemplate passes strTemplateID.
            dtFlag = objDB.cmdDataTable("select AUDITFLG from audittemplate where AUDITTEMPID ='" & Replace(strAuditTemplate, "'", "''") & "'")
            If dtFlag.Rows.Count > 0 Then
                ' Index 0 holds the subsettings flag. Each Substring needs AUDITFLG to be at least 22
                ' characters long, and each character must be a digit, since any non-zero digit
                ' reads as checked. A short or non-numeric value throws at that position, so the
                ' checkboxes after it keep their old state.
                chkSubsettings.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(0, 1)))
                chkView.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(1, 1)))
                chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(2, 1)))
                chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(3, 1)))
                chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(4, 1)))
                chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(5, 1)))
                chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(6, 1)))
                chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(7, 1)))
                chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(8, 1)))
                chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(9, 1)))
                ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(10, 1)))
                chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(11, 1)))
                chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(12, 1)))
                chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(13, 1)))
                chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(14, 1)))
                chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(15, 1)))
                chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(16, 1)))
                chkExport.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(17, 1)))
                ' chkScanned is set after chkAdd, so its stored digit replaces anything the change
                ' handler copied from chkAdd while the earlier boxes were being set.
                chkScanned.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(18, 1)))
                chkOverWrite.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(19, 1)))
                chkPrint.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(20, 1)))
                chkNotes.Checked = Convert.ToBoolean(Convert.ToInt32(dtFlag.Rows(0)("AUDITFLG").ToString().Substring(21, 1)))
            End If
            dtFlag.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

#Region "Security"

    ''' <summary>
    ''' Saves the security template through one of two stored procedures: NEWSECURITYTEMPLATE in add
    ''' mode or UPDATESECURITYTEMPLATE in edit mode. On success it sets DialogResult to OK, which
    ''' closes a modally shown form; an exception is logged and leaves the form open.
    ''' </summary>
    Private Sub btnSecTempSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSecTempSave.Click
        Try
            Dim p_arrColumns As ArrayList
            Dim p_arrValue As ArrayList
            Dim p_arrOperation As ArrayList
            Dim p_arrDataType As ArrayList
            Dim p_arrSize As ArrayList
            ' The checks run in order: a non-blank name, no duplicate as judged by DuplicateCheck,
            ' and at least one row in the grid. The first failure shows its message and stops the
            ' save.
            If txtSecurityTemplate.Text.Trim() = "" Then
                XtraMessageBox.Show(Me, Message("A224"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) '"Enter valid Template name."
                txtSecurityTemplate.Focus()
                Return
            End If
            If DuplicateCheck() = True Then
                XtraMessageBox.Show(Me, Message("A220"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                txtSecurityTemplate.Focus()
                Return
            End If
            If gvRight.RowCount = 0 Then
                XtraMessageBox.Show(Me, Message("A322"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) 'Please assign user(s) to the template.
                Return
            End If
            If blnfrmEditMode = False Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                p_arrOperation = New ArrayList
                p_arrColumns = New ArrayList
                p_arrDataType = New ArrayList
                p_arrSize = New ArrayList
                ' Each parameter adds one entry to every list (arrParam, arrValue, p_arrOperation,
                ' p_arrDataType, p_arrSize), so entries for one parameter share the same index;
                ' p_arrColumns stays empty.
                arrParam.Add("SNAME")
                arrValue.Add(txtSecurityTemplate.Text)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(250)
                arrParam.Add("SDESC")
                arrValue.Add(txtSecTempDesc.Text)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(250)
                arrParam.Add("USERTEMP")
                arrValue.Add(1)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.Bit)
                p_arrSize.Add(1)
                arrParam.Add("TEMPLOCK")
                arrValue.Add(chkPreventEditSec.Checked)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.Bit)
                p_arrSize.Add(1)
                Dim strRightTemp, strUserList, strTempUser, strUserTemp As String
                Dim k, u As Integer
                strTempUser = ""
                strUserTemp = ""
                strUserList = ""
                ' Builds two parallel comma lists from dtRight: the GUIDs, and for each row its
                ' twelve rights digits. For example, rows A with rights "100000000000" and B with
                ' rights "110000000000" give "A,B" and "100000000000,110000000000".
                For k = 0 To dtRight.Rows.Count - 1
                    If strUserList.Trim() = "" Then
                        strUserList = dtRight.Rows(k)("GUID")
                    Else
                        strUserList = strUserList + "," + dtRight.Rows(k)("GUID")
                    End If
                    If strTempUser.Trim() = "" Then
                        ' Columns 2 to 13 hold the twelve rights, the same twelve positions that
                        ' FillGridRight cuts from Urights, so a saved template reloads into the
                        ' same columns.
                        For u = 2 To 13
                            strTempUser = strTempUser & dtRight.Rows(k).Item(u)
                        Next
                    Else
                        For u = 2 To 13
                            strUserTemp = strUserTemp & dtRight.Rows(k).Item(u)
                        Next
                        strTempUser = strTempUser & "," & strUserTemp
                        strUserTemp = ""
                    End If
                Next
                arrParam.Add("USERFLAG")
                ' A trailing comma is appended to both lists before they are passed, giving "A,B,"
                ' for the example above.
                arrValue.Add(strUserList & ",")
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                ' Here the parameter size is the list length plus one for the trailing comma; the
                ' edit branch uses a fixed 1000 instead.
                p_arrSize.Add(strUserList.Length + 1)
                arrParam.Add("RIGHTFLAG")
                arrValue.Add(strTempUser & ",")
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(strTempUser.Length + 1)
                arrParam.Add("UID")
                arrValue.Add(strUserId)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(6)
                ' SETEMPID is passed as null with operation code 2, unlike the code 1 used for
                ' every other parameter. In edit mode it carries strTemplateID with code 1.
                arrParam.Add("SETEMPID")
                arrValue.Add(DBNull.Value)
                p_arrOperation.Add(2)
                p_arrDataType.Add(SqlDbType.Char)
                p_arrSize.Add(10)
                objDB.storeProcedureNonQuery("NEWSECURITYTEMPLATE", arrParam, arrValue, p_arrOperation, p_arrColumns, p_arrDataType, p_arrSize)
            Else
                arrParam = New ArrayList
                arrValue = New ArrayList
                p_arrOperation = New ArrayList
                p_arrColumns = New ArrayList
                p_arrDataType = New ArrayList
                p_arrSize = New ArrayList
                arrParam.Add("SNAME")
                arrValue.Add(txtSecurityTemplate.Text)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(250)
                arrParam.Add("SDESC")
                arrValue.Add(txtSecTempDesc.Text)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(250)
                arrParam.Add("USERTEMP")
                arrValue.Add(1)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.Bit)
                p_arrSize.Add(1)
                arrParam.Add("TEMPLOCK")
                arrValue.Add(chkPreventEditSec.Checked)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.Bit)
                p_arrSize.Add(1)
                Dim strRightTemp, strUserList, strTempUser, strUserTemp As String
                Dim k, u As Integer
                strTempUser = ""
                strUserTemp = ""
                strUserList = ""
                For k = 0 To dtRight.Rows.Count - 1

                    ' In edit mode, rows whose first column is "GR0001" are left out of both the
                    ' user list and the rights list.
                    If Not dtRight.Rows(k)(0) = "GR0001" Then
                        If strUserList.Trim() = "" Then
                            strUserList = dtRight.Rows(k)("GUID")
                        Else
                            strUserList = strUserList + "," + dtRight.Rows(k)("GUID")
                        End If
                        If strTempUser.Trim() = "" Then
                            For u = 2 To 13
                                strTempUser = strTempUser & dtRight.Rows(k).Item(u)
                            Next
                        Else
                            For u = 2 To 13
                                strUserTemp = strUserTemp & dtRight.Rows(k).Item(u)
                            Next
                            strTempUser = strTempUser & "," & strUserTemp
                            strUserTemp = ""
                        End If
                    End If
                Next
                arrParam.Add("USERFLAG")
                arrValue.Add(strUserList & ",")
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(1000)
                arrParam.Add("RIGHTFLAG")
                arrValue.Add(strTempUser & ",")
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(1000)
                arrParam.Add("UID")
                arrValue.Add(strUserId)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.VarChar)
                p_arrSize.Add(6)
                arrParam.Add("SETEMPID")
                arrValue.Add(strTemplateID)
                p_arrOperation.Add(1)
                p_arrDataType.Add(SqlDbType.Char)
                p_arrSize.Add(10)
                objDB.storeProcedureNonQuery("UPDATESECURITYTEMPLATE", arrParam, arrValue, p_arrOperation, p_arrColumns, p_arrDataType, p_arrSize)
            End If
            ' arrParam and arrValue are form-level lists, so they are cleared once the procedure
            ' has run.
            arrParam.Clear()
            arrValue.Clear()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the security group and rebuilds dtRight before filling it. In add mode the grid starts
    ''' from FillGridRight with no id; in edit mode the name, description and lock come from
    ''' TEMPLATEMASTER and the users come from the stored template.
    ''' </summary>
    Private Sub SetSecurityTemplate()
        Try
            grpSecurityTemplate.Visible = True
            ' This must come first, so that FillGridRight appends to an empty dtRight that already
            ' sits in dsFileright.
            CreateTableSecurity()
            Select Case blnfrmEditMode
                Case False
                    txtSecurityTemplate.Text = ""
                    txtSecTempDesc.Text = ""
                    FillGridRight()
                Case True
                    dsTemplate = New DataSet
                    dsTemplate = objDB.cmdDataset("Select TEMPNAME,TEMPDESC,TEMPLOCK from TEMPLATEMASTER where TEMPLATEID = '" & Replace(strTemplateID, "'", "''") & "'")
                    txtSecurityTemplate.Text = dsTemplate.Tables(0).Rows(0)("TEMPNAME")
                    txtSecTempDesc.Text = IIf(IsDBNull(dsTemplate.Tables(0).Rows(0)("TEMPDESC")) = True, "", dsTemplate.Tables(0).Rows(0)("TEMPDESC"))
                    txtSecurityTemplate.Tag = txtSecurityTemplate.Text
                    txtSecTempDesc.Tag = txtSecTempDesc.Text
                    chkPreventEditSec.Checked = dsTemplate.Tables(0).Rows(0)("TEMPLOCK")
                    FillGridRight(strTemplateID)
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends one dtRight row per securitytemplate entry. Column 0 is the user or group id, column
    ''' 1 is its display name, and columns 2 to 13 are single rights digits. It then binds the grid
    ''' and sorts it by GUID and then User.
    ''' </summary>
    Private Sub FillGridRight(Optional ByVal strSecTempID As String = Nothing)
        Dim dtSecurityRight As New DataSet
        Dim drNewRow As DataRow

        Try
            Dim intFor As Integer
            Dim i As Integer
            ' The constant 'fid' column fills the second result column and is not read below; only
            ' USERID and Urights are used.
            objDB.cmdDataset("select securitytemplate.userid,'fid' as FID,securitytemplate.Urights from securitytemplate where securityid = '" & Replace(strSecTempID, "'", "''") & "'", dtSecurityRight, "RightTable")

            For intFor = 0 To dtSecurityRight.Tables(0).Rows.Count - 1

                drNewRow = dtRight.NewRow
                drNewRow(0) = dtSecurityRight.Tables("RightTable").Rows(intFor)("USERID")

                ' Ids starting with "UR" are users, whose names come from USERMASTER rows with
                ' delFlag '1'. Any other id is looked up as a group in GROUPMASTER.
                If dtSecurityRight.Tables("RightTable").Rows(intFor)("USERID").ToString.StartsWith("UR") Then
                    drNewRow(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & Replace(dtSecurityRight.Tables(0).Rows(intFor)("USERID").ToString(), "'", "''") & "' and delFlag='1'", False)
                Else
                    drNewRow(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Replace(dtSecurityRight.Tables(0).Rows(intFor)("USERID").ToString(), "'", "''") & "'", False)
                End If

                ' Each Urights value must be at least 12 characters long; a shorter one throws on
                ' Substring before the row is added.
                For i = 0 To 11
                    drNewRow(i + 2) = dtSecurityRight.Tables("RightTable").Rows(intFor)("Urights").ToString.Substring(i, 1)
                Next
                dtRight.Rows.Add(drNewRow)
            Next
            ' dsFileright.Tables(0) is dtRight, because CreateTableSecurity put it there, so the
            ' grid shows the rows added above.
            gdRight.DataSource = dsFileright.Tables(0)
            dtRight.DefaultView.Sort = "GUID,User"
            SecurityGridSetting(gvRight)

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            ' Finally disposes objDB.sqlcmd whether the load succeeded or failed.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Puts an empty dtRight into a fresh dsFileright. If dtRight already has columns, it keeps
    ''' that schema and only clears the rows; otherwise MakeSecurityTable builds it.
    ''' </summary>
    Private Sub CreateTableSecurity()
        Try
            dsFileright = New DataSet
            If dtRight.Columns.Count > 0 Then
                dtRight.Clear()
                ' A DataTable can belong to only one DataSet, so it is removed from its previous
                ' set before Tables.Add; otherwise Tables.Add throws.
                If dtRight.DataSet IsNot Nothing Then dtRight.DataSet.Tables.Remove(dtRight)
                dsFileright.Tables.Add(dtRight)
            Else
                dtRight = MakeSecurityTable()
                dsFileright.Tables.Add(dtRight)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' A left click on the User column header switches the user order within each GUID between
    ''' ascending and descending.
    ''' </summary>
    Private Sub gdRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRight.MouseUp
        Try
            ' Static locals keep their values between clicks on this form instance. SortOrder
            ' decides which of the two sorts the next click applies.
            Static SortOrder As Boolean = True
            Static SortOrder2 As Boolean = True
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If gvRight.CalcHitInfo(New System.Drawing.Point(e.X, e.Y)).InColumn Then
                    If gvRight.CalcHitInfo(New System.Drawing.Point(e.X, e.Y)).Column.Name = "colUser" Then
                        If SortOrder Then
                            dtRight.DefaultView.Sort = "GUID,User"
                            SortOrder = False
                        Else
                            dtRight.DefaultView.Sort = "GUID,User desc"
                            SortOrder = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shared handler of the audit event boxes: chkAll follows whether every box is on,
    ''' blnAlertSettingCheck whether any is on (the save needs one); a box whose editor Tag is "I"
    ''' carries chkAdd's state to chkScanned.
    ''' </summary>
    Private Sub ChkAudit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAudit.CheckedChanged, chkAdd.CheckedChanged, chkChangedOwner.CheckedChanged, chkCheckedin.CheckedChanged, chkCheckedout.CheckedChanged, chkCopy.CheckedChanged, chkMove.CheckedChanged, chkMoved2Trash.CheckedChanged, chkPerDeleted.CheckedChanged, chkProfile.CheckedChanged, chkRename.CheckedChanged, chkRestore.CheckedChanged, chkVersion.CheckedChanged, chkView.CheckedChanged, chkSecurity.CheckedChanged, chkRoute.CheckedChanged, chkExport.CheckedChanged, chkOverWrite.CheckedChanged, chkPrint.CheckedChanged, chkNotes.CheckedChanged
        Try
            ' The array lists 20 boxes. chkSubsettings and chkScanned are not in it, so they
            ' affect neither chkAll nor blnAlertSettingCheck.
            Dim boxes() As DevExpress.XtraEditors.CheckEdit = {chkAdd, ChkAudit, chkCheckedin, chkCheckedout, chkCopy, chkMove, chkMoved2Trash, chkPerDeleted, chkProfile, chkRename, chkRestore, chkVersion, chkView, chkSecurity, chkChangedOwner, chkRoute, chkExport, chkOverWrite, chkPrint, chkNotes}
            chkAll.Checked = boxes.All(Function(c) c.Checked)
            blnAlertSettingCheck = boxes.Any(Function(c) c.Checked)
            ' With Option Strict Off, the Tag comparison is late-bound; a box with no Tag compares
            ' unequal to "I" and skips the copy.
            If CType(sender, DevExpress.XtraEditors.CheckEdit).Properties.Tag = "I" Then
                chkScanned.Checked = chkAdd.Checked
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' Adds a user or group with its rights (FrmSecurity) to the security template's grid.
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' The new row is created from dtRight's schema and handed to FrmSecurity to fill in.
            ' It joins the table only if the dialog returns OK.
            Dim drRight As DataRow = dtRight.NewRow
            Using frmSec As New FrmSecurity(Security.Newcabinet, dtRight, "A", drRight, True)
                If frmSec.ShowDialog() = DialogResult.OK Then
                    ' AcceptChanges marks the new row as unchanged, so a later RejectChanges in
                    ' cmdEdit_Click keeps it.
                    dtRight.Rows.Add(drRight)
                    dtRight.AcceptChanges()
                    gdRight.DataSource = dsFileright.Tables(0)
                    dtRight.DefaultView.Sort = "GUID,User"
                    SecurityGridSetting(gvRight)
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' Changes the rights of the first selected user or group; Cancel takes the changes back.
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Try
            If gvRight.GetSelectedRows.Count = 0 Then Exit Sub
            ' Accepting first makes the later RejectChanges undo only what this dialog changed,
            ' not earlier additions or removals.
            dtRight.AcceptChanges()
            ' Single quotes in the GUID are doubled for the Select filter. drRight(0) is then used
            ' directly, so the selected grid row's GUID must match a row in dtRight.
            Dim drRight() As DataRow = dtRight.Select("GUID = '" & gvRight.GetRowCellValue(gvRight.GetSelectedRows(0), "GUID").ToString.Replace("'", "''") & "'")
            Using frmSec As New FrmSecurity(Security.Newcabinet, dtRight, "E", drRight(0), True)
                If frmSec.ShowDialog() = DialogResult.OK Then
                    dtRight.DefaultView.Sort = "GUID,User"
                Else
                    dtRight.RejectChanges()
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected grid rows from dtRight. AcceptChanges makes the removal final, so a
    ''' later RejectChanges in cmdEdit_Click cannot bring them back.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        gvRight.DeleteSelectedRows()
        dtRight.AcceptChanges()
    End Sub

    ' The User column shows the user (image 0) or group (image 1) icon before the name.
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        If e.Column.Name <> "colUser" Then Exit Sub
        ' The name is drawn 16 pixels to the right of the icon on one line, trimmed with an
        ' ellipsis when the cell is too narrow.
        Using sf As New StringFormat With {.FormatFlags = StringFormatFlags.NoWrap, .Trimming = StringTrimming.EllipsisCharacter}
        e.Graphics.DrawImage(imgUser.Images(If(gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString.StartsWith("UR"), 0, 1)), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
        e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, New RectangleF(e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height), sf)
        End Using
        ' Handled stops the grid's own drawing, so the cell text does not appear twice.
        e.Handled = True
    End Sub
End Class
End Namespace
