' Fills the grid's Thumbnail column and manages toolbar, panel and menu state for the main form.
' Thumbnails are filled in three ways. Rows tagged "c" get an image built from the file on disk,
' or the icon for the file's extension when none can be built. Search results get stored
' thumbnails from the container table, fetched ten rows at a time. Folders under a "DV" root get
' thumbnails returned by the FILLFOLDERFILES stored procedure, matched by FILEID. Every handler
' catches its exceptions, writes them to the log, and shows them in a message box only when
' show_error is True.
Imports System.IO

Imports System.Windows.Forms.Control

Imports System.Runtime.InteropServices

Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.Threading

Imports Microsoft.Win32

Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Imports DevExpress.Utils
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Imports DevExpress.XtraBars


Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports GdPicture


Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns

Imports TaskScheduler

Imports GalbeRio


Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Variable Declarations"

#End Region

#Region "FORM EVENTs"
	''' <summary>
	''' Runs only when the focused explorer node's Notes value is 0. Rows tagged "b" get the first
	''' image of the main image list. Rows tagged "c" get a thumbnail built from their Path. Rows
	''' with any other tag are left as they are.
	''' </summary>
	Private Sub GetThumbnailWF()
		Try

			If trvExplorer.FocusedNode("Notes") = 0 Then

                Dim strPath As String
                Dim strFileName As String
                Dim ImgP As Image


                ' Row handles run from 1 to RowCount - 1, so the row at handle 0 is not processed
                ' here.
                For cnt As Integer = 1 To Me.gvActiveView.RowCount - 1
                    strPath = Me.gvActiveView.GetRowCellValue(cnt, "Path")


                    If Me.gvActiveView.GetRowCellValue(cnt, "Tag") = "b" Then
                        gvActiveView.SetRowCellValue(cnt, "Thumbnail", MainModule.objMain.imglstMain.Images(0))
                    ElseIf Me.gvActiveView.GetRowCellValue(cnt, "Tag") = "c" Then
                        Dim imagebyte As Byte() = CreateThumbnailNew(strPath, MainModule.WT, MainModule.HT, 0, 1)

                        ' When CreateThumbnailNew returns Nothing, the row falls back to the shell
                        ' icon for the file's extension.
                        If imagebyte IsNot Nothing Then
                            gvActiveView.SetRowCellValue(cnt, "Thumbnail", ShowThumbnails(imagebyte))
                        Else

                            'Get file extension of the document
                            strFileName = System.IO.Path.GetExtension(strPath)
                            'get associated icon from document's extension
                            ImgP = getLargeIcon(strFileName)
                            gvActiveView.SetRowCellValue(cnt, "Thumbnail", ImgP)
                        End If
                    End If
                    ' DoEvents after each row lets the grid repaint while thumbnails are built one
                    ' at a time; other event handlers can also run in the middle of the loop.
                    Application.DoEvents()
                Next
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Runs only when the selected tab page's Tag is "&lt;Search&gt;". It walks the grid in windows
	''' of ten rows and collects the IDs of file rows whose Thumbnail cell currently holds a Bitmap.
	''' It sends one IN query per window to the container table and copies each returned thumbnail
	''' into the DataTable behind the grid. OptimizeMemory is called afterwards, even when the tab
	''' is not the search tab.
	''' </summary>
	Private Sub getThumbnail_Search()
		Try
			Application.DoEvents()

            If Me.tcmain.SelectedTabPage.Tag = "<Search>" Then

                Dim strSql As String
                Dim strSqlIN As String
                Dim ds2 As DataSet
                Dim i As Integer

                ' Example with 23 rows: cnt takes 0, 10 and 20, and the inner loop covers 0–9,
                ' 10–19 and 20–29; the bound check below drops handles 23–29.
                For cnt As Integer = 0 To Me.gvActiveView.RowCount - 1 Step 10

                    strSql = "select Fileid,Thumbnail from container where fileid in "
                    strSqlIN = ""

                    For c As Integer = cnt To (cnt + 9)
                        If c <= Me.gvActiveView.RowCount - 1 Then

                            ' The first qualifying ID starts the list without a comma, and later
                            ' ones append ", 'id'". A qualifying row has an ID starting with "FL"
                            ' in any case. Single quotes inside an ID are doubled so the SQL
                            ' literal stays intact. Example: FL1 and FL2 give ('FL1', 'FL2').
                            If strSqlIN = "" Then
                                If (gvActiveView.GetRowCellValue(c, "ID")).ToString.ToUpper.StartsWith("FL") And TypeOf gvActiveView.GetRowCellValue(c, "Thumbnail") Is Bitmap Then
                                    strSqlIN = "'" & CStr(gvActiveView.GetRowCellValue(c, "ID")).Replace("'", "''") & "'"
                                End If
                            Else
                                If (gvActiveView.GetRowCellValue(c, "ID")).ToString.ToUpper.StartsWith("FL") And TypeOf gvActiveView.GetRowCellValue(c, "Thumbnail") Is Bitmap Then
                                    strSqlIN = strSqlIN & ", " & "'" & CStr(gvActiveView.GetRowCellValue(c, "ID")).Replace("'", "''") & "'"
                                End If
                            End If

                        End If
                    Next

                    ' A window with no qualifying row sends no query.
                    If strSqlIN <> "" Then
                        strSql = strSql & " (" & strSqlIN & ") "

                        ds2 = objDB.cmdDataset(strSql)

                        i = 0
                        For row As Integer = 0 To ds2.Tables(0).Rows.Count - 1
                            Dim lq As DataRow = ds2.Tables(0).Rows(i)

                            Dim dt As DataTable = CType(Me.gvActiveView.DataSource, DataView).Table

                            ' Every grid row whose ID equals the returned fileid is updated. A
                            ' DBNull thumbnail leaves the existing grid image in place.
                            Dim results = From c In dt.AsEnumerable
                                          Select c
                                          Where lq.Item("fileid") = c.Item("ID")

                            For Each r1 As DataRow In results
                                If lq.Item("Thumbnail") IsNot System.DBNull.Value Then
                                    r1.Item("Thumbnail") = lq.Item("Thumbnail")
                                End If
                            Next
                            ' AcceptChanges marks the thumbnail assignments as unchanged, so they
                            ' do not show up as pending edits on the table.
                            dt.AcceptChanges()
                            i += 1
                        Next
                    End If

                    Application.DoEvents()
                Next
            End If
			OptimizeMemory()
		Catch ex As Exception
			WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
		End Try
	End Sub

    ''' <summary>
    ''' Takes one of two routes, chosen by the tag of the focused node's root. Under a root whose
    ''' tag starts with "DV", it loads the folder's file list from FILLFOLDERFILES and sets each
    ''' file row's thumbnail from that result. For any other root, unless the focused node's own tag
    ''' is "WF", it builds thumbnails from disk the same way GetThumbnailWF does, except that "b"
    ''' rows use the card-view image list.
    ''' </summary>
    Private Sub GetThumbnail()
        Dim dr As DataTable = New DataTable
		Try

            Application.DoEvents()

            ' Substring(0, 2) needs a root tag of at least two characters. A shorter tag throws,
            ' and the exception is logged in the Catch.
            If trvExplorer.FocusedNode.RootNode.Tag.Substring(0, 2) = "DV" Then
                ' A focused node whose Path is exactly "DV" gets no thumbnails.
                If trvExplorer.FocusedNode("Path") = "DV" Then
					Exit Sub
				End If
                ' When IsFileFolderExist is False for the last path segment, control leaves this
                ' branch and no thumbnails are set.
                If IsFileFolderExist(System.IO.Path.GetFileName(trvExplorer.FocusedNode("Path"))) Then
                    ' The parameter names and values are paired by position: INTID=4, FID=folder
                    ' id, UID=current user, VIEW=blnthumbnail.
                    arrParam = New ArrayList
                    arrParam.Add("INTID")
                    arrParam.Add("FID")
                    arrParam.Add("UID")
                    arrParam.Add("VIEW")
                    arrValue = New ArrayList
                    arrValue.Add(4)
                    Dim strFolder As String
                    ' For a node whose tag starts with "DR", the folder id comes from its Path
                    ' column; otherwise the node's Tag is passed as the folder id.
                    If trvExplorer.FocusedNode.Tag.ToString.StartsWith("DR") Then
                        strFolder = trvExplorer.FocusedNode("Path")
                    Else
                        strFolder = trvExplorer.FocusedNode.Tag
                    End If
                    arrValue.Add(strFolder)
                    arrValue.Add(strUserId)
                    arrValue.Add(blnthumbnail)

                    dr = objDB.storeProcedureDataTable("FILLFOLDERFILES", arrParam, arrValue, Nothing)

                    Dim thumbRow As DataRow
                    Dim strExt As String
                    For row As Integer = 0 To Me.gvActiveView.RowCount - 1
                        Dim strID As String = Me.gvActiveView.GetRowCellValue(row, "ID")
                        strExt = System.IO.Path.GetExtension(Me.gvActiveView.GetRowCellValue(row, "Name"))
                        ' Folder rows (ID starting with "fd") keep their current image. Only file
                        ' rows ("fl") and the row with ID "1" are changed.
                        If strID.ToLower.StartsWith("fd") Then
                        ElseIf strID.ToLower.StartsWith("fl") Then
                            ' First throws when the procedure result has no row for this FILEID.
                            ' That exception ends the whole loop in the Catch, so later rows keep
                            ' their previous images.
                            thumbRow = (From p In dr Where p.Item("FILEID") = strID Select p).First
                            Dim o As Object = thumbRow.Item("Thumbnail")
                            ' A missing or DBNull stored thumbnail is replaced by the shell icon
                            ' for the row's Name extension.
                            If o Is Nothing OrElse o Is System.DBNull.Value Then
                                Dim imgIcon As Image = getLargeIcon(strExt)
                                Me.gvActiveView.SetRowCellValue(row, "Thumbnail", imgIcon)
                            Else
                                Me.gvActiveView.SetRowCellValue(row, "Thumbnail", thumbRow.Item("Thumbnail"))
                            End If
                        ElseIf strID = "1" Then
                            Me.gvActiveView.SetRowCellValue(row, "Thumbnail", imglstMain.Images(7))
                        End If
                        Application.DoEvents()
                    Next
                    ' Leaving here skips the disk-based branch below, which applies only to non-DV
                    ' roots.
                    Exit Sub
                End If
            ElseIf Not (trvExplorer.FocusedNode.Tag = "WF") Then

                Dim strPath As String
                Dim strFileName As String
                Dim ImgP As Image


                For cnt As Integer = 1 To Me.gvActiveView.RowCount - 1
                    strPath = Me.gvActiveView.GetRowCellValue(cnt, "Path")


                    If Me.gvActiveView.GetRowCellValue(cnt, "Tag") = "b" Then
                        gvActiveView.SetRowCellValue(cnt, "Thumbnail", MainModule.objMain.imglstcardview.Images(1))
                    ElseIf Me.gvActiveView.GetRowCellValue(cnt, "Tag") = "c" Then
                        Dim imagebyte As Byte() = CreateThumbnailNew(strPath, MainModule.WT, MainModule.HT, 0, 1)

                        If imagebyte IsNot Nothing Then
                            gvActiveView.SetRowCellValue(cnt, "Thumbnail", ShowThumbnails(imagebyte))
                        Else
                            'Get file extension of the document
                            strFileName = System.IO.Path.GetExtension(strPath)
                            'get associated icon from document's extension
                            ImgP = getLargeIcon(strFileName)
                            gvActiveView.SetRowCellValue(cnt, "Thumbnail", ImgP)
                        End If
                    End If
                Next

			End If


		Catch ex As Exception
			WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
		End Try
    End Sub

    ''' <summary>
    ''' Switches the grid to a compact detail list. Thumbnails are hidden, rows are 20 pixels high
    ''' with no horizontal lines, the Icon column comes first, and there is no row separator. The
    ''' grid control on the selected tab is then refreshed and focus returns to the view. DirectCast
    ''' throws if the active view is not a GridView, and that exception is logged.
    ''' </summary>
    Private Sub tbtnDetail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDetail.ItemClick
		Try
			Me.gvActiveView.RefreshData()
			gvActiveView.Columns("Thumbnail").Visible = False

			DirectCast(MainModule.objMain.gvActiveView, GridView).RowHeight = 20
			DirectCast(MainModule.objMain.gvActiveView, GridView).OptionsView.ShowHorzLines = False
			DirectCast(MainModule.objMain.gvActiveView, GridView).Columns("Icon").VisibleIndex = 0
			DirectCast(MainModule.objMain.gvActiveView, GridView).RowSeparatorHeight = -1
			DirectCast(MainModule.objMain.gvActiveView, GridView).ScrollStyle = ScrollStyleFlags.None
			DirectCast(Me.tcmain.SelectedTabPage.Controls(0), GridControl).Refresh()

			Me.gvActiveView.Focus()


		Catch ex As Exception
			WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
		End Try
	End Sub

#End Region

    ''' <summary>
    ''' Sets blnVisible to True when the selected tab contains a SimpleButton captioned "Current
    ''' Tasks". All six task buttons are enabled first and then narrowed down. With that button
    ''' present, only File Task stays enabled, captioned "Unfile Task". Without it, the button reads
    ''' "File Task", and a focused task node whose first column has "In" at positions 5–6 disables
    ''' New, Delete, Priority and File. An empty grid then also disables Edit, Delete, Priority,
    ''' Mark Done and File, and New as well for an "In" node.
    ''' </summary>
    Private Sub SetTaskToolbar()
        Try
            Dim blnVisible As Boolean
            For Each cntl As Control In Me.tcmain.SelectedTabPage.Controls
                If TypeOf cntl Is SimpleButton Then
                    If cntl.Text = "Current Tasks" Then
                        blnVisible = True
                    End If
                End If
            Next
            tbtnNewTask.Enabled = True
            tbtnEditTask.Enabled = True
            tbtnDeleteTask.Enabled = True
            tbtnPriority.Enabled = True
            tbtnMarkDone.Enabled = True
            tbtnFileTask.Enabled = True
            If blnVisible = False Then
                ' Substring(5, 2) needs at least seven characters in the node's first value.
                ' Shorter text throws, and the exception is logged, leaving the buttons as they
                ' were set above.
                If (CType(trvTask.FocusedNode.Item(0), System.Object)).ToString.Substring(5, 2) = "In" Then
                    tbtnNewTask.Enabled = False
                    tbtnDeleteTask.Enabled = False
                    tbtnPriority.Enabled = False
                    tbtnFileTask.Enabled = False
                End If
                tbtnFileTask.Glyph = imglstTaskActions.Images(8)
                tbtnFileTask.Caption = "File Task"
            Else
                tbtnFileTask.Glyph = imglstTaskActions.Images(9)
                tbtnFileTask.Enabled = True
                tbtnNewTask.Enabled = False
                tbtnEditTask.Enabled = False
                tbtnDeleteTask.Enabled = False
                tbtnPriority.Enabled = False
                tbtnMarkDone.Enabled = False
                tbtnFileTask.Caption = "Unfile Task"
            End If
            If Me.gvActiveView IsNot Nothing Then
                If Me.gvActiveView.RowCount = 0 Then
                    tbtnEditTask.Enabled = False
                    tbtnDeleteTask.Enabled = False
                    tbtnPriority.Enabled = False
                    tbtnMarkDone.Enabled = False
                    tbtnFileTask.Enabled = False

                    If (CType(trvTask.FocusedNode.Item(0), System.Object)).ToString.Substring(5, 2) = "In" Then
                        tbtnNewTask.Enabled = False
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only an OK answer to confirmation A134 hides the task panel. The menu check is cleared,
    ''' ShowTask is saved as "False" through editXml, and SetRightPanel then lays out the right-hand
    ''' panels again. Cancel changes nothing.
    ''' </summary>
    Private Sub cmdTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTask.Click
        Try
            If XtraMessageBox.Show(Message("A134"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                Me.mnuChkTask.Checked = False
                Me.pnlTask.Visible = False
                editXml("ShowTask", "False", False)
                SetRightPanel()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same for the profile panel, saving the ShowProfile setting.
    ''' </summary>
    Private Sub cmdProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfile.Click
        Try

            If XtraMessageBox.Show(Message("A134"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                Me.mnuChkProfile.Checked = False
                Me.pnlProperty.Visible = False
                editXml("ShowProfile", "False", False)

                SetRightPanel()
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reports a node under a "WF" root and a node under a "DV" root as equal when they are
    ''' compared in that order. Every other pair keeps the result the tree list already computed.
    ''' Exceptions are discarded, so sorting never fails from here.
    ''' </summary>
    Private Sub trvExplorer_CompareNodeValues(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CompareNodeValuesEventArgs) Handles trvExplorer.CompareNodeValues
        Try
            If e.Node1.RootNode.Tag = "WF" And e.Node2.RootNode.Tag = "DV" Then
                e.Result = 0
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Opens the page through the shell's default handler. If Process.Start throws, the user sees
    ''' message A213 instead of a logged error.
    ''' </summary>
    Private Sub mnuMelranexonWeb_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuMelranexonWeb.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.dmsvendor.example")
        Catch ex As Exception
            XtraMessageBox.Show(Message("A213"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub mnuSupportOnline_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSupportOnline.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.dmsvendor.example/support")
        Catch ex As Exception
            XtraMessageBox.Show(Message("A213"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The about field acts as a guard. It is non-null only while the modal dialog is open, and it
    ''' is disposed and cleared afterwards, so the next click creates a new dialog. The Else branch
    ''' activates the dialog that is already open.
    ''' </summary>
    Private Sub mnuAbout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAbout.ItemClick, popAbout.ItemClick
		Try
			If about Is Nothing Then
				about = New frmAbout()
				about.ShowDialog()
				about.Dispose()
				about = Nothing
			Else
				about.Activate()
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the profile panel is read-only, checks the CREATEVERSION right and, if it is granted,
    ''' puts the panel into edit mode. The right is checked on the grid's focused row when
    ''' blnClickOnGrid is True, otherwise on the focused tree node. In edit mode the button becomes
    ''' the Save button and the group caption and tooltip are cleared. A denied right shows message
    ''' A49. When the panel is already editable, the click only focuses the button.
    ''' </summary>
    Private Sub cmdEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProfile.Click
		Try
            If ProfPropRightPanel.AllowEdit = False Then
                If blnClickOnGrid = True Then
                    ' Nothing is done when no row is selected, when the selected row is the ".."
                    ' parent entry, or when its ID is "DR".
                    If gvActiveView.SelectedRowsCount = 0 OrElse gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Name") = ".." OrElse gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID") = "DR" Then
                        Exit Sub
                    End If
                    Dim Fid As String
                    Dim Name, parentPath As String
                    Fid = CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID"))
                    Name = CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Name"))
                    parentPath = CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path"))
                    ' A non-DBNull LinkTo on the focused row replaces Fid with the linked id.
                    If Me.gvActiveView.GetRowCellValue(Me.gvActiveView.FocusedRowHandle, "LinkTo") IsNot System.DBNull.Value Then
                        Fid = Me.gvActiveView.GetRowCellValue(Me.gvActiveView.FocusedRowHandle, "LinkTo")
                    End If

                    ' The rights check reads SEID and OWNERID from the focused row, while the
                    ' values above come from the first selected row.
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) Then

                        objMain.ProfPropRightPanel.AllowEdit = True
                        objMain.ProfPropRightPanel.Focus()
                        ProfPropRightPanel.Show_lkpProfile = True

                        cmdEditProfile.Tag = "Save"
                        cmdEditProfile.Image = My.Resources.SAVE
                        cmdEditProfile.ToolTip = "Save Profile"
                        grpProfile.Text = ""
                        objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, "")
                        Exit Sub
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End If
                ' Tree nodes tagged "DV" or "DR" exit without a rights check.
                If trvExplorer.FocusedNode.Tag = "DV" OrElse trvExplorer.FocusedNode.Tag = "DR" Then Exit Sub

                If FileFolderRight(trvExplorer.FocusedNode("SEID"), trvExplorer.FocusedNode("OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) Then
                    objMain.ProfPropRightPanel.AllowEdit = True
                    objMain.ProfPropRightPanel.Focus()
                    ProfPropRightPanel.Show_lkpProfile = True
                    cmdEditProfile.Tag = "Save"
                    cmdEditProfile.Image = My.Resources.SAVE
                    cmdEditProfile.ToolTip = "Save Profile"
                    grpProfile.Text = ""
                    objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, "")
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                cmdEditProfile.Focus()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' Finally also runs after each Exit Sub above. When the click did not come from the
            ' grid, focus in the explorer tree goes back to preNode.
            If blnClickOnGrid = False Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub


End Class
End Namespace
