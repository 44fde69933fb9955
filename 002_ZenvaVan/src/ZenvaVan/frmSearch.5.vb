' Builds the parameter list for the "Search" stored procedure from the search form's checkboxes,
' lookups and text boxes, runs it through objDB, and turns the returned rows into rows of
' dtSearchTab. Parameters travel as five parallel ArrayLists (names, values, a flag, SQL types and
' sizes), and entry k in each list describes the same parameter, so every block must add to all
' five in step. The result set is split into a "File" table and a "Security" table. The security
' rows refresh the shared dsSecurityRight cache, and the file rows are filtered by FileFolderRight
' and by the chosen folder before being added. The form's fields strSearchQuery, strSearchPath,
' dsSecurityRight, dtSearchTab and blnSearchThread are read or changed here.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports ZenvaVan.Document_Search
Imports System.Math
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports ZenvaVan.MainModule
Imports GalbeRio


Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Search Function Starts here"
    ''' <summary>
    ''' i is sent unchanged as SEARCHFOR, and it decides whether SearchForOnlyContent runs (only
    ''' when i is 1). The function never assigns its own return value, so callers get Nothing;
    ''' results reach them only through rows added to dtSearchTab.
    ''' </summary>
    Private Function DosearchFromDB(ByVal i As Integer) As DataSet
        Dim blnSearch As Boolean
        Dim spName As New ArrayList
        Dim spValue As New ArrayList
        Dim blnformat As New ArrayList
        Dim datatypeformat As New ArrayList
        Dim sizeformat As New ArrayList
        Dim dtErr As DataTable
        Dim Datasetrec As DataSet
        ' Counts rows added since the last memory cleanup. It is shared by the folder and document
        ' branches below.
        Dim x As Integer = 0
        Dim j As Int32
        Dim strPropertyValue As String
        Dim strFrom As Date
        Dim strTo As Date
        Dim dateTarget As Date
        Dim dtClone As Date
        Dim rowsSec As DataRow()
        Dim dr As DataRowView
        Dim rowSearchTab As DataRow
        Dim strFullPath() As String
        Dim objIcon As Image
        Dim ext As String
        Dim strExtn As String
        Dim strFileName As String
        Dim lkProfile As String
        Dim iscklnk As Boolean
        Try
            ' With an empty query there is no text to match, so the text-based options are
            ' unchecked. After this the search only runs if some non-text criterion is set, such
            ' as date, size, flag, profile, content, check-out or owner.
            If strSearchQuery = "" And (ChkAnnotation.Checked = True Or cbkInsideFile.Checked = True Or cbkFileName.Checked = True Or cbkDescription.Checked = True Or cbkversionnote.Checked = True) Then
                ChkAnnotation.Checked = False
                cbkInsideFile.Checked = False
                cbkFileName.Checked = False
                cbkDescription.Checked = False
                cbkversionnote.Checked = False
            End If
            ' The i = 1 and i = 2 tests are the same condition. Any other value of i leaves
            ' blnSearch False, so the function returns without querying.
            If i = 1 Then
                ''Searching files and folders
                If (cbkFileName.Checked = True Or cbkDescription.Checked = True Or ChkAnnotation.Checked = True Or cbkversionnote.Checked = True Or cbkDate.Checked = True Or cbkSize.Checked = True Or cbkflag.Checked = True _
                    Or cbkInsideFile.Checked = True Or chkProfileSearch.Checked = True Or chkContent.Checked = True Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "") Then
                    blnSearch = True
                Else
                    blnSearch = False
                End If
            ElseIf i = 2 Then
                If (cbkFileName.Checked = True Or cbkDescription.Checked = True Or ChkAnnotation.Checked = True Or cbkversionnote.Checked = True Or cbkDate.Checked = True Or cbkSize.Checked = True Or cbkflag.Checked = True _
                     Or cbkInsideFile.Checked = True Or chkProfileSearch.Checked = True Or chkContent.Checked = True Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "") Then
                    blnSearch = True
                Else
                    blnSearch = False
                End If
            End If
            ' Only when blnSearch is True are the lists filled and the database called. Otherwise
            ' control reaches the Exit Function in the Else branch.
            If blnSearch Then
                '12 Free Search
                If blnFreeSearch = True Then
                    ' IFREESEARCH is 1 in free-search mode and 0 otherwise. The flag, type and
                    ' size added next belong to this same parameter index.
                    spName.Add("IFREESEARCH")
                    spValue.Add(1)
                    blnformat.Add(1)
                    datatypeformat.Add(SqlDbType.Int)
                    sizeformat.Add(2)
                Else
                    spName.Add("IFREESEARCH")
                    spValue.Add(0)
                    blnformat.Add(1)
                    datatypeformat.Add(SqlDbType.Int)
                    sizeformat.Add(2)
                End If
                '13. Checkprofile  
                spName.Add("CHKPROFILE")
                ' Outside free search, CHKPROFILE is 1 when either property lookup holds something
                ' other than "-99" or the MRU box has any value. In free search it simply mirrors
                ' chkProfile.
                If blnFreeSearch = False Then
                    If lkupProperty.EditValue <> "-99" Or lkpPropval.EditValue <> "-99" Or MruEditPropVal.EditValue IsNot Nothing Then
                        spValue.Add(1)
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.Int)
                        sizeformat.Add(2)
                    Else
                        spValue.Add(0)
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.Int)
                        sizeformat.Add(2)
                    End If
                Else
                    If chkProfile.Checked Then
                        spValue.Add(1)
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.Int)
                        sizeformat.Add(2)
                    Else
                        spValue.Add(0)
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.Int)
                        sizeformat.Add(2)
                    End If
                End If
                '14 Content Search
                spName.Add("CONTENTSEARCH")
                ' CONTENTSEARCH is always added exactly once. It holds either the content string,
                ' with its length as size, or the placeholder "0" with size 0. Free search reads
                ' chkContent, while the non-free path below reads cbkInsideFile.
                If blnFreeSearch = True Then
                    If chkContent.Checked Then
                        Dim strContent As String
                        strContent = ""
                        If i = 1 Then
                            ' Only pass 1 asks for content, so pass 2 always reaches the
                            ' empty-content branch.
                            strContent = SearchForOnlyContent()
                        End If
                        If strContent = "" Then
                            If i = 1 Then
                                ' The criteria listed here leave out cbkInsideFile and chkContent.
                                ' So when content search yields nothing and no other criterion is
                                ' set, the whole search stops and nothing is added to dtSearchTab.
                                If Not (cbkFileName.Checked = True Or cbkDescription.Checked = True Or ChkAnnotation.Checked = True Or cbkversionnote.Checked = True Or cbkDate.Checked = True Or cbkSize.Checked = True Or cbkflag.Checked = True _
                                 Or chkProfileSearch.Checked = True Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "") Then
                                    Exit Function
                                End If
                            ElseIf i = 2 Then
                                If Not (cbkFileName.Checked = True Or cbkDescription.Checked = True Or ChkAnnotation.Checked = True Or cbkversionnote.Checked = True Or cbkDate.Checked = True Or cbkSize.Checked = True Or cbkflag.Checked = True _
                                   Or chkProfileSearch.Checked = True Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "") Then
                                    Exit Function
                                End If
                            End If
                            ' Reached only when some other criterion keeps the search alive. "0"
                            ' stands for no content filter.
                            spValue.Add("0")
                            blnformat.Add(1)
                            datatypeformat.Add(SqlDbType.VarChar)
                            sizeformat.Add(0)
                        Else
                            spValue.Add(strContent)
                            blnformat.Add(1)
                            datatypeformat.Add(SqlDbType.VarChar)
                            sizeformat.Add(strContent.Length)
                        End If
                    Else
                        spValue.Add("0")
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.VarChar)
                        sizeformat.Add(0)
                    End If
                Else
                    ' Same logic as the free-search branch above, but keyed on cbkInsideFile.
                    If cbkInsideFile.Checked Then
                        Dim strContent As String
                        strContent = ""
                        If i = 1 Then
                            strContent = SearchForOnlyContent()
                        End If
                        If strContent = "" Then
                            If i = 1 Then
                                If Not (cbkFileName.Checked = True Or cbkDescription.Checked = True Or ChkAnnotation.Checked = True Or cbkversionnote.Checked = True Or cbkDate.Checked = True Or cbkSize.Checked = True Or cbkflag.Checked = True _
                                   Or chkProfileSearch.Checked = True Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "") Then
                                    Exit Function
                                End If
                            ElseIf i = 2 Then
                                If Not (cbkFileName.Checked = True Or cbkDescription.Checked = True Or ChkAnnotation.Checked = True Or cbkversionnote.Checked = True Or cbkDate.Checked = True Or cbkSize.Checked = True Or cbkflag.Checked = True _
                                   Or chkProfileSearch.Checked = True Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "") Then
                                    Exit Function
                                End If
                            End If
                            spValue.Add("0")
                            blnformat.Add(1)
                            datatypeformat.Add(SqlDbType.VarChar)
                            sizeformat.Add(0)
                        Else
                            spValue.Add(strContent)
                            blnformat.Add(1)
                            datatypeformat.Add(SqlDbType.VarChar)
                            sizeformat.Add(strContent.Length)
                        End If
                    Else
                        spValue.Add("0")
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.VarChar)
                        sizeformat.Add(0)
                    End If
                End If

                '1 file folder name into spName arraylist
                spName.Add("STRSEARCH")

                'Wildcard Support 
                If blnFreeSearch = True Then
                    ' This rewrites the form field itself, so the caller sees the wrapped text
                    ' afterward. For example, "report" becomes "%report%", and 8 is then sent as
                    ' its size.
                    strSearchQuery = "%" + strSearchQuery + "%"
                End If
                '2 file folder name into searchvalue
                spValue.Add(strSearchQuery)
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.NVarChar)
                ' The size is taken after wrapping, so it matches the string actually sent.
                sizeformat.Add(strSearchQuery.Length)

                '3 flagname into spName arraylist
                spName.Add("STRFLAG")
                If cbkflag.Checked = True Then
                    ' STRFLAG carries the flag name only when cbkflag is checked and a name
                    ' exists. Otherwise it carries 0 typed as NVarChar.
                    If Not strFlagName Is Nothing AndAlso strFlagName <> "" Then
                        spValue.Add(strFlagName)
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.NVarChar)
                        sizeformat.Add(0)
                    Else
                        spValue.Add(0)
                        blnformat.Add(1)
                        datatypeformat.Add(SqlDbType.NVarChar)
                        sizeformat.Add(0)
                    End If
                Else
                    spValue.Add(0)
                    blnformat.Add(1)
                    datatypeformat.Add(SqlDbType.NVarChar)
                    sizeformat.Add(0)
                End If

                '4 flag value into spvalue arraylist
                spName.Add("ANYWORD")
                ' The radio index is shifted by one: index 0 sends 1, index 1 sends 2 and index 2
                ' sends 3.
                If rdoOption.SelectedIndex = 0 Then
                    spValue.Add(1)
                ElseIf rdoOption.SelectedIndex = 1 Then
                    spValue.Add(2)
                ElseIf rdoOption.SelectedIndex = 2 Then
                    spValue.Add(3)
                End If
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)

                spName.Add("SEARCHINFLFLDRNM")
                ' Each search-in option is sent as 1 when its checkbox is checked and 0 when not.
                ' The same pattern follows for description and notes.
                If cbkFileName.Checked = True Then
                    spValue.Add(1)
                Else
                    spValue.Add(0)
                End If
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)

                spName.Add("SEARCHINDESC")
                If cbkDescription.Checked = True Then
                    spValue.Add(1)
                Else
                    spValue.Add(0)
                End If
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)

                spName.Add("SEARCHINNOTES")
                If ChkAnnotation.Checked = True Then
                    spValue.Add(1)
                Else
                    spValue.Add(0)
                End If
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)
                spName.Add("LOOKIN")
                ' Only the last segment of strSearchPath(1) is sent. "Melranex" or an empty box
                ' sends "0", meaning no folder limit.
                If btnEdit.Text <> "Melranex" And btnEdit.Text <> "" Then
                    ' strSearchPath(1) is a path string. Path.GetFileName keeps only the text
                    ' after its last separator.
                    spValue.Add(Path.GetFileName(strSearchPath(1)))
                Else
                    spValue.Add("0")
                End If

                blnformat.Add(1)
                ' LOOKIN is declared as Char of size 10.
                datatypeformat.Add(SqlDbType.Char)
                sizeformat.Add(10)
                ''''''''''Search In Version Notes
                spName.Add("SEARCHINVERNOTES")
                If cbkversionnote.Checked = True Then
                    ' With version notes on, rdoVersion index 0 sends 1, index 1 sends 2, and any
                    ' other index sends 0. With version notes off, 0 is sent.
                    If rdoVersion.SelectedIndex = 0 Then
                        spValue.Add(1)
                    ElseIf rdoVersion.SelectedIndex = 1 Then
                        spValue.Add(2)
                    Else
                        spValue.Add(0)
                    End If

                Else
                    spValue.Add(0)
                End If
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)

                ' Checkout By 
                spName.Add("CHECKOUTBY")
                ' CHECKOUTBY and OWNER below are both Char(6). An empty form field sends "0"
                ' instead of an ID.
                If strCheckoutby.ToString <> "" Then
                    spValue.Add(strCheckoutby)
                Else
                    spValue.Add("0")
                End If
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Char)
                sizeformat.Add(6)


                'Owner
                spName.Add("OWNER")
                If strOwnerID.ToString() <> "" Then
                    spValue.Add(strOwnerID)
                Else
                    spValue.Add("0")
                End If
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Char)
                sizeformat.Add(6)


                spName.Add("SEARCHFOR")
                ' The pass number i goes to the procedure as SEARCHFOR.
                spValue.Add(i)
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)

                ' Three names are added together here. Each branch below then adds exactly three
                ' values, mode, start and end, and their three format entries follow after the If.
                spName.Add("MODIF_CREAT_DATE")
                spName.Add("STARTDATE")
                spName.Add("ENDATE")
                If cbkDate.Checked = False Then
                    spValue.Add(0)
                    spValue.Add(System.DBNull.Value)
                    spValue.Add(System.DBNull.Value)
                Else
                    ' The mode is matched on the combo's visible text: "Modified Date" is 1,
                    ' "Created Date" is 2, and any other text is 0.
                    If CType(Me.cmdDateMode.Text, String) = "Modified Date" Then
                        spValue.Add(1)
                    ElseIf CType(Me.cmdDateMode.Text, String) = "Created Date" Then
                        spValue.Add(2)
                    Else
                        spValue.Add(0)
                    End If
                    If rdoDate.SelectedIndex = 0 Then
                        ' An explicit range covers whole days, from 00:00:00 on the From day
                        ' through 23:59:59 on the Through day, whatever times the editors hold.
                        strFrom = New Date(CDate(dtpFrom.EditValue).Year, CDate(dtpFrom.EditValue).Month, CDate(dtpFrom.EditValue).Day, 0, 0, 0)
                        strTo = New Date(CDate(dtpThrough.EditValue).Year, CDate(dtpThrough.EditValue).Month, CDate(dtpThrough.EditValue).Day, 23, 59, 59)
                        spValue.Add(strFrom)
                        spValue.Add(strTo)

                    ElseIf rdoDays.SelectedIndex = 0 Then
                        ' A relative range counts back spnDays days from now and takes that day's
                        ' midnight as the start, and the end of today as the end. With spnDays =
                        ' 7, the range runs from midnight seven days ago to 23:59:59 today.
                        dateTarget = DateAdd(DateInterval.Day, -(spnDays.Value), Date.Now)
                        dtClone = New Date(dateTarget.Year, dateTarget.Month, dateTarget.Day, 0, 0, 0)
                        strFrom = dtClone
                        strTo = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, 23, 59, 59)
                        spValue.Add(strFrom)
                        spValue.Add(strTo)
                    Else
                        ' When neither radio option is selected, both bounds go as DBNull while
                        ' the mode value is still sent.
                        spValue.Add(System.DBNull.Value)
                        spValue.Add(System.DBNull.Value)
                    End If

                End If
                ' These formats line up with MODIF_CREAT_DATE (Int), STARTDATE (DateTime) and
                ' ENDATE (DateTime) in that order.
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)

                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.DateTime)
                sizeformat.Add(8)

                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.DateTime)
                sizeformat.Add(8)


                spName.Add("SIZECRITERIA")
                spName.Add("SIZE")

                ' SIZECRITERIA is 1 for "At Least" and 2 for "At Most". SIZE is 0 whenever no
                ' criterion applies.
                If cbkSize.Checked = False Then
                    spValue.Add(0)
                    spValue.Add(0)
                ElseIf cmbSize.Text = "At Least" Then
                    spValue.Add(1)
                    ' The editor is in KB and the procedure receives bytes, so 5 becomes 5120.
                    spValue.Add(Val(spnSize.EditValue) * 1024)
                ElseIf cmbSize.Text = "At Most" Then
                    spValue.Add(2)
                    spValue.Add(Val(spnSize.EditValue) * 1024)
                Else
                    spValue.Add(0)
                    spValue.Add(0)
                End If

                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)

                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Int)
                sizeformat.Add(2)


                ' Six names are added. Either branch below adds five values, and UID always adds
                ' the sixth.
                spName.Add("PROFID")
                spName.Add("PROPID")
                spName.Add("PROPVAL")
                spName.Add("DATATYPE")
                spName.Add("PROPCRITERIA")
                spName.Add("UID")
                If Me.chkProfileSearch.Checked Then

                    If lkpPropval.EditValue <> "-99" Then
                        ' The data type comes from finddatatype on the chosen value when no
                        ' property is chosen. When both property and value are chosen, it comes
                        ' from the DATATYPE column of the property lookup's row.
                        If lkpPropval.EditValue <> "-99" And lkupProperty.EditValue = "-99" Then
                            If lkpPropval.EditValue IsNot Nothing Then
                                strDataType = finddatatype(lkpPropval.EditValue)
                            Else
                                strDataType = ""
                            End If
                        ElseIf lkpPropval.EditValue <> "-99" AndAlso lkupProperty.EditValue <> "-99" Then
                            dr = lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue)
                            strDataType = dr("DATATYPE")
                            ' A "STATIC" type is sent as "Text", which becomes "TEXT" after
                            ' ToUpper below.
                            If strDataType.ToUpper = "STATIC" Then
                                strDataType = "Text"
                            End If
                        End If
                    Else
                        ' When lkpPropval is "-99", the free-typed MRU value decides the type. If
                        ' that is also empty, strDataType keeps whatever value it already had.
                        If Not Me.MruEditPropVal.EditValue Is Nothing Then
                            strDataType = finddatatype(Me.MruEditPropVal.EditValue)
                        End If
                    End If
                    ' Criterion index 0, 1 and 2 become "=", "<" and ">". Any other index leaves
                    ' lkProfile unassigned.
                    If cmbCriteria.SelectedIndex = 0 Then
                        lkProfile = "="
                    ElseIf cmbCriteria.SelectedIndex = 1 Then
                        lkProfile = "<"
                    ElseIf cmbCriteria.SelectedIndex = 2 Then
                        lkProfile = ">"
                    End If
                    spValue.Add(lkupProfile.EditValue)
                    spValue.Add(lkupProperty.EditValue)
                    ' Without a chosen property, the MRU text, or "-99" when it is empty, is sent
                    ' as PROPVAL. Otherwise the value lookup's key is sent.
                    If lkupProperty.EditValue = "-99" Then
                        If MruEditPropVal.EditValue IsNot Nothing Then
                            spValue.Add(MruEditPropVal.EditValue)
                        Else
                            spValue.Add("-99")
                        End If
                    Else
                        spValue.Add(lkpPropval.EditValue)
                    End If
                    ' DATATYPE is sent in upper case, or as DBNull when no type was found.
                    If strDataType <> "" Then
                        spValue.Add(strDataType.ToUpper)
                    Else
                        spValue.Add(DBNull.Value)
                    End If
                    spValue.Add(lkProfile)
                Else
                    ' Without a profile search, PROFID, PROPID and PROPVAL are "-99", and DATATYPE
                    ' and PROPCRITERIA are "0".
                    spValue.Add("-99")
                    spValue.Add("-99")
                    spValue.Add("-99")
                    spValue.Add("0")
                    spValue.Add("0")
                End If
                ' UID is appended in both cases, which completes the six profile-block values.
                spValue.Add(strUserId)


                ' Formats in name order: PROFID Char(6), then PROPID Char(6), then PROPVAL
                ' NVarChar.
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Char)
                sizeformat.Add(6)

                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Char)
                sizeformat.Add(6)

                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.NVarChar)
                ' PROPVAL's size is the length of whichever value control is visible: lkpPropval
                ' when shown, otherwise the MRU box. An empty value gives size 0.
                If lkpPropval.Visible Then
                    If lkpPropval.EditValue IsNot Nothing Then
                        strPropertyValue = CType(lkpPropval.EditValue, String)
                    Else
                        strPropertyValue = ""
                    End If
                Else
                    If Not Me.MruEditPropVal.EditValue Is Nothing Then
                        strPropertyValue = CType(Me.MruEditPropVal.EditValue, String)
                    Else
                        strPropertyValue = ""
                    End If
                End If
                If strPropertyValue <> "" Then
                    sizeformat.Add(strPropertyValue.Length)
                Else
                    sizeformat.Add(0)
                End If

                ' DATATYPE is VarChar(10), PROPCRITERIA is Char(1) and UID is Char(6).
                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.VarChar)
                sizeformat.Add(10)


                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Char)
                sizeformat.Add(1)


                blnformat.Add(1)
                datatypeformat.Add(SqlDbType.Char)
                sizeformat.Add(6)

                ' All five lists are passed together to the "Search" procedure, and their matching
                ' indexes pair each name with its value and format.
                Datasetrec = objDB.storeProcedureDataset("Search", spName, spValue, Nothing, blnformat, datatypeformat, sizeformat)
                ' When blnLinqProfile is set, getLinqData receives the raw result set before the
                ' tables are renamed.
                If blnLinqProfile Then
                    ''Perform Linq Profile
                    getLinqData(Datasetrec)
                End If
            Else
                Exit Function
            End If
            If Not Datasetrec Is Nothing Then
                ' Fewer than two result tables means nothing is added to dtSearchTab. The function
                ' then falls through and returns.
                If Datasetrec.Tables.Count >= 2 Then
                    dtErr = New DataTable
                    If Datasetrec.Tables.Count > 0 Then
                        ' Tables are told apart by content, not by order. The one with an FFID
                        ' column becomes "File" and the other becomes "Security", so the procedure
                        ' may return them in either order.
                        If Datasetrec.Tables(0).Columns.Contains("FFID") Then
                            Datasetrec.Tables(0).TableName = "File"
                        Else
                            Datasetrec.Tables(0).TableName = "Security"
                        End If
                        If Datasetrec.Tables.Count > 1 Then
                            If Datasetrec.Tables(1).Columns.Contains("FFID") Then
                                Datasetrec.Tables(1).TableName = "File"
                            Else
                                Datasetrec.Tables(1).TableName = "Security"
                            End If
                        End If
                        dtErr = Datasetrec.Tables("Security")
                    End If
                    ' The first search seeds the shared rights cache with this result's security
                    ' rows.
                    If dsSecurityRight Is Nothing Then
                        dsSecurityRight = New DataSet
                        dsSecurityRight.Merge(dtErr)
                    End If
                    ' For each incoming SecurityID and Userid pair, the first matching cached row
                    ' is deleted. The merge after AcceptChanges then puts the fresh row in its
                    ' place.
                    For j = 0 To dtErr.Rows.Count - 1
                        rowsSec = dsSecurityRight.Tables(0).Select("SecurityID='" & dtErr.Rows(j)("SecurityID") & " ' and Userid='" & dtErr.Rows(j)("Userid") & "'")
                        If rowsSec.Length > 0 Then
                            rowsSec(0).Delete()
                        End If
                    Next j
                    ' AcceptChanges removes the deleted rows before the merge, so Merge does not
                    ' meet them as pending deletions.
                    dsSecurityRight.Tables(0).AcceptChanges()
                    dsSecurityRight.Merge(dtErr)
                    ' Holds SEIDs that already passed the LIST check, so each one is checked once
                    ' per search. SEIDs that fail are not stored and are checked again on every
                    ' row that carries them.
                    Dim Seids As New ArrayList
                    For j = 0 To Datasetrec.Tables("File").Rows.Count - 1
                        ' blnSearchThread ends the search between rows. Rows already added stay in
                        ' dtSearchTab.
                        If blnSearchThread Then Exit Function
                        If Not Seids.Contains(Datasetrec.Tables("File").Rows(j).Item("SEID")) Then
                            rowsSec = dtErr.Select("securityid='" & Datasetrec.Tables("File").Rows(j).Item("SEID") & "'")
                            ' The check gets only this SEID's rows from the Security table. Rows
                            ' without LIST right are skipped.
                            If FileFolderRight(Datasetrec.Tables("File").Rows(j).Item("SEID"), Convert.ToString(Datasetrec.Tables("File").Rows(j).Item("OWNERID")), MainModule.RIGHT.LIST, Nothing, rowsSec) = False Then
                                Continue For
                            Else
                                Seids.Add(Datasetrec.Tables("File").Rows(j).Item("SEID"))
                            End If
                        End If
                        ' An FFID starting with "FD" is handled as a folder row. Every other ID
                        ' goes to the document branch.
                        If Datasetrec.Tables("File").Rows(j)("FFID").ToString.StartsWith("FD") Then
                            Dim strPath = GetPath(Datasetrec.Tables("File").Rows(j).Item("FFID"), "N")
                            ' GetPath returns text split at ">". Part 0 becomes Path and part 1
                            ' becomes Location, so the text must contain at least one ">".
                            strFullPath = strPath.Split(">")
                            ' A row is kept when the search root is "Melranex" or when
                            ' strSearchPath(1) occurs anywhere in the row's path. InStr's nonzero
                            ' position counts as True.
                            If strSearchPath(0).ToString = "Melranex" OrElse InStr(strFullPath(0).ToString, strSearchPath(1).ToString) Then
                                ' x counts from 0 to 100 over kept rows. On the 101st kept row it
                                ' resets, and MemoryRefresh and OptimizeMemory run.
                                If x < 100 Then
                                    x = x + 1
                                Else
                                    x = 0
                                    objDB.MemoryRefresh()
                                    OptimizeMemory()
                                End If
                                rowSearchTab = dtSearchTab.NewRow
                                rowSearchTab("Name") = Datasetrec.Tables("File").Rows(j).Item("FNAME")
                                rowSearchTab("Display Size") = ""
                                rowSearchTab("Created Date") = Datasetrec.Tables("File").Rows(j).Item("CRDATE")
                                rowSearchTab("Modified Date") = Datasetrec.Tables("File").Rows(j).Item("MDDATE")
                                rowSearchTab("Accessed Date") = Datasetrec.Tables("File").Rows(j).Item("ACDATE")
                                rowSearchTab("Check Out") = Datasetrec.Tables("File").Rows(j).Item("CKOUT")
                                ' Out By shows the checker's name only when CKOUT is set, and is
                                ' blank otherwise.
                                If Not IsDBNull(Datasetrec.Tables("File").Rows(j).Item("CKOUT")) Then
                                    rowSearchTab("Out By") = Datasetrec.Tables("File").Rows(j).Item("CKNAME")
                                Else
                                    rowSearchTab("Out By") = ""
                                End If
                                rowSearchTab("Description") = Datasetrec.Tables("File").Rows(j).Item("FDESC")
                                rowSearchTab("Path") = strFullPath(0)
                                rowSearchTab("Location") = strFullPath(1)
                                rowSearchTab("Version") = ""
                                Dim n As Int16 = 0
                                ' The icon state n is 0 when not checked out, 1 when checked out
                                ' by the current user and 2 when checked out by anyone else.
                                If Datasetrec.Tables("File").Rows(j).Item("FFID").Substring(0, 2) = "FD" Then
                                    If Datasetrec.Tables("File").Rows(j).Item("CKOUT") Is DBNull.Value Then
                                        n = 0
                                    Else
                                        If Datasetrec.Tables("File").Rows(j).Item("CKOUT").ToString.Trim = MainModule.strUserId Then
                                            n = 1
                                        Else
                                            n = 2
                                        End If
                                    End If
                                End If
                                ' Folder icons are keyed by "AUM" plus the row's ICONID.
                                rowSearchTab("Icon") = GetIconIDX("AUM" & Datasetrec.Tables("File").Rows(j).Item("ICONID"), n, False)
                                If Datasetrec.Tables("File").Rows(j).Item("FFID").ToString.Substring(0, 2) = "FD" Then
                                    rowSearchTab("Tag") = "b"
                                Else
                                    rowSearchTab("Tag") = "c"
                                End If
                                rowSearchTab("Type") = ""
                                rowSearchTab("ID") = Datasetrec.Tables("File").Rows(j).Item("FFID")
                                ' The thumbnail is the main image list entry at that key's
                                ' position in IconArrayMain.
                                rowSearchTab("thumbnail") = objMain.imglstMain.Images(MainModule.IconArrayMain.IndexOf("AUM" & Datasetrec.Tables("File").Rows(j).Item("ICONID")))
                                rowSearchTab("Notes") = Datasetrec.Tables("File").Rows(j).Item("Notes")
                                rowSearchTab("PageCount") = DBNull.Value
                                ' A missing flag image is stored as -1.
                                rowSearchTab("FLAGICON") = IIf(Datasetrec.Tables("File").Rows(j).Item("FLAGIMAGE") Is DBNull.Value, -1, Datasetrec.Tables("File").Rows(j).Item("FLAGIMAGE"))
                                rowSearchTab("Owner") = Datasetrec.Tables("File").Rows(j).Item("ONAME")
                                rowSearchTab("OwnerID") = Datasetrec.Tables("File").Rows(j).Item("OWNERID")
                                rowSearchTab("VersionNotes") = Datasetrec.Tables("File").Rows(j).Item("VERSIONNOTE")
                                rowSearchTab("ProfID") = Datasetrec.Tables("File").Rows(j).Item("PFID")
                                rowSearchTab("SEID") = Datasetrec.Tables("File").Rows(j).Item("SEID")
                                rowSearchTab("SectionName") = Datasetrec.Tables("File").Rows(j).Item("SECTIONNAME")
                                rowSearchTab("SectionID") = Datasetrec.Tables("File").Rows(j).Item("SECTIONID")
                                dtSearchTab.Rows.Add(rowSearchTab)
                                ' Processes queued window messages after each added row so the
                                ' form stays responsive during long result sets.
                                Application.DoEvents()

                            End If
                        Else
                            ''''''''''''''''''''''''Document''''''''''''''''''''''''''''''''''''''''''
                            Dim strPath = GetPath(Datasetrec.Tables("File").Rows(j).Item("FFID"), "N")
                            strFullPath = strPath.Split(">")
                            If strSearchPath(0).ToString = "Melranex" OrElse InStr(strFullPath(0).ToString, strSearchPath(1).ToString) Then
                                If x < 100 Then
                                    x = x + 1
                                Else
                                    x = 0
                                    objDB.MemoryRefresh()
                                    OptimizeMemory()
                                End If
                                rowSearchTab = dtSearchTab.NewRow
                                rowSearchTab("Name") = Datasetrec.Tables("File").Rows(j).Item("FNAME")
                                ' The size is rounded to whole KB. For FSIZE 300, 300/1024 rounds
                                ' to 0, Format(0, "####") gives an empty string, and size becomes
                                ' " KB". For FSIZE 600, the result rounds to 1 and gives "1 KB".
                                Dim size As String = Format(CInt(Val(Datasetrec.Tables("File").Rows(j).Item("FSIZE")) / 1024), "####").ToString & " KB"
                                ' This is a string comparison. " KB" sorts before "1 KB" because a
                                ' space precedes "1", so sub-KB files show "1 KB", while "2 KB" or
                                ' "10 KB" are kept as they are.
                                If size < "1 KB" Then
                                    rowSearchTab("Display Size") = "1 KB"
                                Else
                                    rowSearchTab("Display Size") = size
                                End If
                                rowSearchTab("Created Date") = Datasetrec.Tables("File").Rows(j).Item("CRDate")
                                rowSearchTab("Modified Date") = Datasetrec.Tables("File").Rows(j).Item("MDDate")
                                rowSearchTab("Accessed Date") = Datasetrec.Tables("File").Rows(j).Item("ACDate")

                                rowSearchTab("Check Out") = Datasetrec.Tables("File").Rows(j).Item("CKOUT")
                                If Not IsDBNull(Datasetrec.Tables("File").Rows(j).Item("CKOUT")) Then
                                    rowSearchTab("Out By") = Datasetrec.Tables("File").Rows(j).Item("CKNAME")
                                Else
                                    rowSearchTab("Out By") = ""
                                End If
                                rowSearchTab("Description") = Datasetrec.Tables("File").Rows(j).Item("FDESC")
                                rowSearchTab("Path") = strFullPath(0)
                                rowSearchTab("Location") = strFullPath(1)

                                ' The version number is shown only when more than one version
                                ' exists.
                                If Datasetrec.Tables("File").Rows(j).Item("Versions") > 1 Then
                                    rowSearchTab("Version") = Datasetrec.Tables("File").Rows(j).Item("Versions")
                                Else
                                    rowSearchTab("Version") = ""
                                End If
                                strFileName = Datasetrec.Tables("File").Rows(j).Item("FNAME")
                                Dim n As Int16 = 0
                                iscklnk = False
                                ' For a shortcut, the icon uses the inner extension.
                                ' "report.pdf.lnk" gives ".pdf" and sets iscklnk.
                                ext = Path.GetExtension(strFileName.ToLower)
                                If ext = ".lnk" Then
                                    ext = Path.GetExtension(Path.GetFileNameWithoutExtension(strFileName.ToLower))
                                    iscklnk = True
                                End If

                                ' n uses the same states as in the folder branch, but CKOUT is
                                ' compared here without trimming.
                                If Datasetrec.Tables("File").Rows(j).Item("CKOUT") Is DBNull.Value Then
                                    n = 0
                                ElseIf Datasetrec.Tables("File").Rows(j).Item("CKOUT") = MainModule.strUserId Then
                                    n = 1
                                Else
                                    n = 2
                                End If
                                rowSearchTab("Icon") = GetIconIDX(ext, n, iscklnk)
                                rowSearchTab("Type") = ""
                                ' Size keeps the raw byte count for sorting and is left unset when
                                ' FSIZE is empty or null.
                                If Datasetrec.Tables("File").Rows(j).Item("FSIZE").ToString <> "" Then
                                    rowSearchTab("Size") = CType(Datasetrec.Tables("File").Rows(j).Item("FSIZE"), Integer)
                                End If
                                If Datasetrec.Tables("File").Rows(j).Item("FFID").ToString.Substring(0, 2) = "FD" Then
                                    rowSearchTab("Tag") = "b"
                                Else
                                    rowSearchTab("Tag") = "c"
                                End If
                                rowSearchTab("ID") = Datasetrec.Tables("File").Rows(j).Item("FFID")
                                rowSearchTab("thumbnail") = DBNull.Value
                                rowSearchTab("LinkTo") = Datasetrec.Tables("File").Rows(j).Item("LinkTo")
                                ' getLargeIcon receives the extension of the original file name,
                                ' so a shortcut passes ".lnk" here, unlike the icon above.
                                strExtn = Path.GetExtension(strFileName)
                                objIcon = getLargeIcon(strExtn)
                                rowSearchTab("thumbnail") = objIcon
                                ' A page count of 0 or null is stored as DBNull.
                                If Not IsDBNull(Datasetrec.Tables("File").Rows(j).Item("PageCountS")) Then
                                    rowSearchTab("PageCount") = IIf(Datasetrec.Tables("File").Rows(j).Item("PageCountS") = 0, DBNull.Value, Datasetrec.Tables("File").Rows(j).Item("PageCountS"))
                                Else
                                    rowSearchTab("PageCount") = DBNull.Value
                                End If
                                rowSearchTab("FLAGICON") = IIf(Datasetrec.Tables("File").Rows(j).Item("FLAGIMAGE") Is DBNull.Value, -1, Datasetrec.Tables("File").Rows(j).Item("FLAGIMAGE"))
                                If Not IsDBNull(Datasetrec.Tables("File").Rows(j).Item("Notes")) Then
                                    rowSearchTab("Notes") = Datasetrec.Tables("File").Rows(j).Item("Notes")
                                Else
                                    rowSearchTab("Notes") = ""
                                End If
                                rowSearchTab("Owner") = Datasetrec.Tables("File").Rows(j).Item("ONAME")
                                rowSearchTab("OwnerID") = Datasetrec.Tables("File").Rows(j).Item("OWNERID")
                                rowSearchTab("VersionNotes") = Datasetrec.Tables("File").Rows(j).Item("VERSIONNOTE")
                                rowSearchTab("ProfID") = Datasetrec.Tables("File").Rows(j).Item("PFID")
                                rowSearchTab("SectionName") = Datasetrec.Tables("File").Rows(j).Item("SECTIONNAME")
                                rowSearchTab("SectionID") = Datasetrec.Tables("File").Rows(j).Item("SECTIONID")
                                rowSearchTab("SEID") = Datasetrec.Tables("File").Rows(j).Item("SEID")
                                dtSearchTab.Rows.Add(rowSearchTab)
                                Application.DoEvents()

                            End If
                            ' After every document row, kept or not, memory cleanup runs. This is
                            ' in addition to the every-101-rows cleanup above.
                            objDB.MemoryRefresh()
                            OptimizeMemory()
                        End If
                    Next
                    ' After the loop, the result set is emptied and memory is cleaned up once
                    ' more. All needed data has already been copied into dtSearchTab.
                    Datasetrec.Clear()
                    objDB.MemoryRefresh()
                    OptimizeMemory()
                End If
            End If
        Catch se As System.Exception
            ' On any error the exception is logged and shown only when show_error is set. The
            ' function then returns Nothing, keeping any rows already added.
            WriteLog(se.ToString)
            If show_error Then MsgBox(se.ToString)
        End Try
    End Function

#End Region

End Class
End Namespace
