' Pages the active grid view's rows into thumbnails, 50 to a page, and stores the TrackTh slider
' value for each folder and user in the foldersetting table. For each page change, the old
' pnlWindow is disposed and CreatePanel builds a new one inside pnlThControl. Currpage, Totpage
' and CurrentRow are then updated before DrawThumbnail runs, and the First/Prev/Next/Last enable
' states are derived from them. blnPage lets the txtPage KeyUp and TextChanged handlers work
' together so that a page number being applied is not reverted. Most handlers log exceptions with
' WriteLog and show them only when Show_Error is True.
Imports DranoLia.clsTreeView
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.Configuration
Imports DevExpress.XtraBars
Imports System.Data.OleDb


Namespace DranoLia
Partial Public Class clsGrid

    ''' <summary>
    ''' A signature for a parameterless Sub with no return value.
    ''' </summary>
    Private Delegate Sub Display()

    ''' <summary>
    ''' Writes the current TrackTh.Value into the orderid column of the user's TH0000 foldersetting
    ''' row for the folder focused in the tree. Nothing is written while the search tab is selected.
    ''' </summary>
    Private Sub ChangeSizeDB()

        '******************************************************************
        'Purpose: for maintaining the column width for each folder - db update (folder setting)
        'Date :13 Sept 2010
        '*******************************************************************
        Dim strFolderId As String
        Try
            If CStr(objMain.tcMain.SelectedTabPage.Tag) <> "<Search>" Then


                ' The first two characters of the node tag select the folder key. DV uses the row
                ' whose folderid is Null, DR uses the node's second column value, and FD uses the
                ' whole tag.
                If objMain.trvExplorer.FocusedNode.Tag.Substring(0, 2) = "DV" Then
                    strFolderId = "DV"
                ElseIf objMain.trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then
                    strFolderId = objMain.trvExplorer.FocusedNode.item(1)
                ElseIf objMain.trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then
                    strFolderId = objMain.trvExplorer.FocusedNode.Tag
                End If
                If strFolderId = "DV" Then
                    ' Single quotes are doubled so that the folder and user ids can be embedded in
                    ' the SQL literals.
                    objDB.cmdExecuteNonQuery("update foldersetting set orderid='" & TrackTh.Value & "' where folderid is Null and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing)
                Else

                    objDB.cmdExecuteNonQuery("update foldersetting set orderid='" & TrackTh.Value & "' where folderid='" & Replace(strFolderId, "'", "''") & "'and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing)
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'For Showing the Thumbnail Image 
    Private Sub pnlThControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlThControl.Resize
        Try
            ' Thumbnails are only re-laid out while thumbnail mode is on.
            If blnthumbnail = True Then

                ImageSizeChange()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Clicking empty space in the thumbnail panel clears the thumbnail selection. Focus then moves
    ''' back to the tree, and the menu state is refreshed for either the search tab or the explorer
    ''' node.
    ''' </summary>
    Private Sub pnlWindow_Mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlWindow.MouseUp

        Try

            'blnEmptyClick for MultiSelect On Click in Emty Thumbnail Screen. 
            blnEmptyClick = True
            objMain.ThumbnailClearSelection()
            ' On a right-click, row 0 is focused in both views before the event is passed to the
            ' grid's MouseUp handler, so that handler sees a valid focused row.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                objMain.gvActiveView.FocusedRowHandle = 0
                gvExplorer.FocusedRowHandle = 0
                gvExplorer_MouseUp(sender, e)
            End If
            objMain.trvExplorer.Focus()

            blnClickOnGrid = False
            objMain.BarStaticblnk.Caption = ""
            objMain.BarStaticblnk.Hint = ""
            ' MenuOnKeyUp gets "S" and no node on the search tab, and "E" with the focused tree
            ' node otherwise.
            If CStr(objMain.tcMain.SelectedTabPage.Tag) = "<Search>" Then
                objMain.MenuOnKeyUp(Nothing, "S")
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new empty pnlWindow that fills pnlThControl. The caller must dispose the previous
    ''' panel first, and DrawThumbnail fills the new one afterwards.
    ''' </summary>
    Private Sub CreatePanel()
        Try
            pnlWindow = New System.Windows.Forms.Panel()
            Me.pnlWindow.AutoScroll = True
            Me.pnlWindow.BackColor = System.Drawing.Color.White
            Me.pnlWindow.Name = "pnlWindow"
            Me.pnlWindow.Size = New System.Drawing.Size(256, 195)
            Me.pnlWindow.TabIndex = 5
            Me.pnlWindow.Tag = "PnlWindow"
            Me.pnlWindow.AllowDrop = True
            Me.pnlWindow.Dock = System.Windows.Forms.DockStyle.Fill


            ' Suspending layout makes the add and docking happen as a single layout pass.
            ' BringToFront keeps the new panel above the other children of pnlThControl.
            pnlThControl.SuspendLayout()
            Me.pnlThControl.Controls.Add(Me.pnlWindow)
            pnlWindow.BringToFront()
            pnlThControl.ResumeLayout()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub CmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNext.Click
        Try
            ' The button is disabled while the page is redrawn and is enabled again at the end
            ' only if more pages follow.
            CmdNext.Enabled = False
            objMain.gvActiveView.ClearSelection()
            ' Totpage is recomputed from the current row count. For example, 120 rows give
            ' Ceiling(2.4), which is 3 pages.
            Totpage = Math.Ceiling(objMain.gvActiveView.RowCount / 50)
            pnlWindow.Dispose()
            CreatePanel()
            Currpage = Currpage + 1
            ' CurrentRow is the index of the first row on the page, so it moves by the page size
            ' of 50.
            CurrentRow += 50
            If Currpage >= Totpage Then
                CmdNext.Enabled = False
                CmdLast.Enabled = False
            End If
            CmdFirst.Enabled = True
            CmdPrev.Enabled = True
            txtPage.Text = Currpage
            DrawThumbnail()
            If Totpage <> Currpage Then
                CmdNext.Enabled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub CmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrev.Click
        Try
            CmdPrev.Enabled = False
            objMain.gvActiveView.ClearSelection()
            pnlWindow.Dispose()
            CreatePanel()
            Currpage = Currpage - 1
            ' Totpage is not recomputed here, because going back cannot pass the last page.
            CurrentRow -= 50
            If Currpage <= 1 Then
                CmdPrev.Enabled = False
                CmdFirst.Enabled = False
            End If
            CmdNext.Enabled = True
            CmdLast.Enabled = True
            txtPage.Text = Currpage
            DrawThumbnail()
            If Currpage <> 1 Then
                CmdPrev.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub CmdFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFirst.Click
        Try

            CmdFirst.Enabled = False

            objMain.gvActiveView.ClearSelection()

            pnlWindow.Dispose()
            CreatePanel()
            ' Page 1 always starts at row 0, so First and Prev are disabled and Next and Last are
            ' enabled without any check.
            Currpage = 1
            CurrentRow = 0
            CmdFirst.Enabled = False
            CmdPrev.Enabled = False
            CmdLast.Enabled = True
            CmdNext.Enabled = True
            txtPage.Text = 1
            DrawThumbnail()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub CmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLast.Click
        Try
            CmdLast.Enabled = False

            objMain.gvActiveView.ClearSelection()
            Totpage = Math.Ceiling(objMain.gvActiveView.RowCount / 50)
            pnlWindow.Dispose()
            CreatePanel()
            Currpage = Totpage
            ' The last page starts at (Totpage - 1) * 50. For 120 rows this is (3 - 1) * 50, which
            ' is row 100, and that page shows rows 100 to 119.
            CurrentRow = (Totpage - 1) * 50
            CmdLast.Enabled = False
            CmdNext.Enabled = False
            CmdFirst.Enabled = True
            CmdPrev.Enabled = True
            DrawThumbnail()
            txtPage.Text = Totpage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtPage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPage.KeyPress
        Try
            ' ASCII 48 to 57 are the digits 0 to 9, 8 is backspace and 32 is space. VB evaluates
            ' And before Or, so the range check is grouped first.
            If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 32 Then
                'Handled = False allows the user to type in those keys (ie, 0-9, delete, backspace...)             
                e.Handled = False
            ElseIf e.KeyChar <> "-" OrElse e.KeyChar <> "." Then
                ' Any key outside the allowed set is swallowed.
                e.Handled = True

            Else
                e.Handled = True 'Handled = True indicates that the key has been pressed and you are handling it 
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter applies the typed page number, clamping it to the range 1 to Totpage before
    ''' redrawing.
    ''' </summary>
    Private Sub txtPage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPage.KeyUp
        Try

            If e.KeyCode = Windows.Forms.Keys.Return Then
                ' blnPage stays True while this handler rewrites txtPage.Text, so that TextChanged
                ' does not revert the text to Currpage. The Finally block clears it on every exit
                ' path.
                blnPage = True
                ' An empty box just shows the current page again, and nothing is redrawn.
                If txtPage.Text = "" Then
                    txtPage.Text = Currpage
                    blnPage = False
                    Exit Sub
                End If
                ' The text is converted to a number for the comparison. Any value at or beyond the
                ' last page moves to the last page, and nothing is redrawn if that page is already
                ' shown.
                If Totpage <= txtPage.Text Then
                    If Totpage = Currpage Then
                        txtPage.Text = Currpage
                        txtPage.Refresh()
                        blnPage = False
                        Exit Sub
                    End If

                    pnlWindow.Dispose()
                    CreatePanel()
                    Currpage = Totpage
                    txtPage.Text = Currpage
                    txtPage.Refresh()
                    ' For example, page 3 starts at row 3 * 50 - 50, which is 100.
                    CurrentRow = (Currpage * 50) - 50
                    If Currpage >= Totpage Then
                        CmdNext.Enabled = False
                        CmdLast.Enabled = False
                    End If
                    If txtPage.Text = 1 Then
                        CmdFirst.Enabled = False
                        CmdPrev.Enabled = False
                    Else
                        CmdFirst.Enabled = True
                        CmdPrev.Enabled = True
                    End If
                ElseIf txtPage.Text <= 0 Then
                    Call pnlWindow.Dispose()
                    CreatePanel()
                    txtPage.Text = 1
                    Currpage = 1
                    CurrentRow = (Currpage * 50) - 50
                    If Currpage >= Totpage Then
                        CmdNext.Enabled = False
                        CmdLast.Enabled = False
                    End If
                    CmdFirst.Enabled = False
                    CmdPrev.Enabled = False
                Else

                    pnlWindow.Dispose()
                    CreatePanel()
                    ' The page number is taken from the text as typed. Next and Last are disabled
                    ' only when this is the last page.
                    Currpage = txtPage.Text
                    CurrentRow = (Currpage * 50) - 50
                    If Currpage = Totpage Then
                        CmdNext.Enabled = False
                        CmdLast.Enabled = False
                    Else
                        CmdNext.Enabled = True
                        CmdLast.Enabled = True
                    End If
                    If txtPage.Text = 1 Then
                        CmdFirst.Enabled = False
                        CmdPrev.Enabled = False
                    Else
                        CmdFirst.Enabled = True
                        CmdPrev.Enabled = True
                    End If

                End If
                ' All three branches that reach here have already rebuilt the panel and set
                ' CurrentRow.
                DrawThumbnail()
            End If
            blnPage = False
            Exit Sub
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            blnPage = False
        End Try
    End Sub

    Private Sub txtPage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPage.TextChanged

        Try
            ' An empty box is refilled with Currpage. Because blnPage stays True afterwards, later
            ' typing is kept until Enter is handled in KeyUp.
            If txtPage.Text = "" Then
                blnPage = True
                txtPage.Text = Currpage
                Exit Sub
            End If

            ' Outside of Enter handling, and unless blnDelTh is True, any edit is reset to
            ' Currpage. In practice the user can only type a page number after first emptying the
            ' box.
            If Not blnPage = True Then
                If blnDelTh = False Then
                    txtPage.Text = Currpage
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub gvExplorer_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvExplorer.ColumnFilterChanged
        Try
            ' A filter change alters the number of visible rows, so the status bar is refreshed.
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub TrackTh_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackTh.MouseWheel
        ' The value before the wheel moves the slider is recorded and the move is flagged.
        t = TrackTh.Value
        blntik = True
    End Sub

    Private Sub TrackTh_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackTh.Scroll
        ' This relies on MouseWheel being raised before the Scroll it causes. The recorded value
        ' is restored, so the mouse wheel does not change the thumbnail size.
        If blntik = True Then
            TrackTh.Value = t
            blntik = False
        End If
    End Sub

End Class

End Namespace
