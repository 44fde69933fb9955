' Saves the current search settings as a row of the SAVESEARCH table, and turns the search box
' text into a query string for the index. FillSaveSearch keeps one saved row per tab page, keyed
' by the selected tab's name. It fills the columns from the detailed search controls or from the
' free-text controls, depending on blnFreeSearch. SearchIndexResult splits the search text into
' words, joins them with OR, with AND or as one quoted phrase according to rdoOption, stores the
' result in strSearchText and then calls SetSearchQuery. Both methods log exceptions and show them
' only when show_error is set.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Save Search"

    ''' <summary>
    ''' Builds one SAVESEARCH row from the form controls, after first removing any row already saved
    ''' for the selected tab, so each tab keeps at most one saved search.
    ''' </summary>
    Private Sub FillSaveSearch()
        Try
            Dim i As Short
            Dim r As DataRow = dsSaveSearch.Tables("SAVESEARCH").NewRow
            'Replace the saved search of the same tab
            For i = 0 To dsSaveSearch.Tables("SAVESEARCH").Rows.Count() - 1
                ' A match is found by comparing the stored SearchTab value with the Name of the
                ' selected tab page, which is the same key written at the end of this method.
                If dsSaveSearch.Tables("SAVESEARCH").Rows(i).Item("SearchTab") = CType(objMain.tcmain.SelectedTabPage, Control).Name Then
                    dsSaveSearch.Tables("SAVESEARCH").Rows(i).Delete()
                    ' Only the first matching row is deleted; the loop stops there.
                    Exit For
                End If
            Next i
            r = dsSaveSearch.Tables("SAVESEARCH").NewRow
            r.Item("SSNO") = DBNull.Value
            r.Item("SSNAME") = DBNull.Value
            ' Detailed search stores the state of every criteria control; the Else branch stores
            ' the free-text search with most columns forced to DBNull.
            If blnFreeSearch = False Then
                ' CONDFLG keeps the rdoOption index, the same index SearchIndexResult uses to
                ' choose OR (0), AND (1) or phrase (2) matching.
                r.Item("CONDFLG") = rdoOption.SelectedIndex

                ' Each check box is saved as the text flag "Y" or "N", not as a Boolean.
                If cbkFileName.Checked = True Then
                    r.Item("SFNAME") = "Y"
                Else
                    r.Item("SFNAME") = "N"
                End If

                If cbkDescription.Checked = True Then
                    r.Item("SDESC") = "Y"
                Else
                    r.Item("SDESC") = "N"
                End If

                If cbkInsideFile.Checked = True Then
                    r.Item("SCONT") = "Y"
                Else
                    r.Item("SCONT") = "N"
                End If

                If cbkversionnote.Checked = True Then
                    r.Item("SVERSION") = "Y"
                Else
                    r.Item("SVERSION") = "N"
                End If

                If ChkAnnotation.Checked = True Then
                    r.Item("SNOTE") = "Y"
                Else
                    r.Item("SNOTE") = "N"
                End If

                ' Element 1 of strSearchPath is preferred; element 0 is used only when element 1
                ' is empty.
                If strSearchPath(1).ToString = "" Then
                    r.Item("SPATH") = strSearchPath(0)
                Else
                    r.Item("SPATH") = strSearchPath(1)
                End If

                r.Item("FILECREATED") = DBNull.Value
                ' A non-empty lookup only decides whether to save; the saved value is
                ' strCheckoutby, not the lookup's EditValue.
                If lkupCheckout.EditValue <> "" Then
                    r.Item("CHECKEDBY") = CType(strCheckoutby, String)
                Else
                    r.Item("CHECKEDBY") = DBNull.Value
                End If

                If cbkDate.Checked = True Then
                    ' With rdoDate at index 0 the date range is saved; otherwise DAYS is saved
                    ' only when rdoDays is at index 0. FILEMODE is saved in both cases.
                    If rdoDate.SelectedIndex = 0 Then

                        If dtpFrom.EditValue Is Nothing OrElse dtpFrom.EditValue.ToString = "" Then
                            r.Item("FROM_DT") = DBNull.Value
                        Else
                            ' Dates are saved as text in month-day-year form, for example a date
                            ' of 3 April 2021 becomes "04-03-2021".
                            r.Item("FROM_DT") = Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy")
                        End If

                        If dtpThrough.EditValue Is Nothing OrElse dtpThrough.EditValue.ToString = "" Then
                            r.Item("THROUGH_DT") = DBNull.Value
                        Else
                            r.Item("THROUGH_DT") = Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy")
                        End If
                    ElseIf rdoDays.SelectedIndex = 0 Then
                        r.Item("DAYS") = spnDays.EditValue
                    End If
                    r.Item("FILEMODE") = cmdDateMode.EditValue
                Else
                    r.Item("FROM_DT") = DBNull.Value
                    r.Item("THROUGH_DT") = DBNull.Value
                    r.Item("FILEMODE") = DBNull.Value
                    r.Item("DAYS") = DBNull.Value
                End If
                If cbkSize.Checked = True Then
                    r.Item("SIZEMODE") = cmbSize.EditValue
                    r.Item("FSIZE") = spnSize.EditValue
                Else
                    r.Item("SIZEMODE") = DBNull.Value
                    r.Item("FSIZE") = DBNull.Value
                End If

                ' As with the checkout lookup, a non-empty owner lookup causes strOwnerID to be
                ' saved rather than the lookup's own value.
                If lkupOwner.EditValue <> "" Then
                    r.Item("OWNERID") = CType(strOwnerID, String)
                Else
                    r.Item("OWNERID") = DBNull.Value
                End If
                r.Item("SFOLDERFILE") = cmbsearchfor.SelectedIndex
                ' The profile criteria are packed into one string: each chosen part gets a prefix
                ' digit (1 profile, 2 property, 3 operator plus value), and the parts are joined
                ' by the "Š" separator.
                If chkProfileSearch.Checked = True Then
                    Dim tmpstrsearchprofile As String = ""
                    Dim tmpstraction As String
                    ' Index 0 of cmbCriteria is saved as "=", and any other index saves the
                    ' selected item text as the operator.
                    If cmbCriteria.SelectedIndex <> 0 Then
                        tmpstraction = cmbCriteria.SelectedItem
                    Else
                        tmpstraction = "="
                    End If
                    ' A lookup value of "-99" leaves that part out of the packed string.
                    If lkupProfile.EditValue <> "-99" Then
                        tmpstrsearchprofile = "1" & lkupProfile.EditValue
                    End If
                    If lkupProperty.EditValue <> "-99" Then
                        If tmpstrsearchprofile <> "" Then
                            tmpstrsearchprofile = tmpstrsearchprofile & "Š" & "2" & lkupProperty.EditValue
                        Else
                            tmpstrsearchprofile = "2" & lkupProperty.EditValue
                        End If

                    End If
                    If lkpPropval.EditValue <> "-99" Then
                        If tmpstrsearchprofile <> "" Then
                            tmpstrsearchprofile = tmpstrsearchprofile & "Š" & "3" & tmpstraction & lkpPropval.EditValue
                        Else
                            tmpstrsearchprofile = "3" & tmpstraction & lkpPropval.EditValue
                        End If
                    End If
                    ' Example: profile 5, property "-99", value 7 and criteria index 0 give
                    ' "15Š3=7". If every part is "-99", the string stays empty and "0" is saved
                    ' instead.
                    If tmpstrsearchprofile <> "" Then
                        r.Item("SPROFILE") = tmpstrsearchprofile
                    Else
                        r.Item("SPROFILE") = "0"
                    End If

                Else
                    r.Item("SPROFILE") = "0"
                End If
                ' Version is 1 only when the version-note box is checked and rdoVersion is not at
                ' index 0; in every other case it is 0.
                If cbkversionnote.Checked = True Then
                    If rdoVersion.SelectedIndex = 0 Then
                        r.Item("Version") = 0
                    Else
                        r.Item("Version") = 1
                    End If
                Else
                    r.Item("Version") = 0
                End If
                '//Flags
                If cbkflag.Checked = True Then
                    r.Item("FLAGNAME") = CType(strFlagName, String)
                Else
                    r.Item("FLAGNAME") = DBNull.Value
                End If

                ' TYPEOFSEARCH "1" marks a detailed search, and the free-text branch below writes
                ' "0".
                r.Item("SEARCHTEXT") = txtSearchText.Text.Trim
                r.Item("TYPEOFSEARCH") = "1"
            Else
                ' The free-text branch takes only the text field, content and profile check boxes
                ' from the form; every other column gets a fixed value.
                r.Item("CONDFLG") = "0"
                If chkTextField.Checked = True Then
                    r.Item("SFNAME") = "Y"
                Else
                    r.Item("SFNAME") = "N"
                End If
                r.Item("SDESC") = "N"
                If chkContent.Checked = True Then
                    r.Item("SCONT") = "Y"
                Else
                    r.Item("SCONT") = "N"
                End If
                r.Item("SVERSION") = "N"
                r.Item("SNOTE") = "N"
                ' The free-text search saves a fixed path string instead of strSearchPath.
                r.Item("SPATH") = "Melranex"
                r.Item("FILECREATED") = DBNull.Value
                r.Item("CHECKEDBY") = DBNull.Value
                r.Item("FROM_DT") = DBNull.Value
                r.Item("THROUGH_DT") = DBNull.Value
                r.Item("DAYS") = DBNull.Value
                r.Item("FILEMODE") = DBNull.Value
                r.Item("SIZEMODE") = DBNull.Value
                r.Item("FSIZE") = DBNull.Value
                r.Item("OWNERID") = DBNull.Value
                r.Item("SFOLDERFILE") = DBNull.Value
                ' Here SPROFILE holds only an on/off flag, "1" or "0", not the packed profile
                ' string built in the detailed branch.
                If chkProfile.Checked = True Then
                    r.Item("SPROFILE") = "1"
                Else
                    r.Item("SPROFILE") = "0"
                End If
                r.Item("Version") = 0
                '//Added to save the Flag Name
                r.Item("FLAGNAME") = DBNull.Value
                r.Item("SEARCHTEXT") = txtFreeTextSearch.Text.Trim
                r.Item("TYPEOFSEARCH") = "0"
            End If

            ' The tab name saved here is the key that the loop above uses to replace this row on
            ' the next save.
            r.Item("SearchTab") = CType(objMain.tcmain.SelectedTabPage, Control).Name
            dsSaveSearch.Tables("SAVESEARCH").Rows.Add(r)
        Catch ex As Exception
            ' Errors are logged and shown only if show_error is set. When an error occurs, no new
            ' row is added, although a matching row may already have been deleted.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region " Code for Searching Index"
    ''' <summary>
    ''' Builds strSearchText from txtSearchText according to rdoOption, then hands off to
    ''' SetSearchQuery.
    ''' </summary>
    Public Sub SearchIndexResult()
        Dim i, j As Short
        Dim arrSearchText() As String
        Dim strTempSearch As String
        Try
            ' Nothing is done while blnSearchThread is set, and SetSearchQuery is not called in
            ' that case.
            If blnSearchThread Then Exit Sub


            ' An empty box or "*.*" skips building the text, but SetSearchQuery still runs with
            ' the strSearchText it already holds.
            If txtSearchText.Text <> "" AndAlso txtSearchText.Text <> "*.*" Then

                ' The text is split on single spaces, so repeated spaces give empty entries, which
                ' the Trim check below skips.
                arrSearchText = txtSearchText.Text.Trim.Split(" ")
                If rdoOption.SelectedIndex = 0 Then
                    For j = 0 To arrSearchText.Length - 1
                        If arrSearchText(j).ToString.Trim <> "" Then
                            ' A word with a leading asterisk is expanded into OR alternatives,
                            ' each starting with a fixed first character followed by the rest of
                            ' the word. For example, "*doc" becomes "A*doc OR B*doc ... OR 9*doc
                            ' OR @*doc OR $*doc OR _*doc OR %*doc".
                            If arrSearchText(j).Substring(0, 1) = "*" Then

                                strTempSearch = arrSearchText(j)

                                ' Chr over 65 to 90 gives the uppercase letters A to Z, and the
                                ' first one starts the string without " OR ".
                                For i = 65 To 90
                                    If i = 65 Then
                                        arrSearchText(j) = Chr(i) & "*" & strTempSearch.ToString.Substring(1)
                                    Else
                                        arrSearchText(j) = arrSearchText(j) + " OR " + Chr(i) + "*" + strTempSearch.ToString.Substring(1)
                                    End If
                                Next
                                For i = 0 To 9
                                    arrSearchText(j) = arrSearchText(j) & " OR " & i & "*" & strTempSearch.ToString.Substring(1)
                                Next

                                arrSearchText(j) = arrSearchText(j) + " OR " + "@*" + strTempSearch.ToString.Substring(1)

                                arrSearchText(j) = arrSearchText(j) + " OR " + "$*" + strTempSearch.ToString.Substring(1)
                                arrSearchText(j) = arrSearchText(j) + " OR " + "_*" + strTempSearch.ToString.Substring(1)
                                arrSearchText(j) = arrSearchText(j) + " OR " + "%*" + strTempSearch.ToString.Substring(1)
                            End If
                            ' A word with no asterisk gets a trailing one for prefix matching. For
                            ' example, "rep *doc" gives "rep* OR A*doc OR ...".
                            If j = 0 Then
                                If InStr(arrSearchText(j), "*") = 0 Then
                                    strSearchText = arrSearchText(j) & "*"
                                Else
                                    strSearchText = arrSearchText(j)
                                End If
                            Else

                                If InStr(arrSearchText(j), "*") = 0 Then
                                    strSearchText = strSearchText + " OR " + arrSearchText(j) & "*"
                                Else
                                    strSearchText = strSearchText + " OR " + arrSearchText(j)
                                End If

                            End If
                        End If
                    Next
                ElseIf rdoOption.SelectedIndex = 1 Then

                    For j = 0 To arrSearchText.Length - 1
                        If arrSearchText(j).ToString.Trim <> "" Then
                            ' In AND mode, leading asterisks are stripped instead of expanded, so
                            ' "rep **doc" gives "rep* AND doc*".
                            While arrSearchText(j).ToString.StartsWith("*")
                                If arrSearchText(j).ToString.Substring(0, 1) = "*" Then
                                    arrSearchText(j) = arrSearchText(j).Remove(0, 1)
                                End If
                            End While
                            If j = 0 Then
                                If InStr(arrSearchText(j), "*") = 0 Then
                                    strSearchText = arrSearchText(j) + "*"
                                Else
                                    strSearchText = arrSearchText(j)
                                End If
                            Else
                                If InStr(arrSearchText(j), "*") = 0 Then
                                    strSearchText = strSearchText + " AND " + arrSearchText(j) & "*"
                                Else
                                    strSearchText = strSearchText + " AND " + arrSearchText(j)
                                End If
                            End If
                        End If
                    Next
                ElseIf rdoOption.SelectedIndex = 2 Then
                    ' Phrase mode wraps the whole untrimmed box text in double quotes with an
                    ' asterisk before the closing quote, so "rep doc" gives "\"rep doc*\"".
                    strSearchText = """" + txtSearchText.Text + "*" + """"

                End If
            End If

            ' SetSearchQuery is reached both after building the text and when the text was skipped
            ' as empty or "*.*".
            SetSearchQuery()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
