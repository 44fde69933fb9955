' Handlers on the main form that restore a saved search into a search form, delete saved searches
' from the saved-search tree, and run the audit-query, save-search, check-out and check-in menu
' commands. SetSearchCriteria reads the first row of a saved-search DataSet and fills the passed
' frmSearch's fields and controls. It branches on TYPEOFSEARCH between a structured search and a
' free-text search. For a structured search with a profile, it hands the encoded SPROFILE string
' to SetProfileSearch. Database work goes through the shared objDB object, and every handler
' catches its own exceptions, logs them with WriteLog and shows them in a message box only when
' show_error is True.
Option Strict Off
Option Explicit On
Imports ProviderBase
Imports System.data.sqlclient
Imports System.Data
Imports System.Math
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DVProIPC.MessageBroadcaster
Imports DVProIPC.Enums
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports GdPicture11
Imports VSPDF2XSimp
Imports dvScannerProV4
Imports System.ServiceProcess
Imports System.Data.Sql
Imports Microsoft.SqlServer.Management.Common
Imports System.IO
Imports System.Configuration.Install
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.IO.File
Imports System.Security.Permissions
Imports System
Imports System.ComponentModel
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Only Rows(0) of Tables(0) is read, so the DataSet must hold at least one row; an empty table
    ''' throws, and the Catch block logs it and leaves the form partly filled. The form is changed
    ''' in place through objsearch's public fields and controls.
    ''' </summary>
    Private Sub SetSearchCriteria(ByVal tempRead As DataSet, ByRef objsearch As frmSearch, Optional ByVal blnedit As Boolean = False)
        Dim strSSNo As String
        Dim strVol As String
        Try

            ' A null SSNO becomes an empty string, so the later comparison with "SS0005" takes the
            ' ordinary date-restoring branch.
            If tempRead.Tables(0).Rows(0).Item("SSNO") IsNot System.DBNull.Value Then
                strSSNo = tempRead.Tables(0).Rows(0).Item("SSNO")
            Else
                strSSNo = ""
            End If


            ' TYPEOFSEARCH "1" selects the structured search branch below; any other value falls
            ' to the free-text branch in the outer Else.
            If tempRead.Tables(0).Rows(0).Item("TYPEOFSEARCH") = "1" Then
                objsearch.blnFreeSearch = False
            Else
                objsearch.blnFreeSearch = True
            End If
            If objsearch.blnFreeSearch = False Then
                ' Val reads the leading number of CONDFLG, so non-numeric text gives 0 and selects
                ' the first option.
                objsearch.rdoOption.SelectedIndex = Val(tempRead.Tables(0).Rows(0).Item("CONDFLG"))
                ' These flags are stored as "Y" or "N"; any other value matches neither branch and
                ' leaves the checkbox as the form already had it.
                If tempRead.Tables(0).Rows(0).Item("SFNAME") = "N" Then
                    objsearch.cbkFileName.Checked = False
                ElseIf tempRead.Tables(0).Rows(0).Item("SFNAME") = "Y" Then
                    objsearch.cbkFileName.Checked = True
                End If

                If tempRead.Tables(0).Rows(0).Item("SDESC") = "N" Then
                    objsearch.cbkDescription.Checked = False
                ElseIf tempRead.Tables(0).Rows(0).Item("SDESC") = "Y" Then
                    objsearch.cbkDescription.Checked = True
                End If

                If tempRead.Tables(0).Rows(0).Item("SCONT") = "N" Then
                    objsearch.cbkInsideFile.Checked = False
                ElseIf tempRead.Tables(0).Rows(0).Item("SCONT") = "Y" Then
                    objsearch.cbkInsideFile.Checked = True
                End If

                ' SVERSION "N" also clears chkProfileSearch, but the SPROFILE test further down
                ' sets that checkbox again, so its final state follows SPROFILE.
                If tempRead.Tables(0).Rows(0).Item("SVERSION") = "N" Then
                    objsearch.cbkversionnote.Checked = False
                    objsearch.chkProfileSearch.Checked = False
                ElseIf tempRead.Tables(0).Rows(0).Item("SVERSION") = "Y" Then
                    objsearch.cbkversionnote.Checked = True
                End If

                If tempRead.Tables(0).Rows(0).Item("SNOTE") = "N" Then
                    objsearch.ChkAnnotation.Checked = False
                ElseIf tempRead.Tables(0).Rows(0).Item("SNOTE") = "Y" Then
                    objsearch.ChkAnnotation.Checked = True
                End If

                '-------------------------------------------
                If tempRead.Tables(0).Rows(0).Item("SPATH") = "Docsvault" Then
                    ' When SPATH holds the root literal, slot 0 holds that literal, slot 1 stays
                    ' empty and the button shows the literal.
                    objsearch.strSearchPath(0) = tempRead.Tables(0).Rows(0).Item("SPATH")
                    objsearch.strSearchPath(1) = ""
                    objsearch.btnEdit.Text = "Docsvault"
                Else
                    '-------------------------------------------
                    strVol = objDB.cmdExecuteScalar("select foldername from folderstructure where folderid='" & tempRead.Tables(0).Rows(0).Item("SPATH").ToString.Replace("'", "''") & "'", False)
                    ' Otherwise SPATH is treated as a folder id: slot 0 and the button text get
                    ' the folder name looked up in folderstructure, and slot 1 keeps the raw id
                    ' for the search itself.
                    objsearch.strSearchPath(0) = strVol
                    objsearch.btnEdit.Text = strVol
                    objsearch.strSearchPath(1) = tempRead.Tables(0).Rows(0).Item("SPATH")
                End If
                '-----------------------------------------

                If tempRead.Tables(0).Rows(0).Item("OWNERID") IsNot System.DBNull.Value Then
                    ' An owner id of "-1" is replaced with the current user's id, so the saved
                    ' search follows whoever runs it rather than whoever saved it.
                    If tempRead.Tables(0).Rows(0).Item("OWNERID") = "-1" Then
                        objsearch.strOwnerID = strUserId
                    Else
                        objsearch.strOwnerID = tempRead.Tables(0).Rows(0).Item("OWNERID")
                    End If
                Else
                    objsearch.strOwnerID = ""
                End If

                If tempRead.Tables(0).Rows(0).Item("CHECKEDBY") IsNot System.DBNull.Value Then
                    ' The same "-1" substitution applies to the checked-out-by user.
                    If tempRead.Tables(0).Rows(0).Item("CHECKEDBY") = "-1" Then
                        objsearch.strCheckoutby = strUserId
                    Else
                        objsearch.strCheckoutby = tempRead.Tables(0).Rows(0).Item("CHECKEDBY")
                    End If
                Else
                    objsearch.strCheckoutby = ""
                End If

                ' GetOwner runs only when at least one id is non-blank, and it runs before either
                ' lookup gets its EditValue below.
                If objsearch.strOwnerID.Trim <> "" Or objsearch.strCheckoutby.Trim <> "" Then
                    objsearch.GetOwner()
                End If
                If objsearch.strOwnerID <> "" Then
                    objsearch.lkupOwner.EditValue = objsearch.strOwnerID
                Else
                    objsearch.lkupOwner.EditValue = ""
                End If
                If objsearch.strCheckoutby <> "" Then
                    objsearch.lkupCheckout.EditValue = objsearch.strCheckoutby
                Else
                    objsearch.lkupCheckout.EditValue = objsearch.strCheckoutby
                End If

                ' The date checkbox depends only on whether FILEMODE is non-null, not on whether
                ' any dates were saved.
                If tempRead.Tables(0).Rows(0).Item("FILEMODE") IsNot System.DBNull.Value Then
                    objsearch.cbkDate.Checked = True
                Else
                    objsearch.cbkDate.Checked = False

                End If
                '-----------------------------------

                If strSSNo <> "SS0005" Then
                    ' This branch covers every SSNO except "SS0005" and restores the stored dates.
                    ' A null date clears the editor text, and rdoDate is selected only when a
                    ' from-date exists.
                    If IsDBNull(tempRead.Tables(0).Rows(0).Item("FROM_DT")) Then
                        objsearch.dtpFrom.Text = ""
                    Else
                        objsearch.dtpFrom.EditValue = tempRead.Tables(0).Rows(0).Item("FROM_DT")
                        objsearch.rdoDate.SelectedIndex = 0
                    End If

                    If IsDBNull(tempRead.Tables(0).Rows(0).Item("THROUGH_DT")) Then
                        objsearch.dtpThrough.Text = ""
                    Else
                        objsearch.dtpThrough.EditValue = tempRead.Tables(0).Rows(0).Item("THROUGH_DT")
                    End If

                    If tempRead.Tables(0).Rows(0).Item("FILEMODE") IsNot System.DBNull.Value Then
                        objsearch.cmdDateMode.Text = tempRead.Tables(0).Rows(0).Item("FILEMODE")
                    End If

                    ' Maps the date-mode text to the column name used for the date condition. Text
                    ' matching none of the three leaves strDateCond as it was.
                    If objsearch.cmdDateMode.Text = "Access Date" Then
                        objsearch.strDateCond = "FILEACCESSEDDATE"
                    ElseIf objsearch.cmdDateMode.Text = "Modified Date" Then
                        objsearch.strDateCond = "FILEMODIFIEDDATE"
                    ElseIf objsearch.cmdDateMode.Text = "Created Date" Then
                        objsearch.strDateCond = "FILECREATEDDATE"
                    End If

                    ' DBNull.ToString gives an empty string, so a null DAYS skips this block and
                    ' leaves the day count alone.
                    If tempRead.Tables(0).Rows(0).Item("DAYS").ToString <> "" Then
                        objsearch.rdoDays.SelectedIndex = 0
                        objsearch.spnDays.Value = tempRead.Tables(0).Rows(0).Item("DAYS")
                    End If
                ElseIf strSSNo = "SS0005" Then
                    ' For "SS0005", the saved dates are ignored and both ends are set to
                    ' yesterday. For example, loading on the 10th gives a range of the 9th to the
                    ' 9th. Days are cleared, and the condition is always the created date whatever
                    ' FILEMODE says.
                    objsearch.rdoDate.SelectedIndex = 0
                    objsearch.rdoDays.SelectedIndex = -1
                    objsearch.dtpFrom.EditValue = DateAdd(DateInterval.Day, -1, Date.Now)
                    objsearch.dtpThrough.EditValue = DateAdd(DateInterval.Day, -1, Date.Now)
                    objsearch.spnDays.Value = 0
                    objsearch.cmdDateMode.Text = tempRead.Tables(0).Rows(0).Item("FILEMODE")
                    objsearch.strDateCond = "FILECREATEDDATE"
                End If

                ' A non-empty SIZEMODE only ticks the size checkbox here; the size mode and value
                ' are copied into their editors further down.
                If tempRead.Tables(0).Rows(0).Item("SIZEMODE").ToString <> "" Then
                    objsearch.cbkSize.Checked = True
                End If
                '-----------------------------------
                If tempRead.Tables(0).Rows(0).Item("FLAGNAME") IsNot System.DBNull.Value Then
                    ' The flag list is read from FLAGMASTER and appended to whatever the combo
                    ' already holds. Each item's Description is set by position intCtr, which
                    ' matches the newly added item when the combo starts empty.
                    Dim dsFlagMaster As New DataSet
                    Dim intCtr As Integer
                    dsFlagMaster = objDB.cmdDataset("Select FLGNAME,FLAGIMAGEID FROM FLAGMASTER")
                    objsearch.imgCmbFlag.Properties.SmallImages = objMain.ImgFlag
                    For intCtr = 0 To dsFlagMaster.Tables(0).Rows.Count - 1
                        ' Each item gets an empty description, the flag name as its value and
                        ' FLAGIMAGEID as its image index in the shared ImgFlag list. The next line
                        ' then sets the description to FLGNAME.
                        objsearch.imgCmbFlag.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() { _
                        New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", dsFlagMaster.Tables(0).Rows(intCtr).Item("FLGNAME"), CInt(dsFlagMaster.Tables(0).Rows(intCtr).Item("FLAGIMAGEID")))})
                        objsearch.imgCmbFlag.Properties.Items(intCtr).Description = dsFlagMaster.Tables(0).Rows(intCtr).Item(0)
                    Next
                    objsearch.cbkflag.Checked = True
                    ' The flag name is used as EditValue because the items' values are flag names,
                    ' so the matching item is selected.
                    objsearch.imgCmbFlag.EditValue = tempRead.Tables(0).Rows(0).Item("FLAGNAME").ToString
                    objsearch.strFlagName = tempRead.Tables(0).Rows(0).Item("FLAGNAME").ToString

                Else
                    objsearch.cbkflag.Checked = False
                    objsearch.imgCmbFlag.SelectedItem = Nothing
                End If
                If tempRead.Tables(0).Rows(0).Item("SIZEMODE") IsNot System.DBNull.Value Then
                    objsearch.cmbSize.Text = tempRead.Tables(0).Rows(0).Item("SIZEMODE")
                End If
                If tempRead.Tables(0).Rows(0).Item("FSIZE") IsNot System.DBNull.Value Then
                    objsearch.spnSize.Text = tempRead.Tables(0).Rows(0).Item("FSIZE")
                End If
                '-----------------------------------
                If tempRead.Tables(0).Rows(0).Item("SEARCHTEXT") IsNot System.DBNull.Value Then
                    objsearch.txtSearchText.Text = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")
                Else
                    objsearch.txtSearchText.Text = ""
                End If
                ' VERSION is assigned straight to SelectedIndex through late binding, so it must
                ' hold an index the radio group has.
                objsearch.rdoVersion.SelectedIndex = tempRead.Tables(0).Rows(0).Item("VERSION")
                ' SPROFILE "0" means no profile search, and the lookups are set to "-99", the same
                ' value used below when a stored id is not found. Any other value is decoded by
                ' SetProfileSearch.
                If tempRead.Tables(0).Rows(0).Item("SPROFILE") <> "0" Then
                    objsearch.chkProfileSearch.Checked = True
                    SetProfileSearch(tempRead.Tables(0).Rows(0).Item("SPROFILE"), objsearch)
                Else
                    objsearch.chkProfileSearch.Checked = False
                    objsearch.lkupProperty.EditValue = "-99"
                    objsearch.lkpPropval.EditValue = "-99"
                End If

                If tempRead.Tables(0).Rows(0).Item("SFOLDERFILE") IsNot System.DBNull.Value Then
                    ' SFOLDERFILE, when present, is taken as the index of the search-for choice.
                    objsearch.cmbsearchfor.SelectedIndex = tempRead.Tables(0).Rows(0).Item("SFOLDERFILE")
                End If
                objsearch.txtSearchText.Focus()


            Else
                ' In free-text mode, only the exact value "Y" ticks these two boxes; anything else
                ' unticks them, unlike the structured branch, which leaves them untouched on
                ' unknown values. The search path is always reset to the root.
                If tempRead.Tables(0).Rows(0).Item("SFNAME") = "Y" Then
                    objsearch.chkTextField.Checked = True
                Else
                    objsearch.chkTextField.Checked = False
                End If
                If tempRead.Tables(0).Rows(0).Item("SCONT") = "Y" Then
                    objsearch.chkContent.Checked = True
                Else
                    objsearch.chkContent.Checked = False
                End If
                objsearch.strSearchPath(0) = "Docsvault"
                objsearch.strSearchPath(1) = ""
                objsearch.btnEdit.Text = "Docsvault"

                '----------------------------------------------
                If tempRead.Tables(0).Rows(0).Item("SPROFILE") = "1" Then
                    ' GetProfile and fillDefaultLukups run first so the lookups have DataSource
                    ' tables for the Select calls below to search.
                    objsearch.chkProfile.Checked = True
                    objsearch.GetProfile()
                    objsearch.fillDefaultLukups()
                    '---------------------------------------------
                    Dim spRows() As DataRow
                    Dim tempTable As DataTable
                    tempTable = objsearch.lkupProfile.Properties.DataSource
                    ' The same SEARCHTEXT is tried as a profile id here and as a property id next.
                    ' Quotes are doubled for the DataTable filter syntax, and a miss sets the
                    ' lookup to "-99".
                    spRows = tempTable.Select("PROFILEID='" & tempRead.Tables(0).Rows(0).Item("SEARCHTEXT").ToString.Replace("'", "''") & "'", "PROFILEID DESC")
                    If spRows.Count < 1 Then
                        objsearch.lkupProfile.EditValue = "-99"
                    Else
                        objsearch.lkupProfile.EditValue = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")
                    End If

                    '------------------------------------------
                    Dim sRows() As DataRow
                    Dim temtable1 As DataTable
                    temtable1 = objsearch.lkupProperty.Properties.DataSource
                    sRows = temtable1.Select("PROPERTYID='" & tempRead.Tables(0).Rows(0).Item("SEARCHTEXT").ToString.Replace("'", "''") & "'", "PROPERTYID DESC")
                    If sRows.Count < 1 Then
                        objsearch.lkupProperty.EditValue = "-99"
                    Else
                        objsearch.lkupProperty.EditValue = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")
                    End If

                    Dim strReadCriteria As String
                    strReadCriteria = "="
                    If strReadCriteria <> "=" Then
                        objsearch.cmbCriteria.SelectedItem = strReadCriteria
                    Else
                        objsearch.cmbCriteria.SelectedIndex = 0
                    End If
                    Dim ptable As DataTable
                    Dim prows1 As DataRow
                    ptable = objsearch.lkpPropval.Properties.DataSource
                    ' A row with P1 and P2 both set to SEARCHTEXT is added to the value lookup's
                    ' table, so the EditValue set next has a matching row to display.
                    prows1 = ptable.NewRow
                    prows1("P1") = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")
                    prows1("P2") = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")
                    ptable.Rows.Add(prows1)
                    objsearch.lkpPropval.EditValue = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")
                Else
                    objsearch.chkProfile.Checked = False
                End If
                ' The free-text box receives SEARCHTEXT whether or not a profile was restored, so
                ' a null SEARCHTEXT here throws and is caught below.
                objsearch.txtFreeTextSearch.Text = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")
            End If
        Catch ex As Exception
            ' Errors are logged and shown only when show_error is True, so a failed restore leaves
            ' whatever fields were already set.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' SPROFILE is a list of segments joined by ChrW(352), each starting with a tag character. A
    ''' "1" is followed by a profile id, a "2" by a property id, and a "3" by one criterion
    ''' character and then the value. For example, segments "1A", "2B" and "3&gt;10" select profile
    ''' "A", property "B", criterion "&gt;" and value "10". Segments of length 1 or with any other
    ''' tag are skipped, and a later segment with the same tag overwrites an earlier one.
    ''' </summary>
    Private Sub SetProfileSearch(ByVal SPROFILE As String, ByRef fobjSearch As frmSearch)
        Dim arrPropertyValueSearch() As String
        Dim cntPropertyValueSearch As Integer


        Dim tempRows() As DataRow
        Dim tempSspRows() As DataRow
        Dim tempTable As DataTable
        Dim tempSspTable As DataTable
        Dim tempSssrow As DataRow
        Dim tempSssTable As DataTable
        Dim strCondtion As String

        Try
            If SPROFILE <> "0" Then
                With fobjSearch

                    ' The lookups' data sources are loaded before the segments are matched against
                    ' them.
                    .GetProfile()
                    .fillDefaultLukups()
                End With
                arrPropertyValueSearch = SPROFILE.Split(ChrW(352))

                If arrPropertyValueSearch.Count > 0 Then
                    For cntPropertyValueSearch = 0 To arrPropertyValueSearch.Count - 1
                        '*********************
                        If arrPropertyValueSearch(cntPropertyValueSearch).ToString.StartsWith("1") Then
                            If arrPropertyValueSearch(cntPropertyValueSearch).Length > 1 Then

                                tempTable = fobjSearch.lkupProfile.Properties.DataSource
                                ' The id after the tag is matched against the profile lookup's
                                ' table; no match sets "-99".
                                tempRows = tempTable.Select("PROFILEID='" & arrPropertyValueSearch(cntPropertyValueSearch).Substring(1) & "'", "PROFILEID DESC")

                                If tempRows.Count < 1 Then
                                    fobjSearch.lkupProfile.EditValue = "-99"
                                Else
                                    fobjSearch.lkupProfile.EditValue = arrPropertyValueSearch(cntPropertyValueSearch).Substring(1)
                                End If
                            End If
                        ElseIf arrPropertyValueSearch(cntPropertyValueSearch).ToString.StartsWith("2") Then
                            If arrPropertyValueSearch(cntPropertyValueSearch).Length > 1 Then

                                tempSspTable = fobjSearch.lkupProperty.Properties.DataSource
                                ' A property id is matched the same way against the property
                                ' lookup's table.
                                tempSspRows = tempSspTable.Select("PROPERTYID='" & arrPropertyValueSearch(cntPropertyValueSearch).Substring(1) & "'", "PROPERTYID DESC")

                                If tempSspRows.Count < 1 Then
                                    fobjSearch.lkupProperty.EditValue = "-99"
                                Else
                                    fobjSearch.lkupProperty.EditValue = arrPropertyValueSearch(cntPropertyValueSearch).Substring(1)
                                End If
                            End If
                        ElseIf arrPropertyValueSearch(cntPropertyValueSearch).ToString.StartsWith("3") Then
                            If arrPropertyValueSearch(cntPropertyValueSearch).Length > 1 Then

                                ' Exactly one character after the tag is taken as the criterion:
                                ' "=" selects the first cmbCriteria item, and any other character
                                ' is selected by value.
                                strCondtion = arrPropertyValueSearch(cntPropertyValueSearch).Substring(1, 1)

                                If strCondtion <> "=" Then
                                    fobjSearch.cmbCriteria.SelectedItem = strCondtion
                                Else
                                    fobjSearch.cmbCriteria.SelectedIndex = 0
                                End If

                                ' The value after the criterion character is added as a new lookup
                                ' row so it can be shown. It is also put into the MRU editor.
                                tempSssTable = fobjSearch.lkpPropval.Properties.DataSource
                                tempSssrow = tempSssTable.NewRow
                                tempSssrow("P1") = arrPropertyValueSearch(cntPropertyValueSearch).Substring(2)
                                tempSssrow("P2") = arrPropertyValueSearch(cntPropertyValueSearch).Substring(2)
                                tempSssTable.Rows.Add(tempSssrow)
                                fobjSearch.lkpPropval.EditValue = arrPropertyValueSearch(cntPropertyValueSearch).Substring(2)
                                fobjSearch.MruEditPropVal.EditValue = arrPropertyValueSearch(cntPropertyValueSearch).Substring(2)
                            End If
                        End If
                        '********************
                    Next
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opening the audit-event query requires the QUERYAUDITTRAIL application right; otherwise
    ''' message A49 is shown and no form opens.
    ''' </summary>
    Private Sub mnuAuditquery_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAuditquery.ItemClick
        Try
            If Applicationright(APPRIGHT.QUERYAUDITTRAIL) = True Then
                Dim objAuditevents As New frmAuditevents(1, "")
                objAuditevents.ShowDialog()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub tbtnSaveSearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSaveSearch.ItemClick
        Try
            ' The save-search dialog is modal and is disposed once it closes. DoEvents then lets
            ' pending window messages run before the handler returns.
            Dim objSaveSearch As ZenvaVan.frmSaveSearch = New frmSaveSearch(False, False)
            objSaveSearch.ShowDialog()
            objSaveSearch.Dispose()
            Application.DoEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The Delete key on the saved-search tree removes the focused saved search. A Tag above zero
    ''' marks a deletable saved-search node; other nodes get message A70. With no focused node,
    ''' reading Tag throws and the error is logged.
    ''' </summary>
    Private Sub trvSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvSearch.KeyDown
        Try
            ' Compares the key's enum name as text, which matches only Keys.Delete.
            If e.KeyCode.ToString = "Delete" Then
                If trvSearch.FocusedNode.Tag > 0 Then
                    ' Message A14 is joined with " saved search?" to form the confirmation; only a
                    ' Yes answer deletes.
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A14") + " saved search?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' The row is deleted by the node's Tag as SSNO, then the node is removed
                        ' from the tree directly instead of reloading the tree.
                        objDB.cmdExecuteNonQuery("Delete from SAVESEARCH Where SSNO ='" & trvSearch.FocusedNode.Tag.ToString.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        Dim displaynode As TreeListNode = trvSearch.FocusedNode
                        trvSearch.Nodes.Remove(displaynode)
                        trvSearch.Refresh()
                    End If
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A70"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub mnuCheckout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCheckout.ItemClick
        Try

            ' The tab page is refilled and the cursor reset only when CheckOut reports success; on
            ' False nothing is refreshed.
            If clsFile.CheckOut(False) Then
                FillTabPage()
                MainModule.DefaultCursorSB()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub mnuCheckin_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCheckin.ItemClick
        Try

            ' Check-in follows the same pattern: FillTabPage and the cursor reset run only when
            ' CheckIn returns True.
            If clsFile.CheckIn(False, True, Nothing, clsFile.OpenMode.other, "") Then
                FillTabPage()
                MainModule.DefaultCursorSB()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub




End Class
End Namespace
