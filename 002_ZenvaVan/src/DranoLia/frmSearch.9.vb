' Saves the search form's state for the active tab into the saved-search dataset and builds the
' full-text search expression. FillSaveSearch uses the name of the selected page of objMain.tcMain
' as a key. It drops earlier SAVESEARCH and SSPROFILE rows that carry that key, then adds one
' fresh row from the form controls, plus one profile-criteria row per filled grid row when
' advanced search is on. SearchIndexResult turns the typed words into an OR, AND or quoted-phrase
' expression in strSearchText, chosen by rdoOption, and then calls SetSearchQuery. Both methods
' log failures through WriteLog and show them in a message box only when Show_Error is set.
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.IO
Imports DevExpress.XtraTreeList
Imports System.Windows.Forms.AxHost
Imports OpenDialog.frmCommDialog
Imports dvPro
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Security.Cryptography
Imports DevExpress.XtraGrid.Views.Base
Imports FirebirdSql.Data.FirebirdClient
Imports System.ServiceProcess
Imports System.Management
Imports Microsoft.Win32

Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Windows Form Designer generated code "

#End Region
#Region "Fill Save Search"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'This function is used for Fill the Dataset with Save Search Information
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub FillSaveSearch()
        Dim sinCount As Short
        Dim drRow As DataRow
        Try
            drRow = dsSaveSearch.Tables("SAVESEARCH").NewRow
            ' Only the first SAVESEARCH row with the current tab's name is deleted, because of the
            ' Exit For, so each tab is expected to hold at most one saved row.
            For sinCount = 0 To dsSaveSearch.Tables("SAVESEARCH").Rows.Count - 1
                If dsSaveSearch.Tables("SAVESEARCH").Rows(sinCount).Item("SearchTab") = objMain.tcMain.SelectedTabPage.Name Then
                    dsSaveSearch.Tables("SAVESEARCH").Rows(sinCount).Delete()
                    Exit For
                End If
            Next
            For sinCount = 0 To dsSaveSearch.Tables("SSPROFILE").Rows.Count - 1
                ' Each row is read inside its own Try, so a row that cannot be read, such as one
                ' already marked deleted, is skipped and the loop carries on.
                Try
                    If dsSaveSearch.Tables("SSPROFILE").Rows(sinCount).Item("SearchTab") = objMain.tcMain.SelectedTabPage.Name Then
                        dsSaveSearch.Tables("SSPROFILE").Rows(sinCount).Delete()
                    End If
                Catch ex As Exception
                End Try
            Next
            drRow = dsSaveSearch.Tables("SAVESEARCH").NewRow
            drRow.Item("SSNO") = ""
            drRow.Item("SSNAME") = ""
            ' CONDFLG keeps the match-mode index that SearchIndexResult reads: 0 joins words with
            ' OR, 1 with AND, and 2 searches the text as one phrase.
            drRow.Item("CONDFLG") = rdoOption.SelectedIndex
            ' Each checkbox is stored as the text "Y" or "N", not as a Boolean.
            If cbkFileName.Checked Then
                drRow.Item("SFNAME") = "Y"
            Else
                drRow.Item("SFNAME") = "N"
            End If
            If cbkDescription.Checked Then
                drRow.Item("SDESC") = "Y"
            Else
                drRow.Item("SDESC") = "N"
            End If
            If cbkInsideFile.Checked Then
                drRow.Item("SCONT") = "Y"
            Else
                drRow.Item("SCONT") = "N"
            End If
            If cbkversionnote.Checked Then
                drRow.Item("SVERSION") = "Y"
            Else
                drRow.Item("SVERSION") = "N"
            End If
            If ChkAnnotation.Checked Then
                drRow.Item("SNOTE") = "Y"
            Else
                drRow.Item("SNOTE") = "N"
            End If

            ' The second search-path entry wins when it is non-empty, otherwise the first is
            ' stored, so strSearchPath must hold at least two elements.
            If strSearchPath(1).ToString = "" Then
                drRow.Item("SPATH") = strSearchPath(0)
            Else
                drRow.Item("SPATH") = strSearchPath(1)
            End If
            drRow.Item("FILECREATED") = ""
            ' The stored value is the ID kept in strCheckoutby, not the lookup's display text, and
            ' it is saved only while the lookup shows something.
            If lkupCheckout.Text <> "" Then
                drRow.Item("CHECKEDBY") = strCheckoutby
            Else
                drRow.Item("CHECKEDBY") = ""
            End If

            ' Dates are saved as MM/dd/yyyy text. If either picker holds no date, CDate throws and
            ' the Catch runs. The earlier rows for this tab are then already deleted and no new
            ' row is added.
            drRow.Item("FROM_DT") = VB.Format(CDate(dtpFrom.EditValue), "MM/dd/yyyy")
            drRow.Item("THROUGH_DT") = VB.Format(CDate(dtpThrough.EditValue), "MM/dd/yyyy")
            drRow.Item("DAYS") = spnDays.Text
            drRow.Item("FILEMODE") = cmdDateMode.Text
            ' Size mode and size are saved only when the size filter is ticked, otherwise both are
            ' blank.
            If cbkSize.Checked Then
                drRow.Item("SIZEMODE") = cmbSize.Text
                drRow.Item("FSIZE") = spnSize.Text
            Else
                drRow.Item("SIZEMODE") = ""
                drRow.Item("FSIZE") = ""
            End If
            If lkupOwner.Text <> "" Then
                drRow.Item("OWNERID") = strOwnerID
            Else
                drRow.Item("OWNERID") = ""
            End If
            If blnAdvSearch Then
                drRow.Item("ADVSEARCH") = "Y"
            Else
                drRow.Item("ADVSEARCH") = "N"
            End If

            ' Version is 0 for the first option of rdoVersion and 1 for any other choice.
            If rdoVersion.SelectedIndex = 0 Then
                drRow.Item("Version") = 0
            Else
                drRow.Item("Version") = 1
            End If
            If cbkFlag.Checked = True Then
                drRow.Item("FLAGNAME") = strFlagName
            Else
                drRow.Item("FLAGNAME") = ""
            End If
            drRow.Item("SEARCHTEXT") = txtSearchText.Text.Trim

            ' The tab name written here is the key that the deletion loops above match on the next
            ' save.
            drRow.Item("SearchTab") = objMain.tcMain.SelectedTabPage.Name
            dsSaveSearch.Tables("SAVESEARCH").Rows.Add(drRow)

            'For Profile 

            If blnAdvSearch Then
                drRow = dsSaveSearch.Tables("SSPROFILE").NewRow
                drRow.Item("SSNO") = ""
                drRow.Item("PROFILEID") = strProfID
                ' Only the active tab's SSPROFILE rows are removed before the grid rows are
                ' copied in.
                For sinCount = dsSaveSearch.Tables("SSPROFILE").Rows.Count - 1 To 0 Step -1
                    ' The loop runs backwards because deleting a row that was only added removes
                    ' it from the collection, which would shift the later indices. The RowState
                    ' test skips rows that the earlier loop already marked deleted, since reading
                    ' their items would throw.
                    If dsSaveSearch.Tables("SSPROFILE").Rows(sinCount).RowState <> DataRowState.Deleted AndAlso dsSaveSearch.Tables("SSPROFILE").Rows(sinCount).Item("SearchTab") = objMain.tcMain.SelectedTabPage.Name Then
                        dsSaveSearch.Tables("SSPROFILE").Rows(sinCount).Delete()
                    End If
                Next
                For sinCount = 0 To gvProfileSearch.RowCount - 1
                    ' A grid row is copied only when its fifth column, index 4, has a non-empty
                    ' value.
                    If gvProfileSearch.GetRowCellValue(sinCount, gvProfileSearch.Columns(4)).ToString <> "" Then
                        ' The new row is taken from the table at index 1 but added to SSPROFILE,
                        ' so the two must be the same table.
                        drRow = dsSaveSearch.Tables(1).NewRow
                        drRow.Item("SSNO") = ""
                        drRow.Item("PROFILEID") = gvProfileSearch.GetRowCellValue(sinCount, gvProfileSearch.Columns("ProfileID"))
                        drRow.Item("PROPERTYID") = gvProfileSearch.GetRowCellValue(sinCount, gvProfileSearch.Columns("PropertyID"))
                        ' The grid's Criteria column is stored in CONDITION and its Condition
                        ' column in CRITERIA.
                        drRow.Item("CONDITION") = gvProfileSearch.GetRowCellValue(sinCount, gvProfileSearch.Columns("Criteria"))
                        drRow.Item("PropertyValue") = gvProfileSearch.GetRowCellValue(sinCount, gvProfileSearch.Columns("PropertyValue"))
                        drRow.Item("SearchTab") = objMain.tcMain.SelectedTabPage.Name
                        drRow.Item("CRITERIA") = gvProfileSearch.GetRowCellValue(sinCount, gvProfileSearch.Columns("Condition"))
                        ' WithAbove gets the same rdoCondition index on every profile row saved in
                        ' this pass.
                        drRow.Item("WithAbove") = rdoCondition.SelectedIndex
                        dsSaveSearch.Tables("SSPROFILE").Rows.Add(drRow)
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    Public Sub SearchIndexResult()
        Try
            ' Nothing is built while blnSearchThread is set, and SetSearchQuery is not called
            ' either.
            If blnSearchThread Then Exit Sub
            Dim arrSearchText() As String
            Dim sinCount As Short
            Dim strTemp As String
            Dim chrUppCase As Short
            ' Empty text or "*.*" skips the build, so strSearchText keeps its earlier value and
            ' only SetSearchQuery runs.
            If txtSearchText.Text <> "" AndAlso txtSearchText.Text <> "*.*" Then

                ' The text is split on single spaces, so repeated spaces give empty entries, and
                ' those are skipped below.
                arrSearchText = txtSearchText.Text.Trim.Split(" ")
                If rdoOption.SelectedIndex = 0 Then
                    For sinCount = 0 To arrSearchText.Length - 1
                        If Not arrSearchText(sinCount).ToString.Trim = "" Then
                            ' A leading star is expanded into 40 alternatives: A to Z, 0 to 9,
                            ' then @, $, _ and %. For example, "*port" becomes "A*port OR B*port
                            ' ... 9*port OR @*port OR $*port OR _*port OR %*port".
                            If arrSearchText(sinCount).Substring(0, 1) = "*" Then
                                strTemp = arrSearchText(sinCount)
                                For chrUppCase = 65 To 90
                                    If chrUppCase = 65 Then
                                        arrSearchText(sinCount) = Chr(chrUppCase) & "*" & strTemp.ToString.Substring(1)
                                    Else
                                        arrSearchText(sinCount) = arrSearchText(sinCount) & " OR " & Chr(chrUppCase) & "*" & strTemp.ToString.Substring(1)
                                    End If
                                Next
                                For chrUppCase = 0 To 9
                                    arrSearchText(sinCount) = arrSearchText(sinCount) & " OR " & CInt(chrUppCase) & "*" & strTemp.ToString.Substring(1)
                                Next
                                arrSearchText(sinCount) = arrSearchText(sinCount) & " OR @*" & strTemp.ToString.Substring(1)
                                arrSearchText(sinCount) = arrSearchText(sinCount) & " OR $*" & strTemp.ToString.Substring(1)
                                arrSearchText(sinCount) = arrSearchText(sinCount) & " OR _*" & strTemp.ToString.Substring(1)
                                arrSearchText(sinCount) = arrSearchText(sinCount) & " OR %*" & strTemp.ToString.Substring(1)

                            End If
                            ' A word with no star gets a trailing one, and words are joined with
                            ' OR. For example, "report invoice" becomes "report* OR invoice*",
                            ' while an expanded word already holds stars and is added as it is.
                            If sinCount = 0 Then
                                If InStr(arrSearchText(sinCount), "*") = 0 Then
                                    strSearchText = arrSearchText(sinCount) & "*"
                                Else
                                    strSearchText = arrSearchText(sinCount)
                                End If
                            Else
                                If InStr(arrSearchText(sinCount), "*") = 0 Then
                                    strSearchText = strSearchText & " OR " & arrSearchText(sinCount) & "*"
                                Else
                                    strSearchText = strSearchText & " OR " & arrSearchText(sinCount)
                                End If
                            End If
                        End If
                    Next
                ElseIf rdoOption.SelectedIndex = 1 Then
                    For sinCount = 0 To arrSearchText.Length - 1
                        If Not arrSearchText(sinCount).ToString.Trim = "" Then
                            ' In all-words mode every leading star is stripped. A word made only
                            ' of stars ends up empty and is then given a single trailing star.
                            While arrSearchText(sinCount).ToString.StartsWith("*")
                                If arrSearchText(sinCount).ToString.Substring(0, 1) = "*" Then
                                    arrSearchText(sinCount) = arrSearchText(sinCount).Remove(0, 1)
                                End If
                            End While
                            ' With stars stripped, "tax *2023" becomes "tax* AND 2023*", since
                            ' each word without a star gets a trailing star.
                            If sinCount = 0 Then
                                If InStr(arrSearchText(sinCount), "*") = 0 Then
                                    strSearchText = arrSearchText(sinCount) & "*"
                                Else
                                    strSearchText = arrSearchText(sinCount)
                                End If
                            Else
                                If InStr(arrSearchText(sinCount), "*") = 0 Then
                                    strSearchText = strSearchText & " AND " & arrSearchText(sinCount) & "*"
                                Else
                                    strSearchText = strSearchText & " AND " & arrSearchText(sinCount)
                                End If
                            End If
                        End If

                    Next
                ElseIf rdoOption.SelectedIndex = 2 Then
                    ' Phrase mode uses the untrimmed text wrapped in double quotes, with a star
                    ' before the closing quote. For example, annual report becomes "annual
                    ' report*".
                    strSearchText = VB.Chr(34) & Me.txtSearchText.Text & "*" & VB.Chr(34)
                End If
            End If
            ' SetSearchQuery runs on every pass that reaches this point, whatever the mode and
            ' even when the text was empty.
            SetSearchQuery()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
