Imports System.IO
Imports System.Text
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
''' <summary>
''' Dialog that creates a folder under the parent named by the last id in a backslash-separated
''' path. It either creates one folder through the NEWFOLDER procedure or copies a folder template
''' tree, both folders and stored files, beneath that parent. cmdSave_Click owns the transaction,
''' and the template import routines report failure only through blnRollback. The radio groups
''' rdoNormal and rdoTemplate are kept mutually exclusive and decide which path Save takes. The icon
''' panel sets PictIcon.Tag, which becomes the new folder's ICONID.
''' </summary>
Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Id of the folder the new folder goes under: the text after the last backslash of
    ''' strFullParentIDPath, or the whole path when it has no backslash. It is sent as FHEAD and
    ''' used in the parent lookups and in the duplicate-name check.
    ''' </summary>
    Private StrParentId As String
    ''' <summary>
    ''' Set True only by ImportFromFolderTemplate and InsertTemplateSubFolder when they catch an
    ''' exception. cmdSave_Click clears it before saving and reads it afterwards to choose rollback
    ''' over commit, because those routines swallow their errors instead of rethrowing them.
    ''' </summary>
    Private blnRollback As Boolean
    ''' <summary>
    ''' Parent's security id, read in Load and sent as SEID for a normal (non-template) folder.
    ''' </summary>
    Private SecurityTid As String
    ''' <summary>
    ''' Parent's audit id, read in Load and sent as ATID for a normal folder only when
    ''' blnAuditInherit is True.
    ''' </summary>
    Private AuditTid As String
    ''' <summary>
    ''' Parent's profile id, read in Load and sent as PFID for a normal folder.
    ''' </summary>
    Private ProfileTId As String
    ''' <summary>
    ''' Picture editor assigned to the icon layout view's picture column so icons stored as byte
    ''' arrays are drawn; it is configured in LoadIcon.
    ''' </summary>
    Private RepoPict As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private blnIconChange As Boolean
    Private sectionID As String
    ''' <summary>
    ''' True when GetSection found at least one section row; EnableField keeps the section lookup
    ''' disabled while this is False.
    ''' </summary>
    Private blnSection As Boolean
    Private strSecID As String
    ''' <summary>
    ''' Backslash-separated chain of folder ids passed to the constructor. The last segment is the
    ''' parent, and GetSection may also use the segment before it.
    ''' </summary>
    Private strFullParentIDPath As String
    ''' <summary>
    ''' Parent's auditinherit flag. It decides ATID for a normal folder and is passed on unchanged
    ''' as AUDITINHERIT.
    ''' </summary>
    Private blnAuditInherit As Boolean
    ''' <summary>
    ''' When True, cmdSave_Click skips the explorer tree refresh and the tab page fill after saving.
    ''' </summary>
    Private blnwf As Boolean
    ''' <summary>
    ''' Opens the dialog for the parent path StrPID, with blnwf left False so the main tree and tabs
    ''' refresh after saving.
    ''' </summary>
    Public Sub New(ByVal StrPID As String)
        InitializeComponent()
        strFullParentIDPath = StrPID
    End Sub

    ''' <summary>
    ''' Same as the other constructor but lets the caller set blnwf; True suppresses the tree and
    ''' tab refresh in cmdSave_Click.
    ''' </summary>
    Public Sub New(ByVal strpid As String, ByVal blnwf As Boolean)
        InitializeComponent()
        strFullParentIDPath = strpid
        Me.blnwf = blnwf
    End Sub
    ''' <summary>
    ''' Splits the parent path, fills the section lookup and selects normal mode. It also caches the
    ''' parent's security, audit, profile and audit-inherit values that a normal save sends. Any
    ''' failure, including a parent with no folderstructure row, is logged and leaves the form open
    ''' with whatever was loaded so far.
    ''' </summary>
    Private Sub frmNewfolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim DsTmp As DataSet
        Try
            Me.Text = strDVTitleClient & " - New Folder"
            LoadApplicationIcon(Me)
            ' Example: "F000000001\F000000002" gives StrParentId "F000000002"; a path with no
            ' backslash is itself the parent id.
            If InStr(strFullParentIDPath.ToString(), "\") Then
                StrParentId = strFullParentIDPath.ToString.Substring(strFullParentIDPath.ToString.LastIndexOf("\") + 1)
                sectionID = strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10)
            Else
                StrParentId = strFullParentIDPath
            End If
            ' GetSection reads strFullParentIDPath itself and sets sectionID and blnSection.
            GetSection()
            ' Starts in normal mode: no template option selected and the normal option selected.
            ' The two radio groups' change handlers keep them opposite from here on.
            rdoTemplate.SelectedIndex = -1
            rdoNormal.SelectedIndex = 0

            DsTmp = New DataSet
            ' Rows(0) assumes the parent has a folderstructure row. If the query returns none, the
            ' indexer throws, the catch below logs it, and SecurityTid and the other parent ids
            ' stay unset.
            objDB.cmdDataset("select securityid,auditid,profileid,auditinherit from folderstructure where folderid='" + StrParentId + "'", DsTmp, "ParentTempID")
            SecurityTid = DsTmp.Tables("ParentTempID").Rows(0).Item("securityid")
            AuditTid = DsTmp.Tables("ParentTempID").Rows(0).Item("auditid")
            ProfileTId = DsTmp.Tables("ParentTempID").Rows(0).Item("profileid")
            blnAuditInherit = DsTmp.Tables("ParentTempID").Rows(0).Item("auditinherit")
            ' The default icon is the image-list entry keyed "AUM1", with Tag 1. The Tag is what
            ' cmdSave_Click sends as ICONID unless ChangeIcon replaces it.
            PictIcon.Image = objMain.imglstMain.Images(IconArrayMain.IndexOf("AUM1"))
            PictIcon.Tag = 1

            ' PropProf is the property/profile control whose gvProfile rows and ProfileId are read
            ' in cmdSave_Click; AllowEdit lets the user fill values before saving.
            PropProf.GetLookupData(StrParentId, False)
            PropProf.AllowEdit = True
        Catch ex As Exception
            ' Every error is written to the log; the full exception text is shown only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            DsTmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses which folder's sections the new folder may belong to and binds them to lkupSection,
    ''' with a leading blank row meaning no section. With a path, it first tries SecType 0 sections
    ''' of the last segment's first ten characters. If there are none, it tries SecType 1 sections
    ''' of the segment before it. Example: "F000000001\F000000002" queries F000000002 with SecType
    ''' 0, then F000000001 with SecType 1.
    ''' </summary>
    Public Sub GetSection()
        Dim dsSec As DataSet
        Try
            ' Columns are cleared first because they are re-added below from the result's column
            ' names each time this runs.
            lkupSection.Properties.Columns.Clear()
            If InStr(strFullParentIDPath, "\") Then
                ' Only the first ten characters of the segment are taken, so ids are expected to
                ' be ten characters long. A shorter last segment makes Substring throw, and the
                ' catch logs it.
                sectionID = Path.GetFileName(strFullParentIDPath).ToString.Substring(0, 10)
                dsSec = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" + sectionID + "' and SecType = 0 order by s.orderid")
                ' The fallback to the grandparent segment runs only when the direct parent has no
                ' type-0 sections.
                If dsSec.Tables(0).Rows.Count = 0 Then
                    ' For a path with a single backslash, GetDirectoryName yields the first
                    ' segment, e.g. "F000000001" for "F000000001\F000000002".
                    sectionID = Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)).ToString.Substring(0, 10)
                    dsSec = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" + sectionID + "' and SecType = 1 order by s.orderid")
                End If
            Else
                sectionID = strFullParentIDPath
                dsSec = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" + sectionID + "' and SecType = 0 order by s.orderid")
            End If
            ' With no sections the lookup and its label are disabled, but the blank row is still
            ' added and bound below so EditValue stays empty.
            If dsSec.Tables(0).Rows.Count = 0 Then
                blnSection = False
                lkupSection.Enabled = False
                lblSection.Enabled = False
            Else
                blnSection = True
            End If
            ' The blank row at index 0 has an empty name and an empty id. cmdSave_Click and
            ' ImportFromFolderTemplate turn an empty EditValue into DBNull for SECTIONID.
            Dim tblNewRow As DataRow = dsSec.Tables(0).NewRow
            tblNewRow.Item(0) = ""
            tblNewRow.Item(1) = ""
            dsSec.Tables(0).Rows.InsertAt(tblNewRow, 0)
            lkupSection.Properties.DataSource = dsSec.Tables(0)
            ' Column 0 is the section name shown to the user and column 1 the section id used as
            ' the value. The id column is added and then hidden so it remains available as
            ' ValueMember.
            lkupSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsSec.Tables(0).Columns(0).ToString))
            lkupSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsSec.Tables(0).Columns(1).ToString))
            lkupSection.Properties.DisplayMember = dsSec.Tables(0).Columns(0).ToString
            lkupSection.Properties.ValueMember = dsSec.Tables(0).Columns(1).ToString
            lkupSection.Properties.Columns(0).Caption = "Section Name"
            lkupSection.Properties.Columns(1).Caption = "Section ID"
            lkupSection.Properties.Columns(dsSec.Tables(0).Columns(1).ToString).Visible = False
            ' The row count includes the blank row, e.g. three sections give four drop-down rows,
            ' so the list opens without scrolling.
            lkupSection.Properties.DropDownRows = dsSec.Tables(0).Rows.Count
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Validates with CheckData, then either calls NEWFOLDER once with values from the form or
    ''' imports the chosen template. Only a transaction opened here is committed or rolled back
    ''' here; with an outer transaction active, blnTrans stays False and the outer owner decides.
    ''' After saving it refreshes the tree unless blnwf is set, updates the hash table for the
    ''' parent, refreshes tabs outside the Search module and closes.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Cleared before each save so a failure flag from an earlier attempt cannot force a
        ' rollback now.
        blnRollback = False
        Dim blnTrans As Boolean
        Try
            If CheckData() Then
                ' objDB.blnTran tells whether a transaction is already open on the shared database
                ' object. Only when none is open does this method begin one and mark itself as
                ' owner with blnTrans.
                If objDB.blnTran = False Then
                    objDB.BeginTran()
                    blnTrans = True
                End If

                ' rdoNormal index 0 means a plain folder. Any other index means template mode,
                ' which the radio handlers set whenever rdoTemplate is chosen.
                If rdoNormal.SelectedIndex = 0 Then
                    ' arrFields and arrValues are parallel lists: entry n of one names the
                    ' parameter for entry n of the other. Every Add on one list must therefore be
                    ' paired with exactly one Add on the other, in the same order.
                    Dim arrFields As New ArrayList
                    Dim arrValues As New ArrayList
                    arrFields.Add("OPERATION")
                    arrValues.Add("IMPORT")
                    arrFields.Add("FOLDER_STATUS")
                    arrValues.Add("NEWFOLDER")
                    arrFields.Add("SRCFID")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("UID")
                    arrValues.Add(strUserId)
                    arrFields.Add("FHEAD")
                    arrValues.Add(StrParentId)
                    arrFields.Add("FNAME")
                    arrValues.Add(txtName.Text.Trim)
                    arrFields.Add("FDESC")
                    arrValues.Add(txtDesc.Text.Trim)
                    arrFields.Add("SECTIONID")
                    ' The blank row in lkupSection, or no choice at all, sends DBNull so the
                    ' folder gets no section.
                    If lkupSection.EditValue Is Nothing OrElse lkupSection.EditValue = "" Then
                        arrValues.Add(System.DBNull.Value)
                    Else
                        arrValues.Add(lkupSection.EditValue)
                    End If
                    arrFields.Add("SEID")
                    arrValues.Add(SecurityTid)
                    arrFields.Add("SEFLAG")
                    arrValues.Add(False)
                    arrFields.Add("RIGHTVALUE")
                    ' RIGHTVALUE and USERVALUE are sent as a single comma rather than an empty
                    ' string or null.
                    arrValues.Add(",")
                    arrFields.Add("USERVALUE")
                    arrValues.Add(",")
                    arrFields.Add("PFID")
                    arrValues.Add(ProfileTId)
                    arrFields.Add("PROFILEVALUE")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("DEFAULTVALUE")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("PFFLAG")
                    arrValues.Add(True)
                    arrFields.Add("ATID")
                    ' The audit id comes from the parent only when the parent's auditinherit is
                    ' set; otherwise the fixed literal "AT00000001" is sent.
                    If blnAuditInherit Then
                        arrValues.Add(AuditTid)
                    Else
                        arrValues.Add("AT00000001")
                    End If
                    arrFields.Add("ATFLAG")
                    arrValues.Add(True)
                    arrFields.Add("AUDITVALUE")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("PROPERTYVALUES")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("ORDERINDEX")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("PROFILEID")
                    arrValues.Add(PropProf.ProfileId)
                    ' PROPERTYIDS gets its value only after the loop below; until then arrFields
                    ' is one entry ahead of arrValues.
                    arrFields.Add("PROPERTYIDS")

                    Dim i As Integer
                    Dim strProfileID As String = String.Empty
                    Dim strproValues As String = String.Empty
                    ' Joins every profile grid row, in grid order, into two "Š"-separated strings:
                    ' one of property ids and one of values. Non-blank dates go through
                    ' String_to_Date, and blank values leave an empty slot so positions still line
                    ' up with the ids. Example: rows (P1, text "abc") and (P2, blank date) give
                    ' strProfileID "P1ŠP2" and strproValues "abcŠ".
                    For i = 0 To PropProf.gvProfile.RowCount - 1

                        ' The first row starts both strings without a separator and later rows
                        ' prepend "Š", so n rows leave n−1 separators.
                        If i = 0 Then
                            strProfileID = PropProf.gvProfile.GetRowCellValue(i, PropProf.gvProfile.Columns("PROPERTYID"))
                            If PropProf.gvProfile.GetRowCellValue(i, "DATATYPE").ToString.ToUpper = "DATE" Then
                                If PropProf.gvProfile.GetRowCellValue(i, "PROPERTYVALUE").ToString.Trim <> "" Then
                                    strproValues = String_to_Date(PropProf.gvProfile.GetRowCellValue(i, "PROPERTYVALUE"))
                                Else
                                    strproValues = ""
                                End If
                            Else
                                strproValues = PropProf.gvProfile.GetRowCellValue(i, "PROPERTYVALUE").ToString.Trim
                            End If
                        Else
                            strProfileID = strProfileID + "Š" & PropProf.gvProfile.GetRowCellValue(i, PropProf.gvProfile.Columns("PROPERTYID"))
                            If PropProf.gvProfile.GetRowCellValue(i, "DATATYPE").ToString.ToUpper = "DATE" Then
                                If PropProf.gvProfile.GetRowCellValue(i, "PROPERTYVALUE").ToString.Trim <> "" Then
                                    strproValues = strproValues + "Š" + String_to_Date(PropProf.gvProfile.GetRowCellValue(i, "PROPERTYVALUE"))
                                Else
                                    strproValues = strproValues + "Š"
                                End If
                            Else
                                strproValues = strproValues + "Š" + PropProf.gvProfile.GetRowCellValue(i, "PROPERTYVALUE").ToString.Trim
                            End If
                        End If
                    Next
                    ' Removing the separators tests whether any value was entered. "abcŠ" leaves
                    ' "abc", so PROPERTYIDS becomes "P1ŠP2Š". All-blank values such as "Š" leave
                    ' "", and PROPERTYIDS is sent as DBNull.
                    Dim temppropvalue As String = Replace(strproValues, "Š", "")
                    If temppropvalue = "" Then
                        arrValues.Add(System.DBNull.Value)
                    Else
                        arrValues.Add(strProfileID + "Š")
                    End If
                    arrFields.Add("PROPERTYVALS")
                    ' PROPERTYVALS always gets a trailing "Š", even when every value is blank. The
                    ' example above gives "abcŠŠ", two blank rows give "ŠŠ", and an empty grid
                    ' gives "Š".
                    arrValues.Add(strproValues + "Š")


                    arrFields.Add("CREATEDDATE")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("MODIFIEDDATE")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("ACCESSEDDATE")
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("FOLDERID")
                    ' FOLDERID is sent as DBNull here. This call passes no output list, so the new
                    ' folder's id is not read back.
                    arrValues.Add(System.DBNull.Value)
                    arrFields.Add("ICONID")
                    ' PictIcon.Tag is 1 from Load unless ChangeIcon stored the chosen ICONID.
                    arrValues.Add(PictIcon.Tag)
                    arrFields.Add("ALERTFLAG")
                    arrValues.Add(False)
                    arrFields.Add("ALERTNAME")
                    arrValues.Add("")
                    arrFields.Add("ALERTVALUE")
                    arrValues.Add("")
                    arrFields.Add("FREQTYPE")
                    arrValues.Add("")
                    arrFields.Add("FREQDAY")
                    arrValues.Add("")
                    arrFields.Add("FREQTIME")
                    arrValues.Add("")
                    arrFields.Add("AUDITINHERIT")
                    arrValues.Add(blnAuditInherit)
                    arrFields.Add("NOTES")
                    arrValues.Add(System.DBNull.Value)
                    ' This two-list overload passes only parameter names and values.
                    objDB.storeProcedureNonQuery("NEWFOLDER", arrFields, arrValues)
                Else
                    ' Template mode reports failure only by setting blnRollback, since
                    ' ImportFromFolderTemplate catches its own exceptions.
                    ImportFromFolderTemplate()
                End If
                ' Commit or rollback happens only for a transaction begun above; blnRollback is
                ' not consulted when an outer transaction was already open.
                If blnTrans Then
                    If blnRollback Then
                        objDB.RollbackTran()
                    Else
                        objDB.CommitTran()
                    End If
                End If
                ' In workflow mode (blnwf True) the explorer tree is left untouched.
                If Not blnwf Then
                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                End If
                ' Refresh Hash Table
                EditHashTable(StrParentId, True)
                If Not blnwf Then
                    ' FillTabPage is skipped while the main form is in the Search module.
                    If objMain.strModule <> "Search" Then
                        objMain.FillTabPage()
                    End If
                End If
                ' The form closes only after the whole save path has run; a failed CheckData
                ' returns earlier and leaves the dialog open for corrections.
                Me.Close()
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ' Exceptions thrown directly in this method, not those swallowed by the template
            ' routines, undo a transaction opened here; the form then stays open.
            If blnTrans Then
                objDB.RollbackTran()
            End If
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the name passes every check: not blank, no reserved characters, no
    ''' leading dot, the profile's required fields filled, the 256-character path limit met, and no
    ''' non-deleted sibling with the same name. Exits without an explicit Return fall to the Boolean
    ''' default False: Exit Function, the duplicate-name branch and the catch.
    ''' </summary>
    Private Function CheckData() As Boolean
        Try
            If txtName.Text.Trim = "" Then
                txtName.Focus()
                ' Focus goes back to the name box so the user can retype at once.
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Checkstring is given the characters / \ : * ? " < > |; a name beginning with "." is
            ' rejected too.
            If Checkstring(txtName.Text.Trim, "/\:*?""<>|") OrElse txtName.Text.Trim.StartsWith(".") = True Then
                XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            ' A False result from the property control's required-field check stops the save, with
            ' no message from this method.
            If PropProf.checkrequiredField() = False Then
                Return False
            End If
            ' A blank parent id skips the length and duplicate checks and accepts the name.
            If StrParentId <> "" Then
                ' GetPath's result is split on ">" and element 1 is taken as the parent's path;
                ' that path plus "\" and the name must stay within 256 characters. Example: a
                ' 250-character path, the backslash and a 6-character name make 257, which is
                ' rejected.
                Dim strPath() As String = GetPath(StrParentId, "N").Split(">")
                If (strPath(1).ToString & "\" & txtName.Text).Length > 256 Then
                    XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                ElseIf objDB.cmdExecuteScalar("select FOLDERNAME from FOLDERSTRUCTURE where Upper(FOLDERNAME) = '" & Replace(UCase(Trim(txtName.Text)), "'", "''") & "' and FOLDERHEADER  " & IIf(StrParentId = "", " Is Null", " = '" & StrParentId & "'") & " and FOLDERDELETEFLAG <> 'Y'") <> "-1" Then
                    ' After the warning this branch ends without Return, so CheckData yields False
                    ' and the save stops.
                    XtraMessageBox.Show(Me, Message("A23") & " '" & Trim(txtName.Text) & "' " & Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Copies each top-level node of the selected template (FTID from txtName.Tag, FOLDERHEADER
    ''' null) as a new folder under StrParentId, then recurses into its children through
    ''' InsertTemplateSubFolder. Every top-level node gets the name and description typed on the
    ''' form and the chosen section. An exception stops the loop, sets blnRollback and is logged,
    ''' leaving cmdSave_Click to roll back.
    ''' </summary>
    Private Sub ImportFromFolderTemplate()
        Dim i As Integer
        Try
            Dim Ds As New DataSet
            ' txtName.Tag holds the TEMPLATEID stored by lkupFolderTemplate_EditValueChanged.
            objDB.cmdDataset("select * from FOLDERTEMPLATESTRUCTURE WHERE FTID ='" & txtName.Tag & "' and FOLDERHEADER IS NULL ", Ds, "FolderTemplate")
            ' One pass per top-level template node. An empty result creates nothing and leaves
            ' blnRollback False, so the transaction commits with no changes.
            For i = 0 To Ds.Tables("FolderTemplate").Rows.Count - 1
                ' This storeProcedureNonQuery overload takes six lists: parameter names, values, a
                ' per-parameter number in arrSize, SQL types, lengths, and arrOutputValue for
                ' results. Each parameter below adds exactly one entry to each of the first five
                ' lists.
                Dim arrFields As New ArrayList
                Dim arrData As New ArrayList
                Dim arrSize As New ArrayList
                Dim arrOutputValue As New ArrayList
                Dim arrDataType As New ArrayList
                Dim arrCount As New ArrayList
                arrFields.Add("OPERATION")
                arrData.Add("IMPORT")
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(10)
                arrFields.Add("FOLDER_STATUS")
                arrData.Add("NEWFOLDER")
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(10)
                arrFields.Add("SRCFID")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(10)
                arrFields.Add("UID")
                arrData.Add(strUserId)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(6)
                arrFields.Add("FHEAD")
                ' A blank parent id becomes DBNull, placing the folder at the top level.
                arrData.Add(IIf(StrParentId = "", System.DBNull.Value, StrParentId))
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(10)
                arrFields.Add("FNAME")
                arrData.Add(txtName.Text)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.NVarChar)
                arrCount.Add(250)
                arrFields.Add("FDESC")
                arrData.Add(txtDesc.Text)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.NVarChar)
                arrCount.Add(500)
                arrFields.Add("SECTIONID")
                If lkupSection.EditValue Is Nothing OrElse lkupSection.EditValue = "" Then
                    arrData.Add(System.DBNull.Value)
                Else
                    arrData.Add(lkupSection.EditValue)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(10)
                'Apply Parent Settings - In Case of Security , Audit and Profile : True from the folder Template
                If Ds.Tables("FolderTemplate").Rows(i).Item("ApplyParentProfile") = True Or _
                Ds.Tables("FolderTemplate").Rows(i).Item("ApplyParentSecurity") = True Or _
                Ds.Tables("FolderTemplate").Rows(i).Item("ApplyParentAudit") = True Then
                    ' PARENTSETTING is loaded only when the node uses at least one parent setting.
                    ' The previous copy is dropped first so the row read comes from this query.
                    ' The flags are read per template row, so one node may inherit security while
                    ' keeping its own profile and audit.
                    If Ds.Tables.Contains("PARENTSETTING") Then
                        Ds.Tables.Remove("PARENTSETTING")
                    End If
                    ' Parent settings are read from StrParentId, the folder chosen on the form.
                    objDB.cmdDataset("Select SECURITYID,AUDITID,PROFILEID from FOLDERSTRUCTURE WHERE FOLDERID = '" + StrParentId + "'", Ds, "PARENTSETTING")
                End If
                ' SEID, PFID and ATID each come from the parent folder when their own ApplyParent
                ' flag is True, and from the template row otherwise.
                arrFields.Add("SEID")
                If Ds.Tables("FolderTemplate").Rows(i).Item("ApplyParentSecurity") = True Then
                    arrData.Add(Ds.Tables("PARENTSETTING").Rows(0).Item("SECURITYID").ToString)
                Else
                    arrData.Add(Ds.Tables("FolderTemplate").Rows(i).Item("SECURITYID").ToString)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(10)
                arrFields.Add("SEFLAG")
                arrData.Add(True)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Bit)
                arrCount.Add(1)
                arrFields.Add("RIGHTVALUE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)
                arrFields.Add("USERVALUE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)
                arrFields.Add("PFID")
                If Ds.Tables("FolderTemplate").Rows(i).Item("ApplyParentProfile") = True Then
                    arrData.Add(Ds.Tables("PARENTSETTING").Rows(0).Item("PROFILEID").ToString)
                Else
                    arrData.Add(Ds.Tables("FolderTemplate").Rows(i).Item("PROFILEID").ToString)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(10)
                arrFields.Add("PROFILEVALUE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)
                arrFields.Add("DEFAULTVALUE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)
                arrFields.Add("PFFLAG")
                arrData.Add(True)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Bit)
                arrCount.Add(1)
                arrFields.Add("ATID")
                If Ds.Tables("FolderTemplate").Rows(i).Item("ApplyParentAudit") = True Then
                    arrData.Add(Ds.Tables("PARENTSETTING").Rows(0).Item("AUDITID").ToString)
                Else
                    arrData.Add(Ds.Tables("FolderTemplate").Rows(i).Item("AUDITID").ToString)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(10)
                arrFields.Add("ATFLAG")
                arrData.Add(True)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Bit)
                arrCount.Add(1)
                arrFields.Add("AUDITVALUE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)
                ' CustomiseTable holds the template node's customised properties and is reloaded
                ' for every node.
                If Ds.Tables.Contains("CustomiseTable") Then
                    Ds.Tables.Remove("CustomiseTable")
                End If
                ' The join is restricted to this node's FILEFOLDERID, so only its own settings are
                ' read.
                objDB.cmdDataset("select  FS.FOLDERID AS FolTemplateID,propertyid,OrderId,USERID from FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" + Ds.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString + "'", Ds, "CustomiseTable")
                Dim arrStrCustomise, arrOrder As String
                arrStrCustomise = ""
                arrOrder = ""
                Dim j As Integer
                ' Builds comma-terminated lists in query order. Example: rows (P1, order 1) and
                ' (P2, order 2) give "P1,P2," for PROPERTYVALUES and "1,2," for ORDERINDEX. With
                ' no rows both stay empty and are sent as DBNull.
                For j = 0 To Ds.Tables("CustomiseTable").Rows.Count - 1
                    If arrStrCustomise = "" Then
                        arrStrCustomise = Ds.Tables("CustomiseTable").Rows(j).Item("propertyid") & ","
                        arrOrder = Ds.Tables("CustomiseTable").Rows(j).Item("OrderId") & ","
                    Else
                        arrStrCustomise = arrStrCustomise & Ds.Tables("CustomiseTable").Rows(j).Item("propertyid") & ","
                        arrOrder = arrOrder & Ds.Tables("CustomiseTable").Rows(j).Item("OrderId") & ","
                    End If
                Next
                arrFields.Add("PROPERTYVALUES")
                If arrStrCustomise = "" Then
                    arrData.Add(System.DBNull.Value)
                Else
                    arrData.Add(arrStrCustomise)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)

                arrFields.Add("ORDERINDEX")
                If arrOrder = "" Then
                    arrData.Add(System.DBNull.Value)
                Else
                    arrData.Add(arrOrder)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)

                If Ds.Tables.Contains("PropertyTable") Then
                    Ds.Tables.Remove("PropertyTable")
                End If
                ' PropertyTable holds the node's preset property values, from which PROPERTYIDS,
                ' PROPERTYVALS and PROFILEID are built.
                objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID  from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" + Ds.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString + "'", Ds, "PropertyTable")
                Dim strProfileID As String = String.Empty
                Dim strproValues As String = String.Empty
                ' Zero property rows leave both strings empty, and PROPERTYIDS and PROPERTYVALS
                ' are then sent as DBNull.
                If Ds.Tables("PropertyTable").Rows.Count > 0 Then
                    Dim k As Integer
                    ' Each id and each value is followed by "Š". Example: (P1, "x") and (P2, "")
                    ' give "P1ŠP2Š" and "xŠŠ".
                    For k = 0 To Ds.Tables("PropertyTable").Rows.Count - 1
                        If strProfileID = "" Then
                            strProfileID = Ds.Tables("PropertyTable").Rows(k).Item("PropertyID") & "Š"
                            strproValues = Ds.Tables("PropertyTable").Rows(k).Item("PropertyValue") & "Š"
                        Else
                            strProfileID = strProfileID & Ds.Tables("PropertyTable").Rows(k).Item("PropertyID") & "Š"
                            strproValues = strproValues & Ds.Tables("PropertyTable").Rows(k).Item("PropertyValue") & "Š"
                        End If
                    Next
                End If

                arrFields.Add("PROFILEID")
                If Ds.Tables("PropertyTable").Rows.Count > 0 Then
                    ' PROFILEID comes from the first property row only; with no property rows it
                    ' is DBNull.
                    arrData.Add(Ds.Tables("PropertyTable").Rows(0).Item("PROFILEID").ToString)
                Else
                    arrData.Add(System.DBNull.Value)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(6)

                arrFields.Add("PROPERTYIDS")
                If strProfileID <> "" Then
                    arrData.Add(strProfileID)
                Else
                    arrData.Add(System.DBNull.Value)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)
                arrFields.Add("PROPERTYVALS")
                If strproValues <> "" Then
                    arrData.Add(strproValues)
                Else
                    arrData.Add(System.DBNull.Value)
                End If
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)

                arrFields.Add("CREATEDDATE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.DateTime)
                arrCount.Add(8)
                arrFields.Add("MODIFIEDDATE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.DateTime)
                arrCount.Add(8)
                arrFields.Add("ACCESSEDDATE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.DateTime)
                arrCount.Add(8)
                arrFields.Add("FOLDERID")
                arrData.Add(System.DBNull.Value)
                ' FOLDERID is the only entry given 2 in arrSize. After the call, arrOutputValue(0)
                ' is read as the new folder's id.
                arrSize.Add(2)
                arrDataType.Add(SqlDbType.Char)
                arrCount.Add(10)
                arrFields.Add("ICONID")
                ' Top-level copied folders get the icon chosen on the form; nested template
                ' folders are sent 1.
                arrData.Add(PictIcon.Tag)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Int)
                arrCount.Add(2)
                arrFields.Add("ALERTFLAG")
                arrData.Add(False)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Bit)
                arrCount.Add(1)
                arrFields.Add("ALERTNAME")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.NVarChar)
                arrCount.Add(250)
                arrFields.Add("ALERTVALUE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(1000)
                arrFields.Add("FREQTYPE")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(20)
                arrFields.Add("FREQDAY")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(10)
                arrFields.Add("FREQTIME")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.VarChar)
                arrCount.Add(10)
                arrFields.Add("AUDITINHERIT")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.Bit)
                arrCount.Add(1)
                arrFields.Add("NOTES")
                arrData.Add(System.DBNull.Value)
                arrSize.Add(1)
                arrDataType.Add(SqlDbType.NVarChar)
                arrCount.Add(0)
                Dim strNewFolderID As String
                ' arrOutputValue is filled by this call.
                objDB.storeProcedureNonQuery("NEWFOLDER", arrFields, arrData, arrSize, arrOutputValue, arrDataType, arrCount)
                ' The new folder id links the copy to its template node and becomes the parent for
                ' the node's children.
                strNewFolderID = arrOutputValue(0)
                arrFields.Clear()
                arrData.Clear()
                arrSize.Clear()
                arrOutputValue.Clear()
                arrDataType.Clear()
                arrCount.Clear()
                arrFields = New ArrayList
                arrData = New ArrayList
                arrFields.Add("FILEFOLDERID")
                arrData.Add(strNewFolderID)
                arrFields.Add("FILEFOLDERTEMPLATEID")
                arrData.Add(Ds.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString)
                ' Records which template node this folder was created from; this overload takes
                ' only names and values.
                objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrFields, arrData)
                arrFields.Clear()
                arrData.Clear()
                ' Recursion creates this node's template children under strNewFolderID,
                ' depth-first, before the next top-level node is handled.
                InsertTemplateSubFolder(Ds.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString, strNewFolderID)
            Next
        Catch ex As Exception
            ' Catching here stops the remaining top-level nodes. Rows already inserted stay until
            ' cmdSave_Click rolls back a transaction it opened.
            blnRollback = True
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the template children of strFileFolderId under strParentFolderID, in FILEFOLDERID
    ''' order. Ids beginning "TF" are files: their stored bytes go to the temp folder, are
    ''' registered through NEWFILE, uploaded over mySocket and linked to the template. Other ids are
    ''' folders, created through NEWFOLDER and then recursed into. Recursion ends at nodes with no
    ''' children, and an exception sets blnRollback and stops the current level.
    ''' </summary>
    Private Sub InsertTemplateSubFolder(ByVal strFileFolderId As String, ByVal strParentFolderID As String)
        Try
            Dim strFileID, arrPhysicalPath() As String
            Dim strTempPhysicalPath As String
            Dim lngFileSize As Long
            Dim dsTemplateFolder As New DataSet
            ' Children are found by a FOLDERHEADER equal to the template node id.
            objDB.cmdDataset("select * from FOLDERTEMPLATESTRUCTURE WHERE FOLDERHEADER ='" + strFileFolderId + "' order by FILEFOLDERID", dsTemplateFolder, "FolderTemplate")
            If dsTemplateFolder.Tables("FolderTemplate").Rows.Count > 0 Then
                Dim i As Integer
                ' Each child is handled fully, including any recursion for folders, before the
                ' next child starts.
                For i = 0 To dsTemplateFolder.Tables("FolderTemplate").Rows.Count - 1
                    ' The "TF" prefix on FILEFOLDERID is the only test separating file nodes from
                    ' folder nodes.
                    If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString.StartsWith("TF") Then
                        Dim ascEncoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
                        Dim strFileContent As String = ascEncoding.GetString(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILECONTENT"))
                        Dim FileData As Byte() = dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILECONTENT")
                        ' The stored name must be a bare file name that resolves directly inside
                        ' the temp folder before any bytes are written. Otherwise a message is
                        ' shown, and Exit Sub stops the remaining children at this level without
                        ' setting blnRollback.
                        If Not IsPlainTempFileName(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME").ToString) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        ' Writes FILECONTENT to the temp path plus the name, replacing any file
                        ' already there, then clears the attributes so the copy can be deleted
                        ' later.
                        File.WriteAllBytes(Path.GetTempPath & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"), dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILECONTENT"))
                        File.SetAttributes(Path.GetTempPath & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"), FileAttributes.Normal)
                        ' Here arrField plays the part that arrDataType has in
                        ' ImportFromFolderTemplate: the SQL type of each parameter.
                        Dim arrFields, arrData, arrSize, arrOutputValue, arrField, arrCount As ArrayList
                        arrFields = New ArrayList
                        arrData = New ArrayList
                        arrSize = New ArrayList
                        arrOutputValue = New ArrayList
                        arrField = New ArrayList
                        arrCount = New ArrayList
                        arrFields.Add("OPERATION")
                        arrData.Add("IMPORT")
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(10)
                        arrFields.Add("FILE_STATUS")
                        arrData.Add("NEWFILE")
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(10)
                        arrFields.Add("SRCFLID")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("FID")
                        arrData.Add(strParentFolderID)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("FNAME")
                        arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"))
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(255)
                        arrFields.Add("FDESC")
                        Dim strNotes As String = String.Empty
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(500)
                        arrFields.Add("FSIZE")
                        ' FSIZE is the length in bytes of the temp copy just written.
                        arrData.Add(FileLen(Path.GetTempPath & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME")))
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Float)
                        arrCount.Add(8)

                        arrFields.Add("UID")
                        arrData.Add(strUserId)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(6)
                        arrFields.Add("vernote")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(255)
                        arrFields.Add("THUMBNAIL")
                        Dim intPageCount As Integer = 0
                        ' CreateThumbnailNew receives the temp file, WT, HT and intPageCount;
                        ' intPageCount is then sent as PAGECOUNT. A Nothing result sends DBNull
                        ' with length 0.
                        Dim ImgContent As Byte() = CreateThumbnailNew(Path.GetTempPath + dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME").ToString, WT, HT, intPageCount, 1)
                        If ImgContent IsNot Nothing Then
                            arrData.Add(ImgContent)
                            ' The THUMBNAIL length is added here, before its arrSize and arrField
                            ' entries. The lists still line up because each gets exactly one entry
                            ' for this parameter.
                            arrCount.Add(ImgContent.Length)
                        Else
                            arrData.Add(System.DBNull.Value)
                            arrCount.Add(0)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarBinary)
                        arrFields.Add("NOTES")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(0)
                        arrFields.Add("LINKTO")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("PAGECOUNT")
                        arrData.Add(intPageCount)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Int)
                        arrCount.Add(4)
                        arrFields.Add("OCRFLAG")
                        arrData.Add(0)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.SmallInt)
                        arrCount.Add(2)
                        arrFields.Add("SECTIONID")
                        ' Files from templates are sent an empty SECTIONID string, not DBNull.
                        arrData.Add("")
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        'Apply Parent Settings - In Case of Security , Audit and Profile : True from the folder Template
                        If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentSecurity") = True Or _
                        dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentAudit") = True Then
                            ' For files only security and audit can come from the parent.
                            ' PARENTSETTING is read from strParentFolderID, the folder created for
                            ' this level in the current import, not the folder chosen on the form.
                            If dsTemplateFolder.Tables.Contains("PARENTSETTING") Then
                                dsTemplateFolder.Tables.Remove("PARENTSETTING")
                            End If
                            objDB.cmdDataset("Select SECURITYID,AUDITID from FOLDERSTRUCTURE WHERE FOLDERID = '" + strParentFolderID + "'", dsTemplateFolder, "PARENTSETTING")
                        End If
                        arrFields.Add("SEID")
                        If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentSecurity") = True Then
                            arrData.Add(dsTemplateFolder.Tables("PARENTSETTING").Rows(0).Item("SECURITYID").ToString)
                        Else
                            arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("SECURITYID").ToString)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("ATID")
                        If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentAudit") = True Then
                            arrData.Add(dsTemplateFolder.Tables("PARENTSETTING").Rows(0).Item("AUDITID").ToString)
                        Else
                            arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("AUDITID").ToString)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("USERPROFILEDECISION")
                        ' USERPROFILEDECISION is always 1 for template files.
                        arrData.Add(1)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        If dsTemplateFolder.Tables.Contains("PropertyTable") Then
                            dsTemplateFolder.Tables.Remove("PropertyTable")
                        End If
                        objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID  from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" + dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString + "'", dsTemplateFolder, "PropertyTable")
                        Dim arrProperty, arrValue, arrStrCustomise As String
                        arrProperty = ""
                        arrValue = ""
                        arrStrCustomise = String.Empty
                        Dim k As Integer
                        If dsTemplateFolder.Tables("PropertyTable").Rows.Count > 0 Then
                            ' arrProperty collects comma-terminated ids and arrValue collects
                            ' values each followed by "Š". arrStrCustomise gets one "Š" per row,
                            ' which is exactly what arrValue would be if every value were empty.
                            For k = 0 To dsTemplateFolder.Tables("PropertyTable").Rows.Count - 1
                                If arrProperty = "" Then
                                    arrProperty = dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyID") & ","
                                    arrValue = dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyValue") & "Š"
                                    arrStrCustomise = "Š"
                                Else
                                    arrProperty = arrProperty & dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyID") & ","
                                    arrValue = arrValue & dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyValue") & "Š"
                                    arrStrCustomise = arrStrCustomise + "Š"
                                End If
                            Next
                        End If
                        arrFields.Add("PROFILEID")
                        If dsTemplateFolder.Tables("PropertyTable").Rows.Count > 0 Then
                            arrData.Add(dsTemplateFolder.Tables("PropertyTable").Rows(0).Item("PROFILEID").ToString)
                        Else
                            arrData.Add(System.DBNull.Value)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(6)

                        arrFields.Add("PROPERTYIDS")
                        If arrProperty <> "" Then
                            arrData.Add(arrProperty)
                        Else
                            arrData.Add(System.DBNull.Value)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("PROPERTYVALS")
                        ' Sends DBNull when no value has text. Example: two blank values give
                        ' arrValue "ŠŠ", equal to arrStrCustomise "ŠŠ", so DBNull is sent; values
                        ' "x" and "" give "xŠŠ", which differs and is sent. With no property rows
                        ' both are empty and DBNull is sent.
                        If arrStrCustomise <> arrValue Then
                            arrData.Add(arrValue)
                        Else
                            arrData.Add(System.DBNull.Value)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)

                        arrFields.Add("CREATEDDATE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.DateTime)
                        arrCount.Add(8)
                        arrFields.Add("MODIFIEDDATE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.DateTime)
                        arrCount.Add(8)
                        arrFields.Add("ACCESSEDDATE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.DateTime)
                        arrCount.Add(8)
                        arrFields.Add("FILEID")
                        arrData.Add(System.DBNull.Value)
                        ' FILEID is the only entry given 3 in arrSize. After the call,
                        ' arrOutputValue(0) is read as the new file's id.
                        arrSize.Add(3)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        ' Creates the file row; its new id is read from the output list right
                        ' after.
                        objDB.storeProcedureNonQuery("NEWFILE", arrFields, arrData, arrSize, arrOutputValue, arrField, arrCount)
                        strFileID = arrOutputValue(0).ToString
                        arrFields.Clear()
                        arrData.Clear()
                        arrSize.Clear()
                        arrOutputValue.Clear()
                        arrField.Clear()
                        arrCount.Clear()


                        ' The size is read again from the temp file for the upload message.
                        lngFileSize = FileLen(Path.GetTempPath & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"))

                        ' Element 0 of GetPath's ">"-split result for the new file is taken, and
                        ' its directory part goes into the upload message.
                        arrPhysicalPath = GetPath(strFileID, "N").Split(">")
                        strTempPhysicalPath = Path.GetDirectoryName(arrPhysicalPath(0))
                        ' The message is "UPL5" plus file id, extension (from the last dot), ">",
                        ' size, ">", directory, ">". Example: id F000000009, "report.pdf", 2048
                        ' bytes and directory D give "UPL5F000000009.pdf>2048>D>". A name without
                        ' a dot omits the extension.
                        If InStr(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"), ".") Then
                            ' A name containing a reserved character or starting with a dot shows
                            ' the message, and Exit Sub stops the remaining children at this
                            ' level. The file row inserted above stays.
                            If Checkstring(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"), "\/:*?<>|") = False AndAlso dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME").StartsWith(".") = False Then
                                mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strFileID.ToString & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME").ToString.Substring(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME").ToString.LastIndexOf(".")) & ">" & lngFileSize & ">" & strTempPhysicalPath & ">")
                            Else
                                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        Else
                            mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strFileID.ToString & ">" & lngFileSize & ">" & strTempPhysicalPath & ">")
                        End If
                        mySocket.strSourcePhysicalPath = Path.GetTempPath & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME")
                        ' The temp copy is deleted only when uploadfile returns True. A failed
                        ' delete is ignored, and a failed upload leaves the temp file in place.
                        If mySocket.uploadfile() Then
                            Try
                                File.SetAttributes(Path.GetTempPath & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"), FileAttributes.Normal)
                                File.Delete(Path.GetTempPath & dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"))
                            Catch ex As Exception
                            End Try
                        End If
                        arrFields = New ArrayList
                        arrData = New ArrayList
                        arrFields.Add("FILEFOLDERID")
                        arrData.Add(strFileID)
                        arrFields.Add("FILEFOLDERTEMPLATEID")
                        arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString)
                        ' Links the new file to its template node, as is done for folders.
                        objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrFields, arrData)
                        arrFields.Clear()
                        arrData.Clear()
                    Else
                        ' Folder nodes use the same NEWFOLDER parameter set as
                        ' ImportFromFolderTemplate, with some values replaced. The name comes from
                        ' the template row, description and section are DBNull, ICONID is 1, and
                        ' the parent is strParentFolderID.
                        Dim arrFields, arrData, arrSize, arrOutputValue, arrField, arrCount As ArrayList
                        arrFields = New ArrayList
                        arrData = New ArrayList
                        arrSize = New ArrayList
                        arrOutputValue = New ArrayList
                        arrField = New ArrayList
                        arrCount = New ArrayList
                        arrFields.Add("OPERATION")
                        arrData.Add("IMPORT")
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(10)
                        arrFields.Add("FOLDER_STATUS")
                        arrData.Add("NEWFOLDER")
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(10)
                        arrFields.Add("SRCFID")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("UID")
                        arrData.Add(strUserId)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(6)
                        arrFields.Add("FHEAD")
                        arrData.Add(strParentFolderID)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("FNAME")
                        arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERNAME"))
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(250)
                        arrFields.Add("FDESC")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(500)
                        arrFields.Add("SECTIONID")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        ' Parent settings are loaded when any of the three ApplyParent flags is
                        ' set, and the previous PARENTSETTING copy is dropped first.
                        If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentProfile") = True Or _
                         dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentSecurity") = True Or _
                         dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentAudit") = True Then
                            If dsTemplateFolder.Tables.Contains("PARENTSETTING") Then
                                dsTemplateFolder.Tables.Remove("PARENTSETTING")
                            End If
                            ' Reads from strParentFolderID, the folder created one level up in
                            ' this import.
                            objDB.cmdDataset("Select SECURITYID,AUDITID,PROFILEID from FOLDERSTRUCTURE WHERE FOLDERID = '" + strParentFolderID + "'", dsTemplateFolder, "PARENTSETTING")
                        End If
                        arrFields.Add("SEID")
                        If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentSecurity") = True Then
                            arrData.Add(dsTemplateFolder.Tables("PARENTSETTING").Rows(0).Item("SECURITYID").ToString)
                        Else
                            arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("SECURITYID").ToString)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("SEFLAG")
                        arrData.Add(True)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Bit)
                        arrCount.Add(1)
                        arrFields.Add("RIGHTVALUE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("USERVALUE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("PFID")
                        If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentProfile") = True Then
                            arrData.Add(dsTemplateFolder.Tables("PARENTSETTING").Rows(0).Item("PROFILEID").ToString)
                        Else
                            arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("PROFILEID").ToString)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("PROFILEVALUE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("DEFAULTVALUE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("PFFLAG")
                        arrData.Add(True)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Bit)
                        arrCount.Add(1)

                        arrFields.Add("ATID")
                        If dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("ApplyParentAudit") = True Then
                            arrData.Add(dsTemplateFolder.Tables("PARENTSETTING").Rows(0).Item("AUDITID").ToString)
                        Else
                            arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("AUDITID").ToString)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)
                        arrFields.Add("ATFLAG")
                        arrData.Add(True)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Bit)
                        arrCount.Add(1)
                        arrFields.Add("AUDITVALUE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)

                        Dim i1 As Integer
                        If dsTemplateFolder.Tables.Contains("CustomiseTable") Then
                            dsTemplateFolder.Tables.Remove("CustomiseTable")
                        End If
                        ' Customised property ids and order ids become comma-terminated lists, as
                        ' in ImportFromFolderTemplate.
                        objDB.cmdDataset("select  FS.FOLDERID AS FolTemplateID,propertyid,OrderId,USERID from FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" + dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString + "'", dsTemplateFolder, "CustomiseTable")
                        Dim arrStrCustomise, arrOrder As String
                        arrStrCustomise = ""
                        arrOrder = ""
                        For i1 = 0 To dsTemplateFolder.Tables("CustomiseTable").Rows.Count - 1
                            If arrStrCustomise = "" Then
                                arrStrCustomise = dsTemplateFolder.Tables("CustomiseTable").Rows(i1).Item("propertyid") & ","
                                arrOrder = dsTemplateFolder.Tables("CustomiseTable").Rows(i1).Item("OrderId") & ","
                            Else
                                arrStrCustomise = arrStrCustomise & dsTemplateFolder.Tables("CustomiseTable").Rows(i1).Item("propertyid") & ","
                                arrOrder = arrOrder & dsTemplateFolder.Tables("CustomiseTable").Rows(i1).Item("OrderId") & ","
                            End If
                        Next
                        arrFields.Add("PROPERTYVALUES")
                        If arrStrCustomise = "" Then
                            arrData.Add(System.DBNull.Value)
                        Else
                            arrData.Add(arrStrCustomise)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)

                        arrFields.Add("ORDERINDEX")
                        If arrOrder = "" Then
                            arrData.Add(System.DBNull.Value)
                        Else
                            arrData.Add(arrOrder)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)

                        If dsTemplateFolder.Tables.Contains("PropertyTable") Then
                            dsTemplateFolder.Tables.Remove("PropertyTable")
                        End If
                        objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID  from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" + dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString + "'", dsTemplateFolder, "PropertyTable")
                        Dim arrProperty, arrValue As String
                        arrProperty = ""
                        arrValue = ""
                        If dsTemplateFolder.Tables("PropertyTable").Rows.Count > 0 Then
                            Dim k As Integer
                            ' Here property ids are comma-terminated while values are
                            ' "Š"-terminated; (P1, "x") and (P2, "y") give "P1,P2," and "xŠyŠ".
                            ' Unlike the file branch, PROPERTYVALS is sent whenever there is at
                            ' least one property row, even if every value is blank.
                            For k = 0 To dsTemplateFolder.Tables("PropertyTable").Rows.Count - 1
                                If arrProperty = "" Then
                                    arrProperty = dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyID") & ","
                                    arrValue = dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyValue") & "Š"
                                Else
                                    arrProperty = arrProperty & dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyID") & ","
                                    arrValue = arrValue & dsTemplateFolder.Tables("PropertyTable").Rows(k).Item("PropertyValue") & "Š"
                                End If
                            Next
                        End If
                        arrFields.Add("PROFILEID")
                        If dsTemplateFolder.Tables("PropertyTable").Rows.Count > 0 Then
                            arrData.Add(dsTemplateFolder.Tables("PropertyTable").Rows(0).Item("PROFILEID").ToString)
                        Else
                            arrData.Add(System.DBNull.Value)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(6)
                        arrFields.Add("PROPERTYIDS")
                        If arrProperty <> "" Then
                            arrData.Add(arrProperty)
                        Else
                            arrData.Add(System.DBNull.Value)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("PROPERTYVALS")
                        If arrValue <> "" Then
                            arrData.Add(arrValue)
                        Else
                            arrData.Add(System.DBNull.Value)
                        End If
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("CREATEDDATE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.DateTime)
                        arrCount.Add(8)
                        arrFields.Add("MODIFIEDDATE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.DateTime)
                        arrCount.Add(8)
                        arrFields.Add("ACCESSEDDATE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.DateTime)
                        arrCount.Add(8)
                        arrFields.Add("FOLDERID")
                        arrData.Add(System.DBNull.Value)
                        ' FOLDERID again gets 2 in arrSize, and arrOutputValue(0) supplies the new
                        ' folder id.
                        arrSize.Add(2)
                        arrField.Add(SqlDbType.Char)
                        arrCount.Add(10)

                        arrFields.Add("ICONID")
                        arrData.Add(1)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Int)
                        arrCount.Add(2)
                        arrFields.Add("ALERTFLAG")
                        arrData.Add(False)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Bit)
                        arrCount.Add(1)
                        arrFields.Add("ALERTNAME")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(250)
                        arrFields.Add("ALERTVALUE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(1000)
                        arrFields.Add("FREQTYPE")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(20)
                        arrFields.Add("FREQDAY")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(10)
                        arrFields.Add("FREQTIME")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.VarChar)
                        arrCount.Add(10)
                        arrFields.Add("AUDITINHERIT")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.Bit)
                        arrCount.Add(1)
                        arrFields.Add("NOTES")
                        arrData.Add(System.DBNull.Value)
                        arrSize.Add(1)
                        arrField.Add(SqlDbType.NVarChar)
                        arrCount.Add(0)
                        Dim strNewFolderID As String
                        ' Creates the subfolder and returns its id in arrOutputValue(0).
                        objDB.storeProcedureNonQuery("NEWFOLDER", arrFields, arrData, arrSize, arrOutputValue, arrField, arrCount)
                        strNewFolderID = arrOutputValue(0)
                        arrFields.Clear()
                        arrData.Clear()
                        arrSize.Clear()
                        arrOutputValue.Clear()
                        arrField.Clear()
                        arrCount.Clear()
                        arrFields = New ArrayList
                        arrData = New ArrayList
                        arrFields.Add("FILEFOLDERID")
                        arrData.Add(strNewFolderID)
                        arrFields.Add("FILEFOLDERTEMPLATEID")
                        arrData.Add(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString)
                        ' Records the template node this subfolder came from.
                        objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrFields, arrData)
                        arrFields.Clear()
                        arrData.Clear()
                        ' Recurses with this template node as the new root and the new folder as
                        ' the parent, so the created tree is as deep as the template.
                        InsertTemplateSubFolder(dsTemplateFolder.Tables("FolderTemplate").Rows(i).Item("FILEFOLDERID").ToString, strNewFolderID)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Set so cmdSave_Click rolls back. An exception in a nested call is caught at that
            ' level and stops only that level's remaining rows; the caller's loop then continues.
            blnRollback = True
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a non-empty bare file name whose resolved full path lies directly in
    ''' the temp folder. Example: "a.txt" passes. "sub\a.txt" fails because GetFileName gives
    ''' "a.txt". ".." passes the first test but resolves to the temp folder's parent, so its
    ''' directory differs and it fails.
    ''' </summary>
    Private Function IsPlainTempFileName(ByVal strName As String) As Boolean
        If String.IsNullOrEmpty(strName) OrElse Path.GetFileName(strName) <> strName Then
            Return False
        End If
        ' Trailing separators are trimmed on both sides so temp paths with or without a final
        ' separator compare equal; the comparison ignores case.
        Dim strBase As String = Path.GetFullPath(Path.GetTempPath).TrimEnd(Path.DirectorySeparatorChar)
        Dim strFull As String = Path.GetFullPath(Path.Combine(strBase, strName))
        Dim strDir As String = Path.GetDirectoryName(strFull)
        Return strDir IsNot Nothing AndAlso String.Equals(strDir.TrimEnd(Path.DirectorySeparatorChar), strBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Fills the icon view and shows the icon panel over the form.
    ''' </summary>
    Private Sub HypChangeIcon_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HypChangeIcon.OpenLink
        Try
            LoadIcon()
            pnlIcon.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Binds icons of icontype 'F' to the card layout view, one 20-by-20 card per icon. Columns are
    ''' addressed by position in the select * result: column 1 must be the picture shown through
    ''' RepoPict, and columns 0 and 2 are hidden. ChangeIcon later reads ICON and ICONID by name.
    ''' </summary>
    Private Sub LoadIcon()
        Try
            Dim ds As New DataSet
            objDB.cmdDataset("select * from iconmaster where icontype='F'", ds, Nothing)
            gdIcon.DataSource = ds.Tables(0)
            ' PopulateColumns creates one layout column per result column in query order, which
            ' the positional Columns(0), Columns(1) and Columns(2) settings below rely on.
            layoutIcon.PopulateColumns(ds.Tables(0))
            'Set Card TemplateCard properties
            layoutIcon.TemplateCard.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)

            layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
            ' ByteArray mode matches picture data held as bytes in the column, and Squeeze fits
            ' each image into the 20-by-20 card.
            RepoPict.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
            RepoPict.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze

            RepoPict.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
            RepoPict.ShowMenu = False

            layoutIconCard.Size = New System.Drawing.Size(20, 20)

            layoutIcon.OptionsSelection.MultiSelect = False
            layoutIcon.Columns(1).LayoutViewField.TextVisible = False
            layoutIcon.Columns(1).LayoutViewField.AllowHotTrack = True
            layoutIcon.Columns(1).LayoutViewField.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
            layoutIcon.Columns(1).LayoutViewField.MinSize = New System.Drawing.Size(20, 20)
            layoutIcon.Columns(1).LayoutViewField.MaxSize = New System.Drawing.Size(20, 20)
            ' Cards cannot be edited; selecting and double-clicking still work for ChangeIcon.
            layoutIcon.OptionsBehavior.Editable = False

            layoutIcon.Columns(1).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            layoutIcon.Columns(1).OptionsFilter.AllowFilter = True
            layoutIcon.Columns(1).OptionsFilter.AllowAutoFilter = True
            layoutIcon.Columns(1).OptionsColumn.AllowFocus = True

            layoutIcon.Columns(1).ColumnEdit = RepoPict
            layoutIcon.Columns(1).LayoutViewField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            layoutIcon.OptionsFilter.AllowFilterEditor = False
            layoutIcon.Columns(0).Visible = False
            layoutIcon.Columns(2).Visible = False
            layoutIcon.CardMinSize = New System.Drawing.Size(20, 20)
            ' The partial-card wrap threshold is set to the minimum card width, 20.
            layoutIcon.OptionsView.PartialCardWrapThreshold = layoutIcon.CardMinSize.Width
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Requires the CUSTOMIZEFLAGS_ICONS application right. FrmIcon(2) is shown modally, and the
    ''' icon list is reloaded afterwards so added or removed icons appear; without the right only a
    ''' warning is shown.
    ''' </summary>
    Private Sub hypAddRemove_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hypAddRemove.OpenLink
        Try
            If Applicationright(APPRIGHT.CUSTOMIZEFLAGS_ICONS) Then
                Dim frm As New FrmIcon(2)
                frm.ShowDialog()
                LoadIcon()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the focused icon and hides the panel.
    ''' </summary>
    Private Sub cmdIconOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconOk.Click
        Try
            ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdIconClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconClose.Click
        pnlIcon.Visible = False
    End Sub

    ''' <summary>
    ''' The panel also hides when it loses focus, dropping any unconfirmed choice.
    ''' </summary>
    Private Sub pnlIcon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlIcon.LostFocus
        pnlIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Does nothing when no card is selected. Otherwise it copies the focused row's ICON bytes into
    ''' PictIcon and its ICONID into PictIcon.Tag, which both save paths send as ICONID.
    ''' </summary>
    Private Sub ChangeIcon()
        Try
            If layoutIcon.SelectedRowsCount > 0 Then
                PictIcon.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
                PictIcon.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
                PictIcon.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")
                pnlIcon.Visible = False
                blnIconChange = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Outlines a selected card's field with a 2-pixel blue rectangle drawn 2 pixels outside its
    ''' bounds; bounds (10,10,20,20) give a 24-by-24 rectangle at (8,8).
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                Using penSel As New Pen(Color.Blue, 2)
                    e.Graphics.DrawRectangle(penSel, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking a card applies it the same way as the OK button.
    ''' </summary>
    Private Sub layoutIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles layoutIcon.DoubleClick
        Try
            ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all folder templates into lkupFolderTemplate and opens its popup. Returns False when
    ''' there are no templates (after forcing normal mode) or on any exception, which is not logged
    ''' here; callers then switch back to normal mode.
    ''' </summary>
    Private Function FillFolderTemplatelookup() As Boolean
        Try
            Dim Ds As New DataSet
            ' Sorted by TEMPLATENAME so the popup lists templates alphabetically.
            objDB.cmdDataset("Select TEMPLATEID,TEMPLATENAME ,TEMPDESCRIPTION  from FOLDERTEMPLATEMASTER order by TEMPLATENAME", Ds, "FolderTemplate")
            If Ds.Tables(0).Rows.Count = 0 Then
                rdoNormal.SelectedIndex = 0
                Return False
            End If
            lkupFolderTemplate.Properties.Columns.Clear()
            ' EditValue is reset to "" before binding so no template is preselected;
            ' lkupFolderTemplate_Closed treats "" as no choice.
            lkupFolderTemplate.EditValue = ""
            lkupFolderTemplate.Properties.DataSource = Ds.Tables("FolderTemplate")
            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(Ds.Tables("FolderTemplate").Columns("TEMPLATEID").ToString))
            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(Ds.Tables("FolderTemplate").Columns("TEMPLATENAME").ToString))
            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(Ds.Tables("FolderTemplate").Columns("TEMPDESCRIPTION").ToString))
            lkupFolderTemplate.Properties.DisplayMember = Ds.Tables("FolderTemplate").Columns("TEMPLATENAME").ToString
            ' TEMPLATEID is the value, later stored in txtName.Tag and used as FTID; TEMPLATENAME
            ' is what the user sees and what becomes the folder name.
            lkupFolderTemplate.Properties.ValueMember = Ds.Tables("FolderTemplate").Columns("TEMPLATEID").ToString
            lkupFolderTemplate.Properties.Columns(0).Caption = "TEMPLATEID"
            lkupFolderTemplate.Properties.Columns(1).Caption = "Template Name"
            lkupFolderTemplate.Properties.Columns(2).Caption = "Description"
            lkupFolderTemplate.Properties.Columns(0).Visible = False
            lkupFolderTemplate.Properties.GetDataSourceRowByDisplayValue(lkupFolderTemplate.EditValue)
            lkupFolderTemplate.SendToBack()
            lkupFolderTemplate.Visible = True
            ' Opens the list at once so the user can pick a template without another click.
            lkupFolderTemplate.ShowPopup()
            lkupFolderTemplate.Focus()
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closing the popup without picking a template returns the form to normal mode.
    ''' </summary>
    Private Sub lkupFolderTemplate_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupFolderTemplate.Closed
        If lkupFolderTemplate.EditValue = "" Then
            rdoNormal.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Copies the template's display name into txtName, which becomes the name of each top-level
    ''' copied folder. The TEMPLATEID goes into txtName.Tag for ImportFromFolderTemplate.
    ''' </summary>
    Private Sub lkupFolderTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupFolderTemplate.EditValueChanged
        Try
            txtName.Text = lkupFolderTemplate.Text
            txtName.Tag = lkupFolderTemplate.EditValue
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the template list when the lookup's enabled state changes while template mode is on
    ''' and a template is already chosen.
    ''' </summary>
    Private Sub lkupFolderTemplate_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupFolderTemplate.EnabledChanged
        Try
            If rdoTemplate.SelectedIndex = 0 Then
                If lkupFolderTemplate.EditValue <> "" Then
                    FillFolderTemplatelookup()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the template option reopens the list; if no templates load, normal mode is
    ''' restored.
    ''' </summary>
    Private Sub rdoTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoTemplate.Click
        Try
            If rdoTemplate.SelectedIndex = 0 Then
                If FillFolderTemplatelookup() = False Then
                    rdoNormal.SelectedIndex = 0
                Else
                    lkupFolderTemplate.Visible = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' rdoTemplate and rdoNormal act as one choice. Selecting a template sets rdoNormal to -1 and
    ''' disables the property panel. Clearing it selects rdoNormal, blanks the name and template id,
    ''' and re-enables the panel. If no templates load, rdoNormal goes back to 0.
    ''' </summary>
    Private Sub rdoTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTemplate.SelectedIndexChanged
        Try
            If rdoTemplate.SelectedIndex = 0 Then
                rdoNormal.SelectedIndex = -1
                If FillFolderTemplatelookup() = False Then
                    rdoNormal.SelectedIndex = 0
                Else
                    EnableField(False)
                End If

            Else
                rdoNormal.SelectedIndex = 0
                txtName.Text = ""
                txtName.Tag = ""
                EnableField(True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Mirror of rdoTemplate's handler. Index 0 clears the template option and enables the property
    ''' panel; any other index selects the template option, which fires that handler in turn.
    ''' </summary>
    Private Sub rdoNormal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNormal.SelectedIndexChanged
        Try
            If rdoNormal.SelectedIndex = 0 Then
                rdoTemplate.SelectedIndex = -1
                EnableField(True)
            Else
                rdoTemplate.SelectedIndex = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the property panel. The section lookup and its label are forced off
    ''' whenever GetSection found no sections, whatever blnField is.
    ''' </summary>
    Private Sub EnableField(ByVal blnField As Boolean)
        Try
            If blnSection = False Then
                lkupSection.Enabled = False
                lblSection.Enabled = False
            End If
            pnlProperties.Enabled = blnField
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub lkupSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupSection.EditValueChanged
        Try
            strSecID = lkupSection.EditValue
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub lblName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblName.Click

    End Sub
End Class
End Namespace
