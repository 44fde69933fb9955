' Builds a dialog that names a search and stores it, either as a new saved search or as an update
' of the one identified by strSaveSearchNo. The two constructor flags pick the path: refine mode
' only renames an existing entry, while normal mode copies every criteria column from the
' SAVESEARCH row of the selected tab into a stored-procedure call. The OK handler runs the
' duplicate-name check first, then SaveSearch, and reads blnSaveFailed afterwards to decide
' whether to refresh the main form's tree and close. Loading fills the name and security in edit
' mode, but the security choice is always reset and hidden once loading finishes.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Public Class frmSaveSearch
    Private blnedit As Boolean
    Private blnrefine As Boolean
    Dim strMaxNo As String
    Dim dsSearchSet As New DataSet
    Private blnSaveFailed As Boolean

    ''' <summary>
    ''' blnrefine and blnedit are kept as fields because SaveSearch, DuplicateSaveSearch and the
    ''' Load handler all branch on them later.
    ''' </summary>
    Sub New(ByVal blnrefine As Boolean, ByVal blnedit As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.blnrefine = blnrefine
        Me.blnedit = blnedit
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' A blank or whitespace-only name is rejected, and the form stays open with the focus
            ' back on the name box.
            If tbxSavesearch.Text.Trim() = "" Or tbxSavesearch.Text Is Nothing Then
                XtraMessageBox.Show(Message("A109"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbxSavesearch.Focus()
                Exit Sub
            Else
                ' The order matters: the duplicate check runs before the save. The tree is
                ' refreshed and the form closed only when SaveSearch clears blnSaveFailed, so a
                ' failed save leaves the dialog open for another try.
                If DuplicateSaveSearch(tbxSavesearch.Text) = False Then
                    SaveSearch(tbxSavesearch.Text)
                    If blnSaveFailed Then Exit Sub
                    objMain.FillSaveSearchTree()
                    ' The OK path closes without setting DialogResult. blnEnterPress is the signal
                    ' it leaves behind for the caller, while the cancel button sets
                    ' DialogResult.Cancel instead.
                    blnEnterPress = True
                    Me.Close()
                Else
                    tbxSavesearch.Focus()
                    XtraMessageBox.Show(Message("A113"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' This runs after both the saved and the duplicate branches, including after
            ' Me.Close(), and clears the row selection in the main form's active grid view. The
            ' early Exit Sub paths skip it.
            objMain.gvActiveView.SelectRow(-1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub SaveSearch(ByVal strSSName As String)
        ' The flag is reset on every call, so it reflects only this attempt. The catch below is
        ' the only place that sets it to True.
        blnSaveFailed = False
        Try
            If blnrefine = False Then

                Dim dtrSearchRow As DataRow
                ' Finds the row by primary key, using the selected tab page's name. If no row
                ' matches, the first field read throws and the catch below logs it and marks the
                ' save as failed.
                dtrSearchRow = dsSaveSearch.Tables("SAVESEARCH").Rows.Find(objMain.tcmain.SelectedTabPage.Name())
                ' The five lists are parallel: each column appends one entry to every list, so
                ' index i in each list describes the same column. Only alField and alData are
                ' passed to the stored procedure, and they are passed in this order.
                Dim alField As New ArrayList
                Dim alData As New ArrayList
                Dim alMode As New ArrayList
                Dim arrdbtype As New ArrayList
                Dim arrsize As New ArrayList
                alField.Add("SSNAME")
                alData.Add(strSSName)
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(50)

                alField.Add("CONDFLG")
                alData.Add(dtrSearchRow("CONDFLG"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                alField.Add("SFNAME")
                alData.Add(dtrSearchRow("SFNAME"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                alField.Add("SDESC")
                alData.Add(dtrSearchRow("SDESC"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                alField.Add("SCONT")
                alData.Add(dtrSearchRow("SCONT"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                alField.Add("SVERSION")
                alData.Add(dtrSearchRow("SVERSION"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                alField.Add("SNOTE")
                alData.Add(dtrSearchRow("SNOTE"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                alField.Add("SPATH")
                alData.Add(dtrSearchRow("SPATH"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(255)
                alField.Add("FILECREATED")
                alData.Add(dtrSearchRow("FILECREATED"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(6)
                alField.Add("CHECKEDBY")
                alData.Add(dtrSearchRow("CHECKEDBY"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(6)
                alField.Add("FROM_DT")
                ' A date whose text is exactly "01-01-0001" is sent as DBNull. Any other value is
                ' copied from the row unchanged. THROUGH_DT below follows the same rule.
                If dtrSearchRow("FROM_DT").ToString = "01-01-0001" Then
                    alData.Add(DBNull.Value)
                Else
                    alData.Add(dtrSearchRow("FROM_DT"))
                End If

                alMode.Add(1)
                arrdbtype.Add(SqlDbType.DateTime)
                arrsize.Add(8)
                alField.Add("THROUGH_DT")
                If dtrSearchRow("THROUGH_DT").ToString = "01-01-0001" Then
                    alData.Add(DBNull.Value)
                Else
                    alData.Add(dtrSearchRow("THROUGH_DT"))
                End If

                alMode.Add(1)
                arrdbtype.Add(SqlDbType.DateTime)
                arrsize.Add(8)
                alField.Add("FILEMODE")
                alData.Add(dtrSearchRow("FILEMODE"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(20)
                alField.Add("DAYS")
                alData.Add(dtrSearchRow("DAYS"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Int)
                arrsize.Add(4)
                alField.Add("SIZEMODE")
                alData.Add(dtrSearchRow("SIZEMODE"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(15)
                alField.Add("FSIZE")
                alData.Add(dtrSearchRow("FSIZE"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(15)
                alField.Add("OWNERID")
                alData.Add(dtrSearchRow("OWNERID"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(6)
                alField.Add("SPROFILE")
                alData.Add(dtrSearchRow("SPROFILE"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                ' The size is taken from the current text length of the value rather than fixed.
                ' For example, a profile "abcd" gives size 4.
                arrsize.Add(dtrSearchRow("SPROFILE").ToString.Length)
                alField.Add("STEXT")
                alData.Add(dtrSearchRow("STEXT"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(50)

                alField.Add("Version")
                alData.Add(dtrSearchRow("Version"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Int)
                arrsize.Add(3)
                alField.Add("SEARCHTEXT")
                alData.Add(dtrSearchRow("SEARCHTEXT"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(500)
                alField.Add("FLAGNAME")
                alData.Add(dtrSearchRow("FLAGNAME"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.VarChar)
                arrsize.Add(50)
                alField.Add("SFOLDERFILE")
                alData.Add(dtrSearchRow("SFOLDERFILE"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.SmallInt)
                arrsize.Add(3)
                alField.Add("SOWNER")
                ' The owner is always the current user id, not the value stored on the source row.
                alData.Add(strUserId)
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(6)
                alField.Add("SECURITY")
                ' Radio index 0 maps to "0" and any other index maps to "1". Because the Load
                ' handler resets the group to index 0, this writes "0" unless the selection
                ' changes afterwards.
                If rdgSecurity.SelectedIndex = 0 Then
                    alData.Add("0")
                Else
                    alData.Add("1")
                End If
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                alField.Add("TYPEOFSEARCH")
                alData.Add(dtrSearchRow("TYPEOFSEARCH"))
                alMode.Add(1)
                arrdbtype.Add(SqlDbType.Char)
                arrsize.Add(1)
                ' A new search goes to ADDSAVESEARCH. An edit appends SSNO as the final pair so
                ' UPDATESAVESEARCH can find the existing record.
                If blnedit = False Then
                    objDB.storeProcedureNonQuery("ADDSAVESEARCH", alField, alData)
                Else
                    alField.Add("SSNO")
                    alData.Add(strSaveSearchNo)
                    alMode.Add(1)
                    arrdbtype.Add(SqlDbType.Char)
                    arrsize.Add(6)
                    objDB.storeProcedureNonQuery("UPDATESAVESEARCH", alField, alData)
                End If
                alField.Clear()
                alData.Clear()
            Else
                ' In refine mode only the name and security of an existing record are updated, and
                ' only when editing. Refine without edit writes nothing and leaves blnSaveFailed
                ' False.
                If (blnedit = True) Then
                    Dim strSecurity As String
                    If rdgSecurity.SelectedIndex = 0 Then
                        strSecurity = "0"
                    Else
                        strSecurity = "1"
                    End If
                    ' Single quotes in the name are doubled before being placed in the literal.
                    ' For example, Bob's becomes Bob''s.
                    objDB.cmdExecuteNonQuery("update savesearch set ssname='" & Replace(strSSName, "'", "''") & "', security='" & strSecurity & "' where ssno='" + strSaveSearchNo + "'")
                End If
            End If

        Catch ex As Exception
            ' Any exception, including a missing source row, marks the save as failed so
            ' btnOK_Click keeps the form open.
            blnSaveFailed = True
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Returns True only when another saved search already has the same name, ignoring case and
    ''' surrounding spaces. Errors are logged and leave the result False.
    ''' </summary>
    Public Function DuplicateSaveSearch(ByVal strSSname As String) As Boolean
        Dim strSaveSearchName As String
        Try
            If blnedit = False Then 'to check duplicates while adding new record
                ' Both sides are upper-cased, so "My Search" matches a stored "MY SEARCH". A "-1"
                ' result leaves the function through Exit Function with its default value of
                ' False.
                strSaveSearchName = objDB.cmdExecuteScalar("select SSNAME FROM SAVESEARCH WHERE upper(SSNAME)='" & UCase(Replace(strSSname.ToString.Trim(), "'", "''")) & "'", False)
                If strSaveSearchName = "-1" Then
                    Exit Function
                ElseIf strSaveSearchName.Trim <> "" Then  ''Record Found
                    DuplicateSaveSearch = True
                Else
                    DuplicateSaveSearch = False
                End If
            Else   'to check duplicates while editing the existing record
                ' The current record is excluded through SSNO, so saving an edit under its own
                ' unchanged name is not reported as a duplicate.
                strSaveSearchName = objDB.cmdExecuteScalar("select ssname from savesearch where upper(SSNAME)='" & UCase(Replace(strSSname.ToString.Trim(), "'", "''")) & "' AND SSNO<> '" + strSaveSearchNo + "'", False)
                If strSaveSearchName = "-1" Then
                    DuplicateSaveSearch = False
                ElseIf strSaveSearchName.Trim <> "" Then    ''Record Found
                    DuplicateSaveSearch = True
                Else
                    DuplicateSaveSearch = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        Try
            ' DialogResult is set before Close so a caller using ShowDialog sees Cancel.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmSaveSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If blnedit = True Then
                ' Edit mode reloads the record by strSaveSearchNo to prefill the dialog. If no row
                ' is found, the form closes instead of showing empty fields.
                dsSearchSet = objDB.cmdDataset("select * from SAVESEARCH where SSNO ='" & strSaveSearchNo & "'")
                If dsSearchSet.Tables(0).Rows.Count > 0 Then
                    tbxSavesearch.Text = dsSearchSet.Tables(0).Rows(0)("SSNAME").ToString
                    ' A SECURITY value of "0" selects the first option, and any other value
                    ' selects the second.
                    If dsSearchSet.Tables(0).Rows(0)("SECURITY") = "0" Then
                        rdgSecurity.SelectedIndex = 0
                    Else
                        rdgSecurity.SelectedIndex = 1
                    End If
                Else
                    Me.Close()
                End If
            Else
                tbxSavesearch.Text = ""
                rdgSecurity.SelectedIndex = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' This runs in Finally, so it follows every load path, including the errors and the
            ' edit branch. It therefore overrides whatever security value was just loaded.
            AppyZenvaVan4()
        End Try
    End Sub
    ''' <summary>
    ''' Forces the security choice to index 0 and hides both its label and the radio group, so the
    ''' user cannot change it in this dialog.
    ''' </summary>
    Private Sub AppyZenvaVan4()
        rdgSecurity.SelectedIndex = 0
        LabelControl1.Visible = False
        rdgSecurity.Visible = False

    End Sub

End Class
End Namespace
