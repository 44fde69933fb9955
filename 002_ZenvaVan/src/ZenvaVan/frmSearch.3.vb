' Runs the search dialog that drives the main form's search tab. The checkbox and radio handlers
' enable only the editors for the chosen criteria and keep cmdSearch enabled while at least one
' criterion remains set. cmdSearch_Click checks the text, reuses or creates a tab tagged
' "<Search>", hides this form, disables the main menus and fills a new grid table, then calls
' SearchFromDB. SearchFromDB builds the query through SetSearchQueryFromDB only while
' blnSearchThread is False, and its Finally always restores the menus through
' SearchMenuEnableDisable on objMain's thread, which sets blnSearchThread back to True.
' SearchFromDBforFreeSearch maps the free-search options onto the same criteria controls before
' calling SearchFromDB.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing.Color
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Paint
Imports Microsoft.VisualBasic
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports OpenVault
Imports GalbeRio
Namespace ZenvaVan
Partial Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Global Declaration"

#End Region

    ''' <summary>
    ''' Checking resets the date editors to a known start: the date-range option (index 0) is
    ''' selected, the days option is cleared to -1, and both pickers are set to now. Unchecking
    ''' clears strDateCond so an earlier date condition does not carry into the next query, and sets
    ''' both pickers to 01/01/0001.
    ''' </summary>
    Private Sub cbkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkDate.CheckedChanged
        Try
            If cbkDate.Checked = True Then
                cmdDateMode.Enabled = True
                rdoDate.Enabled = True
                rdoDays.Enabled = True
                dtpFrom.Enabled = True
                dtpThrough.Enabled = True
                spnDays.Enabled = True
                lblDaysTitle.Enabled = True
                lblthru.Enabled = True
                lblFrom.Enabled = True
                rdoDate.SelectedIndex = 0
                rdoDays.SelectedIndex = -1
                cmdDateMode.Text = "Created Date"
                dtpFrom.DateTime = Date.Now
                lbldays.Enabled = True
                dtpThrough.DateTime = Date.Now
                cmdSearch.Enabled = True
            Else
                strDateCond = ""
                cmdDateMode.Enabled = False
                rdoDate.Enabled = False
                lbldays.Enabled = False
                rdoDays.Enabled = False
                dtpFrom.Enabled = False
                dtpThrough.Enabled = False
                spnDays.Enabled = False
                lblDaysTitle.Enabled = False
                lblthru.Enabled = False
                lblFrom.Enabled = False
                cmdDateMode.Text = ""
                ' Day and month are both 1, so this parses to the same date whatever the culture's
                ' date order.
                dtpFrom.DateTime = CDate("01/01/0001")
                dtpThrough.DateTime = CDate("01/01/0001")
                'Enable disable search button when all option are blank
                If txtSearchText.Text.Trim <> "" Or cbkSize.Checked = True Or cbkflag.Checked = True Or chkProfileSearch.Checked = True _
                    Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "" Then
                    ' cbkDate is left out of this test because it is the box being cleared; any
                    ' other remaining criterion keeps the button usable.
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing still leaves the main form on a search tab. If the current page is not tagged
    ''' "&lt;Search&gt;", a page is added and the page at Count - 2 is selected, so with 5 pages
    ''' index 3 becomes the empty "Search" tab.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Try
            objMain.Enabled = True
            objMain.tbtnSearch.Enabled = False
            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = "Search"
                ' The page Name is set to its own index, so a tab created at index 3 gets the Name
                ' "3".
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex
                objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                objMain.tcmain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
                objMain.tbtnSaveSearch.Enabled = False
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checking defaults the comparison to "At Least"; unchecking blanks it and recomputes
    ''' cmdSearch from the other criteria, leaving cbkSize out of the test.
    ''' </summary>
    Private Sub cbkSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkSize.CheckedChanged
        Try
            If cbkSize.Checked = True Then
                cmbSize.Enabled = True
                spnSize.Enabled = True
                cmbSize.Text = "At Least"
                cmdSearch.Enabled = True
            Else
                cmbSize.Enabled = False
                spnSize.Enabled = False
                cmbSize.Text = ""
                'Enable disable search button when all option are blank
                If txtSearchText.Text.Trim <> "" Or cbkflag.Checked = True Or cbkDate.Checked = True Or chkProfileSearch.Checked = True _
                    Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "" Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' rdoDate and rdoDays behave as one exclusive choice across two groups. Choosing index 0 here
    ''' sets rdoDays to -1, which raises rdoDays_SelectedIndexChanged, and that handler disables
    ''' spnDays because its index is no longer 0.
    ''' </summary>
    Private Sub rdoDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDate.SelectedIndexChanged
        Try
            If rdoDate.SelectedIndex = 0 Then
                rdoDays.SelectedIndex = -1
                dtpFrom.Enabled = True
                dtpThrough.Enabled = True
            Else
                dtpFrom.Enabled = False
                dtpThrough.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of rdoDate_SelectedIndexChanged: choosing days clears rdoDate to -1, whose
    ''' handler then disables both date pickers.
    ''' </summary>
    Private Sub rdoDays_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDays.SelectedIndexChanged
        Try
            If rdoDays.SelectedIndex = 0 Then
                rdoDate.SelectedIndex = -1
                spnDays.Enabled = True
            Else
                spnDays.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only an OK result changes the stored path: the first selected display path goes into btnEdit
    ''' and strSearchPath(0), and the matching ID path into strSearchPath(1). The dialog is disposed
    ''' whether or not OK was pressed, unless an exception is thrown first.
    ''' </summary>
    Private Sub btnEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnEdit.ButtonClick
        Try
            frmOV = New frmOpenvault(strUserId, "SEARCH", "", False, "*.msg", "DV", False, False)
            frmOV.TopMost = True
            If frmOV.ShowDialog = Windows.Forms.DialogResult.OK Then
                btnEdit.Text = frmOV.arrNamePath(0).ToString
                strSearchPath(0) = btnEdit.Text
                strSearchPath(1) = frmOV.arrIDPath(0).ToString
            End If
            frmOV.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub cmdSearch_Click(sender As Object, e As System.EventArgs) Handles cmdSearch.Click
        Try
            objMain.Enabled = True
            blnthumbnail = False
            blnLinqProfile = False
            ' Text containing any of these query-syntax characters is rejected before the Search
            ' tab is prepared and the form is hidden, so the user can still edit it and a rejected
            ' query leaves the existing tab contents in place.
            If Checkstring(txtSearchText.Text.Trim, "!&|^:'{}[]()~-+") = True Then
                XtraMessageBox.Show(objMain, Message("A140") + "' + - & | ! () {} [] ^ ~ ? : ", strDVTitleClient, _
                      MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' An existing search tab is emptied and reused; any other tab causes a new "<Search>"
            ' tab to be built the same way as in cmdClose_Click.
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                objMain.tcmain.SelectedTabPage.Controls.Clear()
            ElseIf objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = "Search"
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex
                objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                objMain.tcmain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
            End If
                objMain.Select()
                objMain.Activate()
                ' The dialog is hidden before the long work, while its controls stay readable by
                ' SearchFromDB.
                Me.Visible = False
                ' A fresh clsGrid supplies the table that FillSearch prepares before SearchFromDB
                ' runs the query.
                myClsGrid = New clsGrid
                dtSearchTab = myClsGrid.GridTable
                Call SetMainForm()
                objMain.SetRightPanel()
                ' SearchFromDB queries only while this flag is False; SearchMenuEnableDisable sets
                ' it back to True once results are shown.
                blnSearchThread = False
                ' blnImgShow records the image group's visibility, but the Finally block shows
                ' grpImage again whatever happens, including after the early Exit Sub for rejected
                ' text.
                blnImgShow = objMain.grpImage.Visible
                objMain.grpImage.Visible = False
                objMain.pnlsearchBottom.Visible = True
                objMain.pnlSpiltSearchBottom.Visible = True
                objMain.grpSearch.Visible = True
                objMain.grpAfterSearch.Visible = False
                objMain.picSearch.SizeMode = PictureBoxSizeMode.CenterImage
                ' DoEvents lets the main form repaint the search panels before the blocking query
                ' begins.
                System.Windows.Forms.Application.DoEvents()
                objMain.tbtnExplorer.Enabled = False
                objMain.trvSearch.Enabled = False
                objMain.BarStaticLeftPane.Caption = objMain.gvActiveView.SelectedRowsCount & " Objects Selected"
                ' The menus stay disabled until SearchFromDB's Finally re-enables them through
                ' SearchMenuEnableDisable.
                SearchMenuDisable()
                blnthumbnail = False
                myClsGrid.FillSearch(dtSearchTab)
                SearchFromDB()
                Me.Visible = False
                blnFreeSearch = True
                Call SetMainForm()
                Cursor.Current = Cursors.AppStarting
                objMain.pnlsearchBottom.Visible = True
                objMain.pnlSpiltSearchBottom.Visible = True
                Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            objMain.grpImage.Visible = True
        End Try
    End Sub

    Public Sub SearchFromDB()
        Try
            If blnSearchThread = False Then
                WaitCursor()
                ' With no criterion set, no query is built, but FillSaveSearch, the cursor reset
                ' and the menu restore in Finally still run.
                If cbkFileName.Checked = True Or cbkDescription.Checked = True Or cbkInsideFile.Checked = True _
                    Or cbkversionnote.Checked = True Or ChkAnnotation.Checked = True Or cbkDate.Checked = True _
                    Or cbkSize.Checked = True Or chkProfileSearch.Checked = True Or cbkflag.Checked = True _
                    Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "" Then
                    If txtSearchText.Text.Trim <> "" Then
                        ' Splitting on single spaces turns runs of spaces into empty entries,
                        ' which the blank-word test skips.
                        Dim words As String() = txtSearchText.Text.Trim.Split(New Char() {" "c})
                        Dim word As String
                        Dim sgoodword As Short
                        For sgoodword = 0 To words.Length - 1
                            word = words(sgoodword).ToString().Trim()
                            If Not word = "" Then
                                ' This test runs once for each nonblank word but checks the whole
                                ' trimmed text, and its character set has no ~, unlike the one in
                                ' cmdSearch_Click. Exit Sub still passes through Finally, so the
                                ' menus are restored.
                                If Checkstring(txtSearchText.Text.Trim, "!&|^:'{}[]()-+") = True Then
                                    XtraMessageBox.Show(objMain, Message("A140") + "' + - & | ! () {} [] ^ ~ ? : ", strDVTitleClient, _
                                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                    Call SetSearchQueryFromDB()
                End If
            End If
            Call FillSaveSearch()
            Call DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)

        Finally
            ' This will fix "Cross-thread operation not valid: Control 'Form5' accessed from a thread other than the thread it was created on." 
            Dim d As New Display(AddressOf SearchMenuEnableDisable)
            ' Invoke waits until SearchMenuEnableDisable has finished on objMain's thread, so
            ' MemoryRefresh runs only after the menus are back.
            objMain.Invoke(d)
            objDB.MemoryRefresh()
        End Try
    End Sub
    ''' <summary>
    ''' Each checked free-search option switches on matching criteria and sets rdoOption to index 2
    ''' before the shared SearchFromDB path runs.
    ''' </summary>
    Private Sub SearchFromDBforFreeSearch()
        Try

            If chkTextField.Checked = True Then
                txtSearchText.Text = txtFreeTextSearch.Text.Trim
                cbkDescription.Checked = True
                ChkAnnotation.Checked = True
                cbkFileName.Checked = True
                cbkversionnote.Checked = True
                ' A text-field search turns on the description, annotation, file-name and
                ' version-note fields together, with rdoVersion at index 1.
                rdoVersion.SelectedIndex = 1
                rdoOption.SelectedIndex = 2
            End If
            If chkProfile.Checked = True Then
                chkProfileSearch.Checked = True
                rdoOption.SelectedIndex = 2
            End If

            If chkContent.Checked = True Then
                blnSearchThread = False 'reset because the blnSearchThread value is not proper in search thread.
                cbkInsideFile.Checked = True
                txtSearchText.Text = txtFreeTextSearch.Text.Trim
                ' The content text is wrapped in % on both sides, so "invoice" becomes
                ' "%invoice%".
                strContectSearch = "%" & txtSearchText.Text & "%"
                rdoOption.SelectedIndex = 2
            End If

            SearchFromDB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)

        Finally
            ' This will fix "Cross-thread operation not valid: Control 'Form5' accessed from a thread other than the thread it was created on." 
            Dim d As New Display(AddressOf SearchMenuEnableDisable)
            ' SearchFromDB has already invoked SearchMenuEnableDisable in its own Finally, so on
            ' this path the menus are restored twice.
            objMain.Invoke(d)
            objDB.MemoryRefresh()
        End Try
    End Sub
    ''' <summary>
    ''' blnChk is always True, so every listed menu and toolbar button is re-enabled, except
    ''' SaveSearch, which is enabled only when blnSaveSearch is False. The form then swaps grpSearch
    ''' for grpAfterSearch and refreshes the selection and total counts.
    ''' </summary>
    Private Sub SearchMenuEnableDisable()
        Try
            Dim blnChk As Boolean
            blnChk = True
            objMain.barFile.Enabled = blnChk
            objMain.barEdit.Enabled = blnChk
            objMain.barView.Enabled = blnChk
            objMain.barTool.Enabled = blnChk
            objMain.barHelp.Enabled = blnChk
            If blnSaveSearch = True Then
                objMain.tbtnSaveSearch.Enabled = False
            Else
                objMain.tbtnSaveSearch.Enabled = True
            End If

            objMain.tbtnRecycleBin.Enabled = blnChk
            objMain.tbtnTask.Enabled = blnChk
            objMain.tbtnSearch.Enabled = blnChk
            objMain.tbtnExplorer.Enabled = blnChk
            objMain.tbtnthumbnails.Enabled = blnChk

            blnSearchThread = True
            objMain.pnlsearchBottom.Visible = True
            objMain.pnlSpiltSearchBottom.Visible = True
            objMain.grpSearch.Visible = False
            objMain.grpAfterSearch.Visible = True
            objMain.trvSearch.Enabled = True
            objMain.BarStaticLeftPane.Caption = objMain.gvActiveView.SelectedRowsCount & " Objects Selected"
            ' The total is the active view's row count, so 42 rows shows "Total Objects: 42".
            objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
            System.Windows.Forms.Application.DoEvents()

            objMain.pictbtmpanel.Visible = True
            objMain.pictbtmpanel.Image = SetNoPreviewImage()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            ' The flag is set again here so that it still ends True if a UI update above throws.
            blnSearchThread = True
        End Try
    End Sub

    ''' <summary>
    ''' blnChk is always False, so the inner block always runs. Several task and edit buttons
    ''' disabled there, such as tbtnNewTask and tbtnCut, are not among those SearchMenuEnableDisable
    ''' re-enables.
    ''' </summary>
    Private Sub SearchMenuDisable()
        Try
            Dim blnChk As Boolean
            blnChk = False
            objMain.barFile.Enabled = blnChk
            objMain.barEdit.Enabled = blnChk
            objMain.barView.Enabled = blnChk
            objMain.barTool.Enabled = blnChk
            objMain.barHelp.Enabled = blnChk
            If blnChk = False Then
                objMain.tbtnNewTask.Enabled = blnChk
                objMain.tbtnEditTask.Enabled = blnChk
                objMain.tbtnDeleteTask.Enabled = blnChk
                objMain.tbtnPriority.Enabled = blnChk
                objMain.tbtnPriority.Enabled = blnChk
                objMain.tbtnMarkDone.Enabled = blnChk
                objMain.tbtnFileTask.Enabled = blnChk
                objMain.tbtnNew.Enabled = blnChk
                objMain.tbtnImport.Enabled = blnChk
                objMain.tbtnScan.Enabled = blnChk
                objMain.tbtnCut.Enabled = blnChk
                objMain.tbtnCopy.Enabled = blnChk
                objMain.tbtnPaste.Enabled = blnChk
                objMain.tbtnDelete.Enabled = blnChk
                objMain.tbtnthumbnails.Enabled = blnChk
                objMain.tbtnSaveSearch.Enabled = blnChk

            End If
            objMain.tbtnSaveSearch.Enabled = False
            objMain.tbtnRecycleBin.Enabled = blnChk
            objMain.tbtnTask.Enabled = blnChk
            objMain.tbtnSearch.Enabled = blnChk
            objMain.tbtnExplorer.Enabled = blnChk
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
