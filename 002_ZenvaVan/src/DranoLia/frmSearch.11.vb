Imports System.Windows.Forms
Imports System.Globalization
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True when the file ID in strObjID matches the property criteria entered in
    ''' gvProfileSearch. It builds one WHERE clause per usable grid row, with each row getting its
    ''' own Fileprofile alias (A, B, C and so on). It then counts the matching FileIDs through
    ''' objDB.cmdExecuteScalar. Any exception ends in False.
    ''' </summary>
    Private Function AdvanceSearchCheck(ByVal strObjID As String) As Boolean
        Try
            Dim strTable As String = Nothing
            Dim intCount As Integer
            Dim strFrom As String = Nothing
            Dim iPropCount As Integer
            Dim objchar As Integer 'Next character
            Dim b As Integer
            ' 65 is the character code of "A", so the first row that adds a clause uses alias A.
            ' Each further row that adds a clause uses the next letter; for example, three such
            ' rows give A, B and C.
            objchar = 65
            ' IDs that start with "FD", or are exactly 15 characters long, skip the check and
            ' return False. An ID shorter than two characters makes Substring throw, and the Catch
            ' turns that into False.
            If strObjID.Substring(0, 2) = "FD" Or strObjID.Length = 15 Then
                Return False
            Else
                ' A row adds a clause only when both its Criteria and its PropertyValue are
                ' non-empty; other rows are skipped and do not take an alias letter.
                For intCount = 0 To gvProfileSearch.RowCount - 1
                    If gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Criteria")).ToString <> "" AndAlso gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue")) <> "" Then
                        ' The "Is" criterion is an exact text match on PROPERTYVALUE, with single
                        ' quotes doubled so the value stays inside its SQL literal.
                        If (gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Criteria")).ToString = "Is") And (gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue")) <> "") Then
                            ' The first clause stands alone. Each later clause is prefixed with
                            ' that row's Condition text, which joins it to the clauses before it.
                            If strTable = Nothing Then
                                strTable = " (" & Chr(objchar) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(objchar) & ".PROPERTYVALUE = '" & Replace(gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "'" & " AND " & Chr(objchar) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("ProfileID")) & "')"
                            Else
                                strTable = strTable & " " & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Condition")) & " (" & Chr(objchar) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(objchar) & ".PROPERTYVALUE = '" & Replace(gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "'" & " AND " & Chr(objchar) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("ProfileID")) & "')"
                            End If
                        Else
                            If gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue")) <> "" Then
                                ' Values that are not dates are compared as numbers, and the row's
                                ' Criteria text becomes the SQL operator. CDbl throws on
                                ' non-numeric text, which sends the whole check to the Catch.
                                ' Formatting with InvariantCulture writes the decimal point as
                                ' ".", so 1,5 entered under a comma-decimal culture is sent as
                                ' 1.5.
                                If (IsDate(gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue"))) <> True) Then
                                    If strTable = Nothing Then
                                        strTable = " (" & Chr(objchar) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(objchar) & ".PROPERTYVALUE <>'' AND " & " CAST(" & Chr(objchar) & ".PROPERTYVALUE AS NUMERIC)" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Criteria")) & " " & CDbl(gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue"))).ToString(CultureInfo.InvariantCulture) & " " & " AND " & Chr(objchar) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("ProfileID")) & "')"
                                    Else
                                        strTable = strTable & " " & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Condition")) & " (" & Chr(objchar) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(objchar) & ".PROPERTYVALUE <> '' AND " & " CAST(" & Chr(objchar) & ".PROPERTYVALUE AS NUMERIC) " & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Criteria")) & " " & CDbl(gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue"))).ToString(CultureInfo.InvariantCulture) & " " & " AND " & Chr(objchar) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("ProfileID")) & "')"
                                    End If
                                Else
                                    ' Date values are compared against CAST(... AS DATE), with the
                                    ' user's text kept as a quoted literal rather than
                                    ' reformatted.
                                    If strTable = Nothing Then
                                        strTable = " (" & Chr(objchar) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(objchar) & ".PROPERTYVALUE <>'' AND " & " CAST(" & Chr(objchar) & ".PROPERTYVALUE AS DATE)" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Criteria")) & " '" & Replace(gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "'" & " AND " & Chr(objchar) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("ProfileID")) & "')"
                                    Else
                                        strTable = strTable & " " & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Condition")) & " (" & Chr(objchar) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(objchar) & ".PROPERTYVALUE <> '' AND " & " CAST(" & Chr(objchar) & ".PROPERTYVALUE AS DATE) " & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("Criteria")) & " '" & Replace(gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "'" & " AND " & Chr(objchar) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intCount, gvProfileSearch.Columns("ProfileID")) & "')"
                                    End If
                                End If
                            End If
                        End If
                        ' The alias and the clause count advance together, so iPropCount equals
                        ' the number of aliases used in strTable.
                        objchar = objchar + 1
                        iPropCount = iPropCount + 1
                    End If
                Next
                ' The alias letter is reset to "A" so the FROM list below recreates the same
                ' aliases, in the same order, that the clauses refer to.
                objchar = 65
                If iPropCount >= 1 Then
                    ' Alias A is written plainly, and each later alias is joined to the one before
                    ' it on Fileid. For iPropCount = 3 the result is "Fileprofile A join
                    ' Fileprofile B on A.Fileid = B.Fileid join Fileprofile C on B.Fileid =
                    ' C.Fileid".
                    For b = 1 To iPropCount
                        If strFrom = Nothing Then
                            If b = 1 Then
                                strFrom = " Fileprofile " & Chr(objchar)
                            End If
                        Else
                            strFrom = strFrom & " join Fileprofile " & Chr(objchar) & " on " & Chr(objchar - 1) & ".Fileid = " & Chr(objchar) & ".Fileid"
                        End If
                        objchar = objchar + 1
                    Next
                End If

                ' If no row added a clause, strTable is still Nothing and the method returns False
                ' without querying.
                If strTable <> Nothing Then
                    ' The join chain ties every alias to the same Fileid, so each clause tests a
                    ' different property row of one file. Filtering A.FileID to strObjID means any
                    ' count above zero shows that this file meets the combined conditions.
                    If objDB.cmdExecuteScalar("select count(distinct(A.FileID)) from " & strFrom & " where (" & strTable & ") AND A.FileID='" & Replace(strObjID, "'", "''") & "'", False) > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, shown in a message box only when Show_Error is set, and reported
            ' to the caller as no match.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Keeps strOwnerID in step with the owner lookup. Clearing the lookup empties strOwnerID and
    ''' leaves the search button enabled only if search text remains. Choosing an owner takes column
    ''' 1 of its bound row and always enables searching.
    ''' </summary>
    Private Sub lkupOwner_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupOwner.EditValueChanged
        Dim lkuprowview As DataRowView
        Try
            If lkupOwner.Text = "" Then
                strOwnerID = ""
                If txtSearchText.Text.Trim <> "" Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
                Exit Sub
            End If
            ' If the cast yields Nothing, the Item access throws and the Catch logs it, leaving
            ' strOwnerID at its previous value.
            lkuprowview = CType(lkupOwner.Properties.GetDataSourceRowByKeyValue(Me.lkupOwner.EditValue), System.Data.DataRowView)
            strOwnerID = lkuprowview.Item(1).ToString
            cmdSearch.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the owner handler for strCheckoutby: clearing the lookup empties it, and otherwise
    ''' column 1 of the selected bound row is stored and searching is enabled.
    ''' </summary>
    Private Sub lkupCheckout_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupCheckout.EditValueChanged
        Dim lkuprowview As DataRowView
        Try
            If lkupCheckout.Text = "" Then
                strCheckoutby = ""
                If txtSearchText.Text.Trim <> "" Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
                Exit Sub
            End If
            ' A missing bound row makes Item throw, so strCheckoutby keeps its previous value and
            ' the error is only logged.
            lkuprowview = CType(lkupCheckout.Properties.GetDataSourceRowByKeyValue(Me.lkupCheckout.EditValue), System.Data.DataRowView)
            strCheckoutby = lkuprowview.Item(1).ToString
            cmdSearch.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the chosen date mode to the column name held in strDateCond. Any other text leaves
    ''' strDateCond unchanged.
    ''' </summary>
    Private Sub cmdDateMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDateMode.SelectedIndexChanged
        Try
            If cmdDateMode.Text = "Modified Date" Then
                strDateCond = "FILEMODIFIEDDATE"
            Else
                If cmdDateMode.Text = "Created Date" Then
                    strDateCond = "FILECREATEDDATE"
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Index 0 clears blnAllVersion and index 1 sets it. Any other index, such as -1 when nothing
    ''' is selected, leaves the flag as it was.
    ''' </summary>
    Private Sub rdoVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoVersion.SelectedIndexChanged
        Try
            If rdoVersion.SelectedIndex.ToString = "0" Then
                blnAllVersion = False

            ElseIf rdoVersion.SelectedIndex.ToString = "1" Then
                blnAllVersion = True

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The edited path is written to the first slot of strSearchPath on every change, so that slot
    ''' follows the text as typed.
    ''' </summary>
    Private Sub btnEdit_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.EditValueChanged
        Try
            strSearchPath(0) = btnEdit.Text.ToString
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards frmOV's NewCabinetFolder event to this form's NewCabinetFolder, passing False as
    ''' the third argument.
    ''' </summary>
    Private Sub frmOV_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOV.NewCabinetFolder
        NewCabinetFolder(blnIsFolder, strpath, False)
    End Sub

    ''' <summary>
    ''' Swallows the minus key so a negative sign cannot be typed into the size box.
    ''' </summary>
    Private Sub spnSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles spnSize.KeyPress
        Try
            If CStr(e.KeyChar) = "-" Then
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clamps values that still arrive below zero, such as pasted ones, to 0. Setting Value raises
    ''' this event again, but the value is then 0 and the check stops there.
    ''' </summary>
    Private Sub spnSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnSize.ValueChanged
        Try
            If spnSize.Value < 0 Then
                spnSize.Value = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
