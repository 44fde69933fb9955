' Holds main-form handlers for saved searches, file check-out and check-in, export, refresh,
' printing, exit, link creation and skin choice. Saved-search profiles are read from SSPROFILE
' into a frmSearch grid, and deleting a saved search removes its SAVESEARCH and SSPROFILE rows and
' then its tree node. The handlers share form-level state such as objDB, gvActiveView, preNode,
' blnClickOnGrid, blnExit, blnThRefresh and TxtCurrpage. Exit must set blnExit before
' Application.Exit, because Closing otherwise only hides the form. Each handler logs caught
' exceptions with WriteLog and shows them only when Show_Error is set.
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports FirebirdSql.Data.FirebirdClient
Imports System.ComponentModel
Imports CDIntfEx
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Management
Imports System.drawing.Drawing2D
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing.Printing
Imports System.Configuration.Install

Imports DevExpress.XtraEditors
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports DevExpress.XtraGrid
Imports System.IO
Imports System.Net.Sockets
Imports DranoLia.Openvault
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports DranoLia.OpenDialog
Imports Microsoft.VisualBasic.Compatibility
Imports DevExpress.XtraBars
Imports System.Threading.Thread
Imports System.Net.WebRequestMethods
Imports DevExpress.XtraEditors.Controls
Imports DranoLia.IWshRuntimeLibrary
Imports Microsoft.Win32.TaskScheduler
Imports System.Management.ManagementObject
Imports System.Data.Common


Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reads the SSPROFILE rows for saved search ssno in reader order. The first row's PROFILEID
    ''' picks the profile, whose name goes into lkupProfile, and FillPropfile runs before any grid
    ''' cell is written. Row i of the reader then fills grid row i, so three stored rows fill grid
    ''' rows 0, 1 and 2. If no rows match, the search form is left unchanged.
    ''' </summary>
    Private Sub SetProfileSearch(ByVal ssno As Long, ByRef fobjSearch As frmSearch)
        Dim objrdr1 As FbDataReader = Nothing
        Dim objrdr2 As FbDataReader = Nothing
        Try
            ' ssno is a Long, so the SSNO value is concatenated as an unquoted numeric literal.
            objrdr1 = objDB.cmdExecuteReader("select * from SSPROFILE where SSNO =" & ssno)
            Dim i As Integer = 0
            While objrdr1.Read
                If i = 0 Then
                    fobjSearch.strProfID = objrdr1("PROFILEID")
                    ' The profile id is quoted, and each apostrophe in it is doubled so it stays
                    ' inside the SQL string literal.
                    objrdr2 = objDB.cmdExecuteReader("Select PROFILENAME,PROFILEID from PROFILE WHERE PROFILEID = '" & Replace(fobjSearch.strProfID, "'", "''") & "'")
                    ' The Read result is not checked, so if no PROFILE row matches, reading
                    ' PROFILENAME throws and the catch block logs the error.
                    objrdr2.Read()
                    fobjSearch.lkupProfile.Text = objrdr2("PROFILENAME")
                    fobjSearch.FillPropfile(CInt(ssno))
                    objrdr2.Close()
                End If
                ' The grid rows written here follow FillPropfile, which runs once on the first
                ' pass only.
                fobjSearch.gvProfileSearch.SetRowCellValue(i, fobjSearch.gvProfileSearch.Columns("PropertyID"), objrdr1("PROPERTYID"))
                fobjSearch.gvProfileSearch.SetRowCellValue(i, fobjSearch.gvProfileSearch.Columns("Criteria"), objrdr1("CONDITION"))
                fobjSearch.gvProfileSearch.SetRowCellValue(i, fobjSearch.gvProfileSearch.Columns("PropertyValue"), objrdr1("VAL"))
                fobjSearch.gvProfileSearch.SetRowCellValue(i, fobjSearch.gvProfileSearch.Columns("Condition"), objrdr1("CRITERIA"))
                ' This is set on every pass, so the WITHABOVE value of the last row read is the
                ' one that remains.
                fobjSearch.rdoCondition.SelectedIndex = objrdr1("WITHABOVE")
                i = i + 1
            End While
            objrdr1.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Closes whichever reader is still open, which covers an exception thrown between
            ' opening a reader and its explicit Close.
            If objrdr2 IsNot Nothing AndAlso Not objrdr2.IsClosed Then objrdr2.Close()
            If objrdr1 IsNot Nothing AndAlso Not objrdr1.IsClosed Then objrdr1.Close()
        End Try
    End Sub

    Private Sub mnuAuditquery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAuditquery.ItemClick
        Try
            Dim frmAudit As frmAuditevents
            ' Opens the audit events form modally with the arguments 1 and an empty string.
            frmAudit = New frmAuditevents(1, "")
            frmAudit.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnSaveSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSaveSearch.ItemClick
        Try
            Dim frmSave As New frmSaveSearch
            frmSave.ShowDialog()
            ' The save dialog is disposed as soon as it closes, and DoEvents then lets pending
            ' window messages run before the handler returns.
            frmSave.Dispose()
            Application.DoEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles the Delete key on the saved-search tree, comparing the key by its name "Delete".
    ''' Nodes whose Tag is greater than 0 are treated as saved searches and are deleted after a Yes
    ''' answer. Any other node shows message A70 instead.
    ''' </summary>
    Private Sub trvSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvSearch.KeyDown
        Try
            If e.KeyCode.ToString = "Delete" Then
                If trvSearch.FocusedNode.Tag > 0 Then
                    If XtraMessageBox.Show(Message("A14") + " saved search?", strDVTitle.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' Here SSNO is compared with a quoted string literal, whereas
                        ' SetProfileSearch uses an unquoted number.
                        objDB.cmdExecuteNonQuery("Delete from SAVESEARCH Where SSNO ='" & trvSearch.FocusedNode.Tag & "'", Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("Delete from SSPROFILE where SSNO='" & trvSearch.FocusedNode.Tag & "'", Nothing, Nothing)
                        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
                        node = trvSearch.FocusedNode
                        ' The node is removed only after both delete statements return without
                        ' throwing, so a failed delete leaves the node in the tree.
                        trvSearch.Nodes.Remove(node)
                        trvSearch.Refresh()
                    End If
                Else
                    XtraMessageBox.Show(Message("A70"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#Region "MenuClickEvents"

    Private Sub mnuCheckout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCheckout.ItemClick
        Try
            ' The tab page and cursor are refreshed only when CheckOut(False) reports success; a
            ' False result leaves the view as it is.
            If clsFile.CheckOut(False) Then
                Me.FillTabPage()
                DefaultCursorProf()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub mnuCheckin_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCheckin.ItemClick
        Try
            Dim blnDrag As Boolean = False
            Dim blnMsg As Boolean = True
            ' CheckIn receives False for the drag flag and True for the message flag, and the view
            ' is reloaded only on success.
            If clsFile.CheckIn(blnDrag, blnMsg, Nothing) Then
                FillTabPage()
                DefaultCursorProf()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub mnuUndoCheckout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuUndoCheckout.ItemClick
        Try

            ' As with check-out, FillTabPage and DefaultCursorProf run only when UndoCheckOut
            ' returns True.
            If clsFile.UndoCheckOut Then
                FillTabPage()
                DefaultCursorProf()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the folder dialog, stored in the form field folDlg, and opens frmExport only when the
    ''' user presses OK. Both forms are disposed and their fields cleared afterwards.
    ''' </summary>
    Private Sub mnuFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFolder.ItemClick, popSendtoFolder.ItemClick
        Try
            folDlg = New System.Windows.Forms.FolderBrowserDialog
            If folDlg.ShowDialog = DialogResult.OK Then
                objExport = New frmExport

                objExport.ShowDialog()
                objExport.Dispose()
                objExport = Nothing
            End If
            folDlg.Dispose()
            folDlg = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' This runs even after an error: when the action came from the tree rather than the
            ' grid, focus returns to preNode.
            If blnClickOnGrid = False Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub

    Private Sub mnuBurnToCDDVD_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuBurnToCDDVD.ItemClick
        Try
            ' blnClickOnGrid decides which context-menu burn handler does the work, so both menus
            ' share one path.
            If blnClickOnGrid = True Then
                popBurnCDGrid_ItemClick(sender, e)
            Else
                popBurnCDTree_ItemClick(sender, e)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub trvSearch_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvSearch.FocusedNodeChanged
        Try
            ' The delete commands are enabled only when the focused node has a Tag of at least 0
            ' and blnSearchThread is True. Because And does not short-circuit, all three tests are
            ' evaluated even when Tag is Nothing.
            If Not trvSearch.FocusedNode.Tag Is Nothing And trvSearch.FocusedNode.Tag >= 0 And blnSearchThread = True Then
                mnuDelete.Enabled = True
                Me.tbtnDelete.Enabled = True
            Else
                mnuDelete.Enabled = False
                Me.tbtnDelete.Enabled = False
            End If
            MenuOnKeyUp(Nothing, "S")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub mnuRefresh_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuRefresh.ItemClick, popRefreshTree.ItemClick, popRefreshGridBlank.ItemClick
        Try
            ' Refresh does nothing on the Search tab.
            If Me.tcMain.SelectedTabPage.Tag = "<Search>" Then Exit Sub

            ' Under the DV root, refresh reloads the tree branch and calls EditHashTable with only
            ' the file name of the node's Path. Under the LC root, it passes the full Path
            ' instead.
            If trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                RefreshTree(trvExplorer.FocusedNode)

                EditHashTable(IO.Path.GetFileName(trvExplorer.FocusedNode("Path")), True)

                ' In thumbnail mode, the current page number is saved in TxtCurrpage and
                ' blnThRefresh is set so that FillTabPage runs with both values.
                If blnthumbnail = True Then
                    blnThRefresh = True
                    ' Reaches the page box through the nested controls pnlThControl, PnlTop,
                    ' PnlRight and txtPage. A missing or renamed control makes this lookup throw.
                    TxtCurrpage = CType(objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls("PnlTop").Controls("PnlRight").Controls("txtPage"), DevExpress.XtraEditors.TextEdit).Text
                End If
            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                RefreshLocalComputer(trvExplorer.FocusedNode)
                EditHashTable(trvExplorer.FocusedNode("Path"), True)
            End If

            Me.FillTabPage()
            ' Both values are reset here and again in Finally, so they are cleared whether
            ' FillTabPage succeeds or throws.
            blnThRefresh = False
            TxtCurrpage = ""

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            blnThRefresh = False
            TxtCurrpage = ""
            ' The tree focus always returns to preNode after a refresh attempt, even if it failed.
            trvExplorer.SetFocusedNode(preNode)
        End Try
    End Sub

    Private Sub mnuPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuPrint.ItemClick
        Try
            'in case of thumbnail grid take 2'
            If Me.tcMain.SelectedTabPage.Tag.startswith("<") And Me.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                Dim gdTh As DevExpress.XtraGrid.GridControl = Me.tcMain.SelectedTabPage.Controls.Item(2)
                Grid_Print(gdTh, False, "", "")
            Else
                Dim gdTh1 As DevExpress.XtraGrid.GridControl = Me.tcMain.SelectedTabPage.Controls.Item(0)
                Grid_Print(gdTh1, False, "", "")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub mnuExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExit.ItemClick
        Try
            ' blnExit must be True before Application.Exit raises Closing, so that Closing takes
            ' its cleanup path instead of cancelling.
            blnExit = True
            UpdateUserSetting()
            dvNotify.Visible = False
            dvNotify.Dispose()
            If objDB IsNot Nothing Then
                objDB.Dispose()
            End If
            Application.Exit()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' While blnExit is False, closing the window only hides the form and cancels the close, so the
    ''' application keeps running. With blnExit True, Closing saves user settings, hides and
    ''' disposes the notify icon, restores the default printer, ends the cdi driver and disposes
    ''' objDB before exiting.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If blnExit = False Then
                Me.Visible = False
                e.Cancel = True
            Else
                Me.Visible = False
                UpdateUserSetting()
                dvNotify.Visible = False
                dvNotify.Dispose()
                ' The default printer is restored before DriverEnd, while cdi is still active.
                cdi.RestoreDefaultPrinter()
                cdi.DriverEnd()
                cdi = Nothing
                If objDB IsNot Nothing Then
                    objDB.Dispose()
                End If
                Application.Exit()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Creates a link entry for the focused grid row, and only for IDs that begin with "FL". The
    ''' row's name, thumbnail, notes and page count are copied, and the target comes from the
    ''' Openvault dialog. The Container row is built by FillContainer and then imported as a copy.
    ''' </summary>
    Private Sub popCreateLinkGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCreateLink.ItemClick, popCreateLinkGrid.ItemClick
        Try
            Dim LinkId, ContainerFNm, FileNm, NamePath, Checkoutby As String
            Dim pcount As Integer
            Dim Thumbnail() As Byte
            Dim Note As String

            FileNm = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("ID")))
            ' An ID shorter than two characters makes Substring throw, and the outer catch logs
            ' it.
            If FileNm.Substring(0, 2) <> "FL" Then Exit Sub

            ContainerFNm = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Name")))
            ' Columns that hold DBNull leave Thumbnail and Note as Nothing and pcount as 0, and
            ' FillContainer stores all three as DBNull.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")) IsNot System.DBNull.Value Then Thumbnail = CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")), Byte())
            If Not gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Notes")) Is DBNull.Value Then Note = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Notes")))
            If Not gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PageCount")) Is DBNull.Value Then pcount = CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PageCount")), Integer)


            frmOpVault = New Openvault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False)
            Try
            If frmOpVault.ShowDialog = Windows.Forms.DialogResult.OK Then

                LinkId = frmOpVault.LastID
                NamePath = frmOpVault.arrNamePath.Item(0).ToString

                ' The focused row's ID is the same value as FileNm, so this reads the checkoutby
                ' of the source file.
                Checkoutby = objDB.cmdExecuteScalar("select checkoutby from container where fileid='" & Replace(CStr(gvActiveView.GetFocusedRowCellValue("ID")), "'", "''") & "'", False)

                ' The argument order matters: LinkId fills FillContainer's Folderid parameter and
                ' FileNm fills its LinkID parameter. As a result, FILEID and LinkTo hold the
                ' source id, while FolderID holds the chosen vault id.
                FillContainer(ContainerFNm, LinkId, FileNm, NamePath, Thumbnail, Note, Checkoutby, pcount)

                ' These shared flags are set just before clsFile.Import, which runs with them in
                ' place.
                blnDragOrCopy = False
                strCutorCopy = "Copy"
                clsFile.Import()

                If IsCheckoutByMe(FileNm) Then
                    ' When the source file is checked out by the current user, the newest link row
                    ' (the largest FileID whose linkTo equals FileNm) is marked as checked out to
                    ' the same user.
                    objDB.cmdExecuteNonQuery("Update container set checkoutflg ='1',checkoutby = '" & Replace(Checkoutby, "'", "''") & "' where fileid = (select max(FileID) from container where linkTo ='" & Replace(FileNm, "'", "''") & "')", Nothing, Nothing)
                End If
                EditHashTable(LinkId, True)

            End If

            Finally
                ' This inner Finally disposes the vault dialog whether the user pressed OK or
                ' cancelled, or an error was thrown.
                frmOpVault.Dispose()
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Replaces dsFile with a fresh schema dataset and adds a single in-memory Container row that
    ''' describes the link. For example, fname "Report.pdf" gives the FILENAME "Link to
    ''' Report.pdf.lnk" and the fileDesc "Link to Report.pdf". That row has a size of 1 and a
    ''' ParentFolderPath of "\File".
    ''' </summary>
    Private Sub FillContainer(ByVal fname As String, ByVal Folderid As String, ByVal LinkID As String, ByVal NamePath As String, ByVal Thumbnail() As Byte, ByVal Notes As String, ByVal Checkoutby As String, Optional ByVal pcount As Integer = 0)
        Try
            Dim row As DataRow

            dsFile = Schema_dataset()

            row = dsFile.Tables("Container").NewRow
            row(dsFile.Tables("Container").Columns("FILEID")) = LinkID
            row(dsFile.Tables("Container").Columns("FILENAME")) = "Link to " + fname + ".lnk"
            row(dsFile.Tables("Container").Columns("fileSize")) = 1
            row(dsFile.Tables("Container").Columns("fileDesc")) = "Link to " + fname
            row(dsFile.Tables("Container").Columns("FolderID")) = Folderid
            row(dsFile.Tables("Container").Columns("ParentFolderPath")) = "\File"
            row(dsFile.Tables("Container").Columns("SFilepath")) = NamePath

            ' DestinationFilePath takes the same vault id as FolderID.
            row(dsFile.Tables("Container").Columns("DestinationFilePath")) = Folderid
            If Thumbnail Is Nothing Then
                row(dsFile.Tables("Container").Columns("Thumbnail")) = DBNull.Value
            Else
                row(dsFile.Tables("Container").Columns("Thumbnail")) = Thumbnail
            End If
            ' A page count of 0 means unknown and is stored as DBNull rather than 0.
            If pcount = 0 Then
                row(dsFile.Tables("Container").Columns("PageCount")) = DBNull.Value
            Else
                row(dsFile.Tables("Container").Columns("PageCount")) = pcount
            End If
            If Notes Is Nothing Then
                row(dsFile.Tables("Container").Columns("Notes")) = DBNull.Value
            Else
                row(dsFile.Tables("Container").Columns("Notes")) = Notes
            End If
            row(dsFile.Tables("Container").Columns("LinkTo")) = LinkID
            dsFile.Tables("Container").Rows.Add(row)

            ' The value "-1" skips the checkout update; any other value updates the database row
            ' whose fileid matches LinkID.
            If Checkoutby <> "-1" Then
                objDB.cmdExecuteScalar("update container set checkoutflg='1',checkoutby='" & Replace(Checkoutby, "'", "''") & "' where fileid ='" & Replace(LinkID, "'", "''") & "'", False)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


#Region "Skins"
    ''' <summary>
    ''' Every skin menu item shares this handler, and the item's Tag carries the skin name. That
    ''' name is applied to DefaultLookAndFeel_Skins and then passed to editXml under the key "Skin".
    ''' </summary>
    Private Sub chkCaramel_ItemClick(sender As Object, e As ItemClickEventArgs) Handles chkCaramel.ItemClick, _
        chkAsphalt.ItemClick, chkLiquidSky.ItemClick, chkCoffee.ItemClick, chkStardust.ItemClick, chkGlassOceans.ItemClick, chkMoneyTwins.ItemClick, chkiMaginary.ItemClick, chkLilian.ItemClick, chkLondonLiqSky.ItemClick

        Try
            SkinSettings(e.Item.Tag, Me.DefaultLookAndFeel_Skins)
            editXml("Skin", CType(e.Item.Tag, String), False)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
#End Region

End Class
End Namespace
