' Event handlers for the main form: tree and grid popup menus, editing and refining saved
' searches, jumping from alerts to the task tabs, removing file/folder relations, the
' folder-search placeholder text, centring panel buttons, grid tooltips, saving the profile on
' lost focus, launching an external settings program, idle logout and recording splitter
' positions. Saved-search handlers share objSearch, strSaveSearchNo and blnSaveSearch, and the
' edit path runs only while blnSearchThread is True. Most handlers catch every exception, write it
' to the log and show it in a message box only when show_error is set.
Imports DevExpress.XtraBars
Imports System.Data.OleDb
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports System.Drawing.Color
Imports DevExpress.Utils
Imports Microsoft.Office.Interop
Imports DevExpress.XtraGrid.Views.Base
Imports System.IO
Imports DevExpress.XtraPrinting
Imports System.ServiceProcess
Imports System.Windows.Forms.Control
Imports GalbeRio
Imports GalbeRio.ModMain
Imports System.IO.File
Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Threading
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraPrinting.Control
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports System.Runtime
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils.Win
Imports DevExpress.XtraTreeList.Menu
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraTreeList.Columns
Imports System.Runtime.InteropServices
Imports DvProIPC
Imports Microsoft.Win32

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub trvFillingLoc_MouseUp(sender As Object, e As MouseEventArgs) Handles trvFillingLoc.MouseUp
        Try
            ' Only a right click opens the workflow popup, placed at the cursor's screen position
            ' rather than at the event's client coordinates.
            If e.Button = MouseButtons.Right Then
                Me.popupTreeWF.ShowPopup(Control.MousePosition)
            End If
        Catch ex As Exception
            ' The same log-then-optionally-show pattern is used by every Try block below.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
   
    Private Sub popupSaveSearchrefine_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupSaveSearchrefine.ItemClick
        Try


            ' Saved searches tagged SS0001 and SS0005 cannot be edited; they are refused with
            ' message A309 before any ownership check.
            If trvSearch.FocusedNode.Tag = "SS0001" Or trvSearch.FocusedNode.Tag = "SS0005" Then
                XtraMessageBox.Show(MainModule.Message("A309"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Exit Sub
            End If


            ' Editing is allowed for administrators, or when the node's trvSecurity cell equals
            ' the current user id; everyone else gets message A49.
            If blnIsAdmin = True Or trvSearch.FocusedNode("trvSecurity") = strUserId Then


                objSearch = New frmSearch(">", True, False)
                ' When blnSearchThread is False nothing happens and no message is shown. The tree
                ' and search button disabled here are re-enabled in Finally on every path,
                ' including the Exit Sub lines below.
                If blnSearchThread = True Then
                    WaitCursor()
                    Me.trvSearch.Enabled = False
                    Me.tbtnSearch.Enabled = False

                    If trvSearch.FocusedNode.Tag Is Nothing Then
                        Exit Sub
                    End If

                    If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag = Nothing Then
                        Exit Sub
                    End If
                    ' strSaveSearchNo is a shared field, so the selected saved-search number stays
                    ' available after this handler returns; the edit-title handler sets it the
                    ' same way.
                    strSaveSearchNo = trvSearch.FocusedNode.Tag.ToString
                    Dim tempds As New DataSet

                    'sql execute 
                    tempds = objDB.cmdDataset("select * from SAVESEARCH where SSNO ='" & Microsoft.VisualBasic.Replace(strSaveSearchNo, "'", "''") & "'")

                    ' tempds holds the SAVESEARCH rows whose SSNO matches, with single quotes
                    ' doubled so a ' stays inside the SQL literal. SetSearchCriteria loads them
                    ' into the new search form, passing True here, whereas the refine path passes
                    ' False.
                    SetSearchCriteria(tempds, objSearch, True)

                    ' blnSaveSearch is reset and blnedit set before the modal dialog opens, so the
                    ' search form sees edit mode from its first load.
                    blnSaveSearch = False
                    objSearch.blnedit = True
                    objSearch.ShowDialog()

                    ' ShowDialog blocks, so the dataset is cleared only after the user closes the
                    ' search form.
                    tempds.Clear()


                    Me.tbtnSaveSearch.Enabled = False


                End If
            Else
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs after every exit path, even when the handler left early without disabling the
            ' controls.
            Me.trvSearch.Enabled = True
            Me.tbtnSearch.Enabled = True

        End Try
    End Sub

    Private Sub mnuNoteCounts_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popViewAlerts.ItemClick
        Try
            Try
                ' Alerts are ignored while blnSearchThread is False.
                If blnSearchThread = False Then Exit Sub
                ' A hidden form is shown; a visible one is activated and restored if minimized.
                If Me.Visible = True Then
                    Me.Activate()
                    If Me.WindowState = FormWindowState.Minimized Then
                        Me.WindowState = FormWindowState.Normal
                    End If
                Else
                    Me.Visible = True
                End If
                Dim PersonalTab As XtraTabPage
                For Each xpage As XtraTabPage In tcmain.TabPages
                    If xpage.Tag.ToString = "<Task In>" Or xpage.Tag.ToString = "<Task Out>" Or xpage.Tag.ToString = "<Personal>" Then
                        If xpage.Tag.ToString = "<Task In>" Then
                            PersonalTab = xpage
                            Exit For
                        ElseIf PersonalTab Is Nothing Then
                            PersonalTab = xpage
                        End If

                    End If
                Next
                ' The Task In tab is chosen when present, else the first Task Out or Personal tab
                ' found. When none exists, the last tab is selected.
                If PersonalTab IsNot Nothing Then
                    tcmain.SelectedTabPage = PersonalTab
                Else
                    tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
                End If
                ' Focusing the first task node before setting the "Task" context lets FillTabPage
                ' and GetTaskIndicators work on the top task folder. Nodes(0) assumes the task
                ' tree has at least one node; otherwise the inner Catch logs the error.
                trvTask.FocusedNode = trvTask.Nodes(0)
                blnNewTaskInFlag = False
                setModuleContext("Task")
                FillTabPage()
                GetTaskIndicators()
                trvTask.Refresh()
            Catch ex As Exception
                ' The inner Catch handles every error in the body, so the outer Catch only
                ' receives exceptions raised while logging or showing that error.
                WriteLog(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSaveSearch_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveSearch.Click
        Try
            Dim objSaveSearchTitle As New frmSaveSearch(False, False)
            ' The title dialog is modal; it is disposed once closed, and DoEvents then lets
            ' pending repaints run.
            objSaveSearchTitle.ShowDialog()
            objSaveSearchTitle.Dispose()
            Application.DoEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdRefineSrch_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefineSrch.Click
        Try
            ' Refining builds a new search form with different flags from the edit path. It takes
            ' its criteria from dsSaveSearch rather than from a fresh query.
            objSearch = New frmSearch(">", False, True)
            SetSearchCriteria(dsSaveSearch, objSearch, False)
            blnSaveSearch = False
            objSearch.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub popupsavesearchEdit_ItemClick1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupsavesearchEdit.ItemClick
        Try
            ' Uses the same protected tags as the refine popup, but shows message A310.
            If trvSearch.FocusedNode.Tag = "SS0001" Or trvSearch.FocusedNode.Tag = "SS0005" Then
                XtraMessageBox.Show(MainModule.Message("A310"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Same owner-or-admin rule as the refine popup, checked in the opposite order; with Or
            ' both operands are evaluated, so the result is the same.
            If trvSearch.FocusedNode("trvSecurity") = strUserId Or blnIsAdmin = True Then
                strSaveSearchNo = trvSearch.FocusedNode.Tag.ToString
                ' frmSaveSearch is opened with (True, True) here and with (False, False) from the
                ' save button.
                Dim objSaveSearchTitle As New frmSaveSearch(True, True)
                objSaveSearchTitle.ShowDialog()
                objSaveSearchTitle.Dispose()
            Else
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub popSetNewRelation_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSetNewRelation.ItemClick
        ' Has no Try block, so any exception from createrelation is not logged here.
        createrelation()
    End Sub

    Private Sub popRemoveAllRelationGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRemoveAllRelationGrid.ItemClick
        Try
            ' Acts only when the focused relation row has a non-null FFID. The right check and the
            ' delete, however, use the focused row of the active document view.
            If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID")) IsNot System.DBNull.Value Then

                ' Deleting relations requires the CREATEVERSION right on the document's security
                ' entry and owner.
                If FileFolderRight(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("SEID")), gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("OWNERID")), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) Then

                    Dim strcurID As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("ID"))
                    ' Removes every relation in which the document appears on either side, as
                    ' filefolderid or as filefolderbelongsto.
                    objDB.cmdExecuteNonQuery("DELETE FROM filefolderrelations where (filefolderid='" & Microsoft.VisualBasic.Replace(strcurID, "'", "''") & "') or (filefolderbelongsto='" & Microsoft.VisualBasic.Replace(strcurID, "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
                    ' Clearing the bound table and calling AcceptChanges empties the grid without
                    ' a reload and leaves no pending row states.
                    CType(gdRelation.DataSource, DataTable).Rows.Clear()
                    CType(gdRelation.DataSource, DataTable).AcceptChanges()
                Else

                    XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

                End If
            End If
        Catch ex As Exception
            ' Same logging as elsewhere, written with fully qualified names.
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub mruSrchFldr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruSrchFldr.Leave
        Try
            ' An empty or whitespace-only box gets the italic light-gray "Folder Search"
            ' placeholder back, which the GotFocus handler removes again.
            If Me.mruSrchFldr.Text.Trim = "" Then
                Me.mruSrchFldr.Font = New Font("Verdana", 8.25!, FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
                Me.mruSrchFldr.ForeColor = System.Drawing.Color.LightGray
                Me.mruSrchFldr.Text = "Folder Search"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        
    End Sub

    Private Sub mruSrchFldr_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruSrchFldr.GotFocus
        Try
            ' The text is also cleared when the user actually typed "Folder Search" in black,
            ' because either condition alone is enough.
            If Me.mruSrchFldr.ForeColor = Color.LightGray Or Me.mruSrchFldr.Text = "Folder Search" Then
                Me.mruSrchFldr.Text = ""

                Me.mruSrchFldr.Font = New Font("Verdana", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Me.mruSrchFldr.ForeColor = System.Drawing.Color.Black

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        

    End Sub

   
    Private Sub pnlsrchsavesrch_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlsrchsavesrch.SizeChanged
        Try
            ' Each button is centred horizontally while keeping its Y. For example, a 300-pixel
            ' panel and a 100-pixel button give 150 - 50 = 100. "/" yields a Double, which is
            ' converted to Integer, so a .5 result is rounded to the even neighbour.
            Me.cmdRefineSrch.Location = New System.Drawing.Point(Me.pnlsrchsavesrch.Width / 2 - Me.cmdRefineSrch.Width / 2, Me.cmdRefineSrch.Location.Y)
            Me.cmdSaveSearch.Location = New System.Drawing.Point(Me.pnlsrchsavesrch.Width / 2 - Me.cmdSaveSearch.Width / 2, Me.cmdSaveSearch.Location.Y)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
       
    End Sub

    Private Sub ToolTipControllerGrid_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipControllerGrid.GetActiveObjectInfo
        Try
            If TypeOf e.SelectedControl Is GridControl Then
                ' Tooltips are produced only for layout views; a plain grid view makes the TryCast
                ' return Nothing.
                Dim view As LayoutView = TryCast(TryCast(e.SelectedControl, GridControl).GetViewAt(e.ControlMousePosition), DevExpress.XtraGrid.Views.Layout.LayoutView)
                If view IsNot Nothing Then
                    Dim hitInfo As LayoutViewHitInfo = New LayoutViewHitInfo()
                    ' The LayoutViewHitInfo created above is replaced straight away by the one
                    ' CalcHitInfo returns.
                    hitInfo = view.CalcHitInfo(e.ControlMousePosition)

                    If hitInfo.InField Then
                        If hitInfo.HitField.FieldName = "Prev" Then
                            e.Info = New ToolTipControlInfo(hitInfo.HitField, "Previous Page")
                        ElseIf hitInfo.HitField.FieldName = "Next" Then
                            e.Info = New ToolTipControlInfo(hitInfo.HitField, "Next Page")
                        ElseIf hitInfo.HitField.FieldName = "Thumbnail" Then
                            ' Thumbnail fields show the row's "Display Size" value;
                            ' Convert.ToString turns a DBNull or Nothing value into text without
                            ' throwing.
                            e.Info = New ToolTipControlInfo(hitInfo.HitField, Convert.ToString(view.GetRowCellValue(hitInfo.RowHandle, "Display Size")))
                        End If

                    End If

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub

    Private Sub ProfPropRightPanel_lostFocus() Handles ProfPropRightPanel.lostFocus_Profile
        Try
            ' Saving happens only while the profile panel is in edit mode. If save_Property
            ' returns False, the panel stays editable and the save and cancel buttons stay as they
            ' are.
            If objMain.ProfPropRightPanel.AllowEdit = True Then
                If objMain.ProfPropRightPanel.save_Property() Then
                    objMain.ProfPropRightPanel.AllowEdit = False
                    objMain.cmdcancelprof.Enabled = False
                    objMain.cmdsaveprof.Enabled = False
                    objMain.ProfPropRightPanel.Show_lkpProfile = False
                    objMain.cmdsaveprof.Visible = False
                    objMain.cmdcancelprof.Visible = False
                    cmdEditProfile.Image = My.Resources.editProfile
                    cmdEditProfile.ToolTip = "Edit Profile"

                    If objMain.ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                        ' "&" is doubled so the caption shows a literal ampersand instead of a
                        ' mnemonic underline; for example, "R&D" becomes "R&&D" and is displayed
                        ' as R&D.
                        objMain.grpProfile.Text = "Profile: " & Microsoft.VisualBasic.Replace(objMain.ProfPropRightPanel.dtProp.Rows(0).Item("ProfileName"), "&", "&&")
                        objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, Microsoft.VisualBasic.Replace(objMain.ProfPropRightPanel.dtProp.Rows(0).Item("ProfileName"), "&", "&&"))
                    End If

                End If


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub mnuAdvSetting_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAdvSetting.ItemClick
        Try
            ' The executable is looked up in the application's startup folder, and its Process
            ' object is kept in docAdvSvr_Process.
            docAdvSvr_Process = System.Diagnostics.Process.Start(Application.StartupPath & "\belreVan.exe")
            ' WaitForExit blocks the UI thread, so the main window does not respond until
            ' belreVan.exe exits.
            docAdvSvr_Process.WaitForExit()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tmrSystemIdle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSystemIdle.Tick
        Dim fsIdleInfo As LASTINPUTINFO
        ' GetLastInputInfo requires cbSize to hold the structure's size before the call; Len
        ' supplies it.
        fsIdleInfo.cbSize = Len(fsIdleInfo)
        GetLastInputInfo(fsIdleInfo)
        Dim x As Decimal
        ' Idle seconds are the milliseconds since the last input, divided by 1000 and rounded to
        ' two decimals. For example, a tick count of 125000 with dwTime 5000 gives 120.00, which
        ' exceeds a tmIdle of 100.
        x = FormatNumber((GetTickCount() - fsIdleInfo.dwTime) / 1000, 2)
        If x > tmIdle Then
            ' The timer is stopped first so that later ticks cannot repeat the logout while forms
            ' are being closed.
            tmrSystemIdle.Enabled = False
            ' The loop runs backwards because disposing a form removes it from OpenForms, which
            ' would shift the indices of the forms not yet visited.
            For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms(i) IsNot Me Then
                    Application.OpenForms(i).Dispose()
                End If
            Next

            ' The logout handler is called directly with Nothing for both arguments.
            mnuLogOutIn_ItemClick(Nothing, Nothing)

        End If

    End Sub

    Private Sub splitleft_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitleft.SplitterMoved
        ' Slot 0 records the left splitter's X position.
        arrspcLeftRight(0) = splitleft.Location.X
    End Sub

    Private Sub spiltright_SplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs) Handles spiltright.SplitterMoved
        ' Slot 1 records the profile dock panel's width, not the splitter position.
        arrspcLeftRight(1) = Me.DockPanelProfile.Width
    End Sub
End Class
End Namespace
