' Validates the new-folder wizard's inputs on Finish, sends them to the NEWFOLDER stored procedure
' in one call, then calls ADDSECTION once for each section row, all inside a database transaction.
' Validation runs first and stops at the first problem, switching to the tab page that holds it.
' Parameters are built as parallel lists of names, values, kinds, SQL types and sizes, so each
' entry must land at the same position in every list. NEWFOLDER returns the folder id that links
' the sections. After commit, the main explorer tree is refreshed and, when this handler owned the
' transaction, the new folder's node is focused.
Imports ZenvaVan.MainModule
Imports System.Data.SqlClient
Imports GalbeRio
Imports DevExpress.XtraTreeList.Nodes
Imports TaskScheduler

Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Private RepoPict As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public dtProfile As New DataTable
    ''' <summary>
    ''' Rights rows read on Finish: column 0 is compared with "GR0001", the GUID column feeds
    ''' USERVALUE, and columns 2 to 13 are joined into RIGHTVALUE.
    ''' </summary>
    Dim dtRight As New DataTable
    Dim dsFileright As New DataSet
    Dim dsUser As New DataSet
    Dim StrDelete As String = ""
    Dim blnFirst As Boolean = False
    Dim strtempuserid As String = ""
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    ''' <summary>
    ''' Its first table, when present, lists assigned properties; on Finish its propertyid and
    ''' OrderId columns are read in row order.
    ''' </summary>
    Public dsAssgProp As New DataSet
    Public dtSection As New DataTable
    Dim CurrentColorIndex As Integer = 0
    Private clrEdit As New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    ''' <summary>
    ''' When True, Finish requires an alert name, a user email address and both SMTP alert switches,
    ''' and it sends the alert flags. When False, Finish refuses a typed alert name and the alert
    ''' subsettings box.
    ''' </summary>
    Private blnEmailAlertSettingCheck As Boolean = False
    ''' <summary>
    ''' When False and no audit template is chosen, Finish refuses inherited audit subsettings and
    ''' sends the fixed audit template id "AT00000001".
    ''' </summary>
    Private blnAuditSettingCheck As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs every check before touching the database, so a failed check leaves nothing written. On
    ''' success the dialog result is OK. On failure the dialog stays open and the transaction is
    ''' undone if this handler began it.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        ' Set True only when this handler opened the transaction. Only then does it commit, roll
        ' back or move tree focus; a transaction opened by a caller is left for that caller to
        ' finish.
        Dim blnParentTran As Boolean
        Try
            Dim intCount As Integer
            If txtName.Text.Trim() = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A20"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                tabbctrlNew.SelectedTabPageIndex = 0
                txtName.Focus()
                Exit Sub
            End If

            ' Works on the trimmed name: any of / \ : * ? " < > | or a leading dot blocks it.
            If Checkstring(txtName.Text.Trim(), "/\:*?""<>|") OrElse txtName.Text.Trim().StartsWith(".") Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A62") & ControlChars.NewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tabbctrlNew.SelectedTabPageIndex = 0
                txtName.Focus()
                Exit Sub
            End If

            ' Upper-cases both sides, so "Reports" clashes with "REPORTS", and checks only folders
            ' whose FOLDERHEADER is null. Quotes are doubled, so A'B is sent as A''B. A result of
            ' "-1" is treated as no match.
            If (objDB.cmdExecuteScalar("select FOLDERNAME from FOLDERSTRUCTURE where Upper(FOLDERNAME) = '" & Replace(UCase(Trim(txtName.Text)), "'", "''") & "' and FOLDERHEADER  Is Null", False)) <> "-1" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A23") + " '" + Trim(txtName.Text) + "' " + Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tabbctrlNew.SelectedTabPageIndex = 0
                txtName.Focus()
                Exit Sub
            End If


            ' Ticking a template box without picking a template stops here; each template check
            ' selects its own tab (1, 2 or 3).
            If chkFromTempProfile.Checked Then  ''chk profile and load profile
                If lkupProfieTemplate.EditValue = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A260") + " Profile Template", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 1
                    Exit Sub
                End If
            End If

            If chkFromTempSec.Checked Then  ''chk Security and load security
                If lkupSecurityTemplate.EditValue = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A260") + " Security Template", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 2
                    Exit Sub
                End If
            End If

            If chkFromTempAudit.Checked Then  ''chk AUdit and load audit
                If lkupAuditTemplate.EditValue = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A260") + " Audit Template", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 3
                    Exit Sub
                End If
            Else
                ' Without an audit template, inheriting audit subsettings is allowed only when the
                ' audit setting flag is on.
                If blnAuditSettingCheck = False AndAlso chkSubsettings.Checked = True Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A280"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 3
                    Exit Sub
                End If
            End If

            ' Alert checks run in a fixed order: name, the current user's email, then the two SMTP
            ' switches. All of them report on tab 5.
            If blnEmailAlertSettingCheck = True Then
                If txtEmailAlertName.Text.Trim() = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A217"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtEmailAlertName.Focus()
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If strUserEmail = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A231"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtEmailAlertName.Focus()
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If SMTPSettings.EnableEmailAlerts = False Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A269"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtEmailAlertName.Focus()
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If SMTPSettings.ClientSideAlert = False Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A270"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtEmailAlertName.Focus()
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
            Else
                ' With alerts off, any typed alert name or a ticked alert subsettings box is
                ' refused rather than ignored.
                If txtEmailAlertName.Text <> "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A293"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                Else
                    If chkSubsettingsE.Checked = True Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A281"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tabbctrlNew.SelectedTabPageIndex = 5
                        Exit Sub
                    End If
                End If
            End If
            Dim strRightvalue As String = ""
            Dim Rvlaue As String = ""
            Dim UVlaue As String = ""

            ' Rows whose first column is "GR0001" are skipped. For example, two other rows with
            ' GUIDs G1 and G2 and flags 1,0,0,... give UVlaue "G1,G2" and strRightvalue
            ' "100000000000,100000000000".
            For intCount = 0 To dtRight.Rows.Count - 1

                If Not (dtRight.Rows(intCount).Item(0) = "GR0001") Then
                    If UVlaue.Trim() = "" Then
                        UVlaue = dtRight.Rows(intCount).Item("GUID")
                    Else
                        UVlaue = UVlaue + "," + dtRight.Rows(intCount).Item("GUID")
                    End If
                    If strRightvalue.Trim = "" Then
                        ' Joins columns 2 to 13, twelve values, with no separator into one token
                        ' per row.
                        For icount = 2 To 13
                            strRightvalue = strRightvalue & dtRight.Rows(intCount).Item(icount)
                        Next

                    Else
                        For icount = 2 To 13
                            Rvlaue = Rvlaue & dtRight.Rows(intCount).Item(icount)
                        Next

                        ' Rvlaue is reset after each row so the next row starts a fresh token.
                        strRightvalue = strRightvalue & "," & Rvlaue
                        Rvlaue = ""
                    End If
                End If
            Next

            ' Begins a transaction only if none is open, so NEWFOLDER and every ADDSECTION commit
            ' or roll back together.
            If objDB.blnTran = False Then
                objDB.BeginTran()
                blnParentTran = True
            End If

            ' Index i of each list describes one parameter: DNames the name, DValues the value,
            ' DTypes 1 or 2, DROut the SqlDbType and DRValues the size. Adding to one list without
            ' the others shifts every later parameter.
            Dim DNames As New ArrayList
            Dim DValues As New ArrayList
            Dim DTypes As New ArrayList
            Dim DOutValues As New ArrayList
            Dim DRValues As New ArrayList
            Dim DROut As New ArrayList

            DNames.Add("OPERATION")
            DValues.Add("IMPORT")
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(10)

            DNames.Add("FOLDER_STATUS")
            DValues.Add("NEWFOLDER")
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(10)

            DNames.Add("SRCFID")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.Char)
            DRValues.Add(10)

            DNames.Add("UID")
            DValues.Add(strUserId)
            DTypes.Add(1)
            DROut.Add(SqlDbType.Char)
            DRValues.Add(6)

            DNames.Add("FHEAD")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.Char)
            DRValues.Add(10)

            DNames.Add("FNAME")
            DValues.Add(txtName.Text.Trim)
            DTypes.Add(1)
            DROut.Add(SqlDbType.NVarChar)
            DRValues.Add(250)

            DNames.Add("FDESC")
            DValues.Add(txtDesc.Text.Trim)
            DTypes.Add(1)
            DROut.Add(SqlDbType.NVarChar)
            DRValues.Add(500)

            'sections  flag

            DNames.Add("SECTIONID")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.Char)
            DRValues.Add(10)

            ' SEID and SEFLAG names are added before their values. The If below adds SEID's value
            ' and then SEFLAG's, which keeps the positions aligned.
            DNames.Add("SEID")
            DTypes.Add(1)
            DROut.Add(SqlDbType.Char)
            DRValues.Add(10)

            DNames.Add("SEFLAG")
            DTypes.Add(1)
            DROut.Add(SqlDbType.Bit)
            DRValues.Add(1)
            If chkFromTempSec.Checked Then
                DValues.Add(lkupSecurityTemplate.EditValue)
                ' SEFLAG is True in both branches; only SEID changes, getting the template id or
                ' null.
                DValues.Add(True)
            Else
                DValues.Add(DBNull.Value)
                DValues.Add(True)
            End If

            DNames.Add("RIGHTVALUE")
            ' A trailing comma is always appended, so with no qualifying rights rows the value
            ' sent is just ",".
            DValues.Add(strRightvalue & ",")
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(1000)

            DNames.Add("USERVALUE")
            DValues.Add(UVlaue & ",")
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(1000)


            ' With a profile template, only PFID carries data. Otherwise PFID is null and the
            ' checked grid rows are sent instead. PFFLAG is True in both cases.
            If chkFromTempProfile.Checked Then
                DNames.Add("PFID")
                DValues.Add(lkupProfieTemplate.EditValue)
                DTypes.Add(1)
                DROut.Add(SqlDbType.Char)
                DRValues.Add(10)

                DNames.Add("PROFILEVALUE")
                DValues.Add(DBNull.Value)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)

                DNames.Add("DEFAULTVALUE")
                DValues.Add(DBNull.Value)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)

                DNames.Add("PFFLAG")
                DValues.Add(True)
                DTypes.Add(1)
                DROut.Add(SqlDbType.Bit)
                DRValues.Add(1)
            Else
                DNames.Add("PFID")
                DValues.Add(DBNull.Value)
                DTypes.Add(1)
                DROut.Add(SqlDbType.Char)
                DRValues.Add(10)
                Dim profileid As String = ""
                Dim dprofileval As String = ""
                Dim icmt As Integer = 0
                ' Only rows with Add ticked count. For example, rows P1 (Add, Default), P2 (not
                ' added) and P3 (Add, not Default) give profileid "P1,P3" and dprofileval "1,0",
                ' two lists that match item by item.
                For inti As Integer = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(inti, gvProfile.Columns("Add")) = True Then
                        If icmt = 0 Then
                            profileid = gvProfile.GetRowCellValue(inti, gvProfile.Columns("ProfileID"))
                            If (gvProfile.GetRowCellValue(inti, gvProfile.Columns("Default")) = True) Then
                                dprofileval = "1"
                            Else
                                dprofileval = "0"
                            End If
                            icmt = icmt + 1

                        Else
                            If (gvProfile.GetRowCellValue(inti, gvProfile.Columns("Default")) = True) Then
                                dprofileval = dprofileval + ",1"
                            Else
                                dprofileval = dprofileval + ",0"
                            End If
                            profileid = profileid & "," & gvProfile.GetRowCellValue(inti, gvProfile.Columns("ProfileID"))
                        End If
                    End If
                Next

                DNames.Add("PROFILEVALUE")
                DValues.Add(profileid)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)

                DNames.Add("DEFAULTVALUE")
                DValues.Add(dprofileval)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)

                DNames.Add("PFFLAG")
                DValues.Add(True)
                DTypes.Add(1)
                DROut.Add(SqlDbType.Bit)
                DRValues.Add(1)
            End If
            If chkFromTempAudit.Checked Then
                DNames.Add("ATID")
                DValues.Add(lkupAuditTemplate.EditValue)
                DTypes.Add(1)
                DROut.Add(SqlDbType.Char)
                DRValues.Add(10)

                DNames.Add("ATFLAG")
                DValues.Add(True)
                DTypes.Add(1)
                DROut.Add(SqlDbType.Bit)
                DRValues.Add(1)

                DNames.Add("AUDITVALUE")
                DValues.Add(DBNull.Value)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)
            Else
                DNames.Add("ATID")
                ' The fixed id is sent when the audit setting is off; when it is on, ATID is null
                ' and the flags from getAuditflags carry the settings.
                If blnAuditSettingCheck = False Then
                    DValues.Add("AT00000001")
                Else
                    DValues.Add(DBNull.Value)
                End If
                DTypes.Add(1)
                DROut.Add(SqlDbType.Char)
                DRValues.Add(10)

                DNames.Add("ATFLAG")
                DValues.Add(True)
                DTypes.Add(1)
                DROut.Add(SqlDbType.Bit)
                DRValues.Add(1)

                DNames.Add("AUDITVALUE")
                Dim gAuditflags As String = getAuditflags()
                DValues.Add(gAuditflags)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)
            End If

            If ChkPropertyDisplay.Checked = True Then
                Dim strPropId As String = ""
                Dim strOrderIndex As String = ""
                ' Each id and each order value is followed by a comma. For example, two rows give
                ' "A,B," and "1,2,". With no rows, both become null.
                If dsAssgProp.Tables.Count > 0 Then
                    For intRow = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                        If strPropId = "" Then
                            strPropId = dsAssgProp.Tables(0).Rows(intRow)("propertyid") & ","
                            strOrderIndex = dsAssgProp.Tables(0).Rows(intRow)("OrderId") & ","
                        Else
                            strPropId = strPropId & dsAssgProp.Tables(0).Rows(intRow)("propertyid") & ","
                            strOrderIndex = strOrderIndex & dsAssgProp.Tables(0).Rows(intRow)("OrderId") & ","
                        End If
                    Next
                End If
                DNames.Add("PROPERTYVALUES")
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)
                If strPropId = "" Then
                    DValues.Add(DBNull.Value)
                Else
                    DValues.Add(strPropId)
                End If
                DNames.Add("ORDERINDEX")
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)
                If strOrderIndex = "" Then
                    DValues.Add(DBNull.Value)
                Else
                    DValues.Add(strOrderIndex)
                End If
            Else
                DNames.Add("PROPERTYVALUES")
                DValues.Add(DBNull.Value)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)
                DNames.Add("ORDERINDEX")
                DValues.Add(DBNull.Value)
                DTypes.Add(1)
                DROut.Add(SqlDbType.VarChar)
                DRValues.Add(1000)
            End If
            ' These fields are always sent as null from this wizard.
            DNames.Add("PROFILEID")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.Char)
            DRValues.Add(6)

            DNames.Add("PROPERTYIDS")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(1000)

            DNames.Add("PROPERTYVALS")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(1000)

            DNames.Add("CREATEDDATE")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.DateTime)
            DRValues.Add(8)

            DNames.Add("MODIFIEDDATE")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.DateTime)
            DRValues.Add(8)

            DNames.Add("ACCESSEDDATE")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.DateTime)
            DRValues.Add(8)

            ' FOLDERID is the only entry with kind 2; after the call, the first item of DOutValues
            ' is read as the new folder's id.
            DNames.Add("FOLDERID")
            DValues.Add(DBNull.Value)
            DTypes.Add(2)
            DROut.Add(SqlDbType.Char)
            DRValues.Add(10)

            DNames.Add("ICONID")
            ' The picture control's Tag supplies the icon number, sent as an Int.
            DValues.Add(PictIcon.Tag)
            DTypes.Add(1)
            DROut.Add(SqlDbType.Int)
            DRValues.Add(2)
            Dim SvalsAlert As String = ""
            ' Only ALERTFLAG's name and value differ by branch; its type and size are added once
            ' below for both cases. SvalsAlert stays empty when alerts are off.
            If blnEmailAlertSettingCheck = True Then
                SvalsAlert = getEmailAlertflags()
                DNames.Add("ALERTFLAG")
                DValues.Add(True)
            Else
                DNames.Add("ALERTFLAG")
                DValues.Add(False)
            End If
            DTypes.Add(1)
            DROut.Add(SqlDbType.Bit)
            DRValues.Add(1)

            DNames.Add("ALERTNAME")
            DValues.Add(txtEmailAlertName.Text)
            DTypes.Add(1)
            DROut.Add(SqlDbType.NVarChar)
            DRValues.Add(250)

            DNames.Add("ALERTVALUE")
            DValues.Add(SvalsAlert)
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(1000)

            DNames.Add("FREQTYPE")
            ' The frequency fields are sent as the combo boxes' display text, even when alerts are
            ' off.
            DValues.Add(cmbNotifyType.Text)
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(20)

            DNames.Add("FREQDAY")
            DValues.Add(cmbDay.Text)
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(10)

            DNames.Add("FREQTIME")
            DValues.Add(cmbAlertTime.Text)
            DTypes.Add(1)
            DROut.Add(SqlDbType.VarChar)
            DRValues.Add(10)

            DNames.Add("AUDITINHERIT")
            ' Sends the subsettings checkbox state directly; the checks above already refused True
            ' in the disallowed cases.
            DValues.Add(chkSubsettings.Checked)
            DTypes.Add(1)
            DROut.Add(SqlDbType.Bit)
            DRValues.Add(1)

            DNames.Add("NOTES")
            DValues.Add(DBNull.Value)
            DTypes.Add(1)
            DROut.Add(SqlDbType.NVarChar)
            ' NOTES is given size 0 and is always null here.
            DRValues.Add(0)

            Dim StrFID As String
            ' Runs inside the transaction; if it throws, the Catch below rolls back when this
            ' handler owns the transaction.
            objDB.storeProcedureNonQuery("NEWFOLDER", DNames, DValues, DTypes, DOutValues, DROut, DRValues)
            StrFID = DOutValues.Item(0)

            ' Cleared so the section calls start from empty lists. ADDSECTION uses the overload
            ' that takes only names and values.
            DNames.Clear()
            DValues.Clear()
            DTypes.Clear()
            DOutValues.Clear()
            DROut.Clear()
            DRValues.Clear()

            '' Save sections
            For isection As Integer = 0 To gvSection.RowCount - 1

                DNames.Add("SECTIONNAME")
                DValues.Add(gvSection.GetRowCellValue(isection, "SectionName"))
                DNames.Add("SECTIONDESC")
                DValues.Add(gvSection.GetRowCellValue(isection, "SectionDesc"))
                DNames.Add("SECTIONCOLOR")
                DValues.Add(gvSection.GetRowCellValue(isection, "ColorNo"))
                DNames.Add("SECORDID")
                ' The section order is the row's position in the grid, starting at 0, so
                ' reordering the grid changes the stored order.
                DValues.Add(isection) ''order id
                DNames.Add("SECTYPE")
                ' Every section gets the same type, taken from the radio group's selected index.
                DValues.Add(RdoSectype.SelectedIndex) ''SECTYPE

                DNames.Add("FID")
                ' Links each section to the folder id returned by NEWFOLDER.
                DValues.Add(StrFID)
                objDB.storeProcedureNonQuery("ADDSECTION", DNames, DValues)
                ' Cleared at the end of each pass so the next row's parameters do not pile onto
                ' this row's.
                DNames.Clear()
                DValues.Clear()


            Next

            ' Commits only a transaction this handler began; an outer caller keeps control of its
            ' own.
            If blnParentTran Then
                objDB.CommitTran()
            End If
            ' Refreshes the children of the focused node, which is where the new folder was added.
            If blnwf = False Then
                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                If blnParentTran Then
                    ' Finds the new folder among the refreshed children by matching its node Tag
                    ' to the returned id, then focuses it.
                    For Each fc As TreeListNode In objMain.trvExplorer.FocusedNode.Nodes
                        If fc.Tag = StrFID Then
                            objMain.trvExplorer.SetFocusedNode(fc)
                            Exit For
                        End If
                    Next
                End If
            End If
            EditHashTable("DV", True)
            'In case of search module avoid the UI updation.
            If blnwf = False AndAlso objMain.strModule <> "Search" Then
                objMain.FillTabPage()
            End If
            ' Set last, so the dialog closes with OK only after every save step has succeeded.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' Rolls back only when this handler opened the transaction and it is still open.
            If blnParentTran And objDB.blnTran Then
                objDB.RollbackTran()
            End If
            ' A clash on the alert-name unique constraint is reported as a duplicate alert name.
            ' The handler exits without logging, and the dialog stays open so the name can be
            ' edited.
            If ex.ToString.ToUpper.Contains("UNIQUE_EMAILALERTFREQUENCY_EMAILALERTNAME") = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, "Alert Name " + Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmailAlertName.Focus()
                Exit Sub
            End If
            ' Other failures are logged and, when show_error is set, shown in full; DialogResult
            ' stays unset, so the wizard does not report success.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub


End Class
End Namespace
