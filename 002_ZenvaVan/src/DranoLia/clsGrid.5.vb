' Fills the explorer grid with one row per document-vault folder and handles mouse input on that
' grid. Folder rows come from the SELECTDRFL stored procedure, and each row gets its folder image
' and its flag image and name from a separate flag query. MouseDown records the pointer position
' in HitPoint and sets hitInfo, blnDragOrSelect and blnMouseDown. MouseMove uses that state to
' either start a drag of the pressed row or toggle selection of the rows the pointer crosses.
' DoubleClick reads HitPoint and the focused row, then opens or checks out a file or moves to a
' folder, depending on the tab, the tree root's tag and the node's tag. Errors are logged with
' WriteLog and shown only when Show_Error is set.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports System.Xml

Namespace DranoLia
Partial Public Class clsGrid
#Region "Declarations"

#End Region

#Region "Properties"
#End Region

#Region "FillDocsvault"
	''' <summary>
	''' Builds the grid table from GridTable() and binds it, publishing both the view and the table
	''' to objMain. Tag "b" marks each row as one that the double-click handler, on the search tab,
	''' resolves through its Path to a tree folder.
	''' </summary>
	Private Sub FillDocsvault()

		Try

			' Parameter names and values are matched by position: INTID gets 4, FLID gets 0 and
			' UID gets the current user id.
			Dim list1 As New ArrayList()
			list1.Add("INTID")
			list1.Add("FLID")
			list1.Add("UID")

			Dim list2 As New ArrayList()
			list2.Add(4)
			list2.Add(0)
			list2.Add(strUserId)
			Dim ds As New DataSet
			ds = objDB.storeProcedureDataset("SELECTDRFL", list1, list2, Nothing)

			Dim dt As DataTable = GridTable()
			Dim i As Integer
			Dim row As DataRow

			' An empty result still binds an empty table and configures the columns below.
			For i = 0 To ds.Tables(0).Rows.Count - 1
				row = dt.NewRow
				row("Name") = ds.Tables(0).Rows(i).Item("DFNAME")
				row("Path") = ds.Tables(0).Rows(i).Item("Folderid")
				row("Icon") = ds.Tables(0).Rows(i).Item("Iconid")

				row("Description") = ds.Tables(0).Rows(i).Item("DFDESC")

				row("Created Date") = ds.Tables(0).Rows(i).Item("CRDATE")
				row("Modified Date") = ds.Tables(0).Rows(i).Item("MDDATE")
				row("Accessed Date") = ds.Tables(0).Rows(i).Item("ACDATE")
				row("Tag") = "b"
				row("ID") = ds.Tables(0).Rows(i).Item("DFID")
				row("Check Out") = ""

                ' The Icon value is used as the key into the main image list, so the Picture
                ' column shows the folder's own icon.
                Dim imgFolder As Image = objMain.imglstMain.Images.Item(row("Icon"))
                Dim g As Graphics = Graphics.FromImage(imgFolder)
                g.DrawImage(imgFolder, 0, 0, 32, 32)
                row("Picture") = imgFolder
                ' i2 stays -1 when the folder has no flag assignment. If several flags match, the
                ' last one read supplies both the icon and FLAGNAME.
                Dim i2 As Integer = -1
                Dim drflag As FbDataReader
                ' Quotes in the folder id are doubled before it is placed inside the SQL literal.
                drflag = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign " & _
                       " where flagmaster.flagid = flagassign.flagid and flagassign.FOLDERID = '" & ds.Tables(0).Rows(i).Item("Folderid").ToString.Replace("'", "''") & "'")
                While drflag.Read
                    i2 = drflag.Item(0)
                    row("FLAGNAME") = drflag.Item(1)
                End While
                If i2 <> -1 Then
                    row("FLAGICON") = i2
                Else
                    row("FLAGICON") = -1

                End If
                ' The reader is closed on every pass, before the next folder's query opens another
                ' one.
                drflag.Close()


				dt.Rows.Add(row)
                g.Dispose()
			Next
            objDB.fbCmd.Dispose()

			gdExplorer.DataSource = dt

			gdExplorer.RepositoryItems.Add(iconCombo)
			gvExplorer = gdExplorer.MainView
			objMain.gvActiveView = gvExplorer

			objMain.ActiveTable = dt

			' Icon gets iconCombo as its display editor, is then made read-only, and is moved to
			' the first position.
			gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
			gvExplorer.Columns("Icon").ColumnEdit = iconCombo
			gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
			gvExplorer.Columns("Icon").VisibleIndex = 0
			' A VisibleIndex of -1 hides the Version and Type columns while keeping them in the
			' table.
			gvExplorer.Columns("Version").VisibleIndex = -1
			gvExplorer.Columns("Type").VisibleIndex = -1
            gdExplorer.RepositoryItems.Add(imgFlag)

            ' FLAGICON is drawn by imgFlag in the second position, with no caption and a fixed
            ' width.
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
            gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlag
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
            gvExplorer.Columns("FLAGICON").VisibleIndex = 1
            gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False

		Catch ex As Exception
			' The same pattern is used throughout: log the full exception text, and show it only
			' when Show_Error is True.
			WriteLog(ex.ToString)
			If Show_Error = True Then
				MsgBox(ex.ToString)
			End If
		Finally

		End Try
	End Sub


#End Region
#Region "Double Click Event"
	''' <summary>
	''' Handles a double-click on the grid. Right-clicks are ignored, and nothing happens unless
	''' blnSearchThread is True.
	''' </summary>
	Public Sub gvExplorer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvExplorer.DoubleClick
		Dim ex As TreeListNode
		Dim nFocused As TreeListNode
		Dim strName As String
		Dim path() As String
		Dim i As Integer

		Try
			'try to avoind thread error if treeview expand is happening during searching from search result
			If blnSearchThread = False Then
				Exit Sub
			End If

			If DXMouseEventArgs.GetMouseArgs(CType(e, MouseEventArgs)).Button = Windows.Forms.MouseButtons.Right Then
				Exit Sub
			End If
			'Purpose: Avoid Double click event after renaming file

            objMain.gvActiveView.FocusedRowHandle = objMain.gvActiveView.FocusedRowHandle
            ' Selecting the focused row ensures the SelectedRowsCount check below sees a row
            ' whenever one is focused.
            objMain.gvActiveView.SelectRow(objMain.gvActiveView.FocusedRowHandle)

			If objMain.gvActiveView.SelectedRowsCount > 0 Then
				' On the search tab, rows tagged "b" are folders to navigate to and rows tagged
				' "C" are files to open. Any other tag falls through to the general handling
				' further down.
				If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Tag")) = "b" Then

						blnSearchThread = True
                        strName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))

						' A direct lookup succeeds only if the folder's node has already been
						' loaded into the tree.
						Dim fn As TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("Path", strName)
						If fn Is Nothing Then
							Try
								' The string "\\" is converted to its first character, so the path
								' splits on a single backslash. For example, "C:\Docs\Sub" gives
								' {"C:","Docs","Sub"}, and the loop resolves "C:" and then
								' "C:\Docs", loading each one that has no children yet.
								path = strName.Split("\\")
                                'Loop to Length - 2 because the file name is the last part of the path; the search is for folders.
								For i = 0 To path.Length - 2

									If i = 0 Then
										'Get tree top node  which is mainly for drive letter
										nFocused = objMain.trvExplorer.FindNodeByFieldValue("Path", path(i))
									Else
										'Append \ for i>0 
										nFocused = objMain.trvExplorer.FindNodeByFieldValue("Path", nFocused("Path") & "\" & path(i))
									End If
									'if node is not expanned
									If nFocused.FirstNode Is Nothing Then
										' Loads the node's children so that the next level of the
										' path can be found.
										clsTree.FillFolder(nFocused)
									End If
								Next


								' Retries the lookup after the loop. Any exception during the walk
								' is swallowed, which leaves fn as Nothing.
								fn = objMain.trvExplorer.FindNodeByFieldValue("Path", strName)
							Catch ex1 As Exception

							End Try

						End If

						If Not fn Is Nothing Then


							objMain.trvExplorer.SetFocusedNode(fn)

							' Select related tab page in main panel
							Dim b As Boolean = objMain.selectTabPage(strName)

							' If no open tab matches the path, the last tab is selected instead.
							If b = False Then
								objMain.tcMain.SelectedTabPage = objMain.tcMain.TabPages(objMain.tcMain.TabPages.Count - 1)

							End If

							' The context is switched to Explorer before FillTabPage refreshes the
							' page. The handler returns even when no node was found.
							objMain.setModuleContext("Explorer")

							objMain.FillTabPage()

						End If
						Exit Sub

					ElseIf objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Tag")) = "C" Then

                        ' HitPoint holds the last mouse-down or mouse-move position, so a
                        ' double-click outside a row does nothing here.
                        If objMain.gvActiveView.CalcHitInfo(HitPoint).InRow Then

                            WaitCursor()
                            strName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))

                            Try
                                ' The stored OnDblClickCheckoutFile setting decides between
                                ' checking the file out and opening it. A failed open shows
                                ' message A64.
                                If getXml("OnDblClickCheckoutFile") = True Then
                                    clsFile.CheckOut(False)
                                Else
                                    Dim blnOpen As Boolean = clsFile.FileOpen(False, False)
                                    If blnOpen = False Then

                                        XtraMessageBox.Show(Message("A64"), strDVTitle.ToString, MessageBoxButtons.OK)
                                    End If
                                End If
                            Catch expi As Exception
                                ' Only an InvalidCastException is handled. The
                                ' check-out-on-double-click setting is written as False to the
                                ' settings file, and the file is opened instead. Any other
                                ' exception is logged, and the cursor is still restored.
                                If expi.ToString.StartsWith("System.InvalidCastException") Then
                                    ' doc is reloaded from the settings file in the user's
                                    ' application-data folder before addXml, and saved back to the
                                    ' same path afterwards.
                                    doc = New XmlDocument()
                                    doc.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                                    addXml("ondblclickcheckoutfile", CStr(False), Nothing)
                                    doc.Save(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                                    Dim blnOpen As Boolean = clsFile.FileOpen(False, False)
                                    If blnOpen = False Then

                                        XtraMessageBox.Show(Message("A64"), strDVTitle.ToString, MessageBoxButtons.OK)
                                    End If
                                Else
                                    WriteLog(expi.ToString)
                                    If Show_Error = True Then
                                        MsgBox(expi.ToString)
                                    End If
                                End If
                            End Try
                            ' The cursor is restored after success and after either catch path.
                            DefaultCursorProf()
                            Exit Sub
                        End If

					End If
				End If
			End If

            'Condition to check not to open if double clicked on blank area of grid
            If objMain.gvActiveView.CalcHitInfo(HitPoint).InRow OrElse blnDoubleClickOngrid = True Then


                ' ex is the focused tree node here, not an exception. Its root's tag decides the
                ' handling: "LC" for the local-computer tree and "DV" for the vault tree.
                ex = objMain.trvExplorer.FocusedNode
                Select Case ex.RootNode.Tag
                    Case "LC" 'local computer
                        ' A ".." row keeps strName as "..", so File.Exists fails and the
                        ' folder-level branch handles the move to the parent.
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name")) = ".." Then
                            strName = ".."
                        Else
                            strName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                        End If


                        ' An existing file is opened directly. Otherwise the focused node's own
                        ' tag decides how the folder is opened.
                        If File.Exists(strName) Then
                            clsFile.FileOpen(strName, False, True, "")
                        Else
                            Select Case ex.Tag

                                Case "LC" 'local computer
                                    FolderOpenByPath(ex, strName)
                                Case "DT", "MD"
                                    'since in detail view, row 0 is symbol ..(parent) so once clicked on  .. it goes to parent of curretn folder
                                    If objMain.gvActiveView.FocusedRowHandle = 0 Then
                                        objMain.trvExplorer.SetFocusedNode(ex.ParentNode)
                                        objMain.FillTabPage()
                                    Else
                                        FolderOpenByPath(ex, strName)
                                    End If
                                Case "MC"
                                    'since in thumbnail view, row 0 is symbol ..(parent) so once clicked on  .. it goes to parent of curretn folder
                                    If objMain.gvActiveView.FocusedRowHandle = 0 Then
                                        objMain.trvExplorer.SetFocusedNode(ex.ParentNode)
                                        objMain.FillTabPage()
                                    Else
                                        FolderOpenByPath(ex, strName)
                                    End If

                                ' These node tags navigate by the row's Name value through
                                ' FolderOpenByName rather than by its path.
                                Case "MN", "MWN"
                                    If strName = ".." Then
                                        objMain.trvExplorer.SetFocusedNode(ex.ParentNode)
                                        objMain.FillTabPage()
                                    Else
                                        strName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name"))
                                        FolderOpenByName(ex, strName)
                                    End If
                            End Select
                        End If
                    ' In the vault tree, level-0 nodes always open by path. Deeper nodes handle
                    ' "..", and otherwise use the first two characters of the row ID: for example,
                    ' "FL12" gives "FL", which is opened as a file. Prefixes other than "FD" and
                    ' "FL" do nothing.
                    Case "DV"
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name")) = ".." Then
                            strName = ".."
                        Else
                            strName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                        End If
                        If ex.Level = 0 Then
                            FolderOpenByPath(ex, strName)
                        Else
                            If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name")) = ".." Then
                                objMain.trvExplorer.SetFocusedNode(ex.ParentNode)
                                objMain.FillTabPage()
                            Else
                                Select Case Mid(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString, 1, 2)
                                    Case "FD"
                                        FolderOpenByPath(ex, strName)
                                    Case "FL"
                                        WaitCursor()
                                        Try
                                            ' Uses the same check-out or open choice, with the
                                            ' same fallback on InvalidCastException, as the
                                            ' search-tab branch.
                                            If getXml("OnDblClickCheckoutFile") = True Then
                                                clsFile.CheckOut(False)
                                            Else
                                                Dim blnOpen As Boolean = clsFile.FileOpen(False, False)
                                                If blnOpen = False Then

                                                    XtraMessageBox.Show(Message("A64"), strDVTitle.ToString, MessageBoxButtons.OK)
                                                End If
                                            End If
                                        Catch expi As Exception
                                            If expi.ToString.StartsWith("System.InvalidCastException") Then
                                                doc = New XmlDocument()
                                                doc.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                                                addXml("ondblclickcheckoutfile", CStr(False), Nothing)
                                                doc.Save(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                                                Dim blnOpen As Boolean = clsFile.FileOpen(False, False)
                                                If blnOpen = False Then

                                                    XtraMessageBox.Show(Message("A64"), strDVTitle.ToString, MessageBoxButtons.OK)
                                                End If
                                            Else
                                                WriteLog(expi.ToString)
                                                If Show_Error = True Then
                                                    MsgBox(expi.ToString)
                                                End If
                                            End If
                                        End Try
                                        DefaultCursorProf()
                                End Select
                            End If
                        End If

                End Select
            End If

		Catch ex1 As Exception
			' Catches anything not handled above, including a missing focused node.
			WriteLog(ex1.ToString)
			If Show_Error = True Then
				MsgBox(ex1.ToString)
			End If
		End Try
	End Sub

	''' <summary>
	''' Expands node so that its children are present, then finds the first child whose Folder value
	''' matches strPath under StrComp. That child is focused, the grid is filled, and the folder's
	''' accessed date is stamped. If no child matches, nothing changes.
	''' </summary>
	Public Sub FolderOpenByName(ByVal node As TreeListNode, ByVal strPath As String)
		Try
			node.Expanded = True
			Dim nodelist As TreeListNodes = node.Nodes
			For Each n As TreeListNode In nodelist
				If StrComp(n("Folder").ToString, strPath) = 0 Then
					objMain.trvExplorer.SetFocusedNode(n)
					FillGrid(n)

					' The server time is written in MM-dd-yyyy H:mm:ss format. FOLDERID is the
					' last path segment of Folder, so "A\B\C" gives "C".
					objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "' where FOLDERID ='" & Path.GetFileName(n("Folder").ToString).Replace("'", "''") & "'", Nothing, Nothing)

					Exit For
				End If
			Next
		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error = True Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub
#End Region
#Region "GridControl MouseDown Event"
	''' <summary>
	''' A left press on a data row turns on drag mode, while a press elsewhere clears hitInfo and
	''' leaves MouseMove in selection mode. blnMouseDown and HitPoint are set for every button.
	''' </summary>
	Private Sub gdExplorer_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdExplorer.MouseDown
		Try
			If e.Button = Windows.Forms.MouseButtons.Left Then
				hitInfo = gvExplorer.CalcHitInfo(New Point(e.X, e.Y))
				If hitInfo.RowHandle < 0 Then
					hitInfo = Nothing
					blnDragOrSelect = False
				Else
					blnDragOrSelect = True
				End If
			End If

			blnMouseDown = True
			HitPoint.X = e.X
			HitPoint.Y = e.Y
		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error = True Then
				MsgBox(ex.ToString)
			End If

        End Try
    End Sub

#End Region
#Region "GridControl MouseMove Event"
    Private Sub gdExplorer_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdExplorer.MouseMove
		' v is kept between calls and remembers the last row toggled, so moving within one row
		' toggles it only once.
		Static v As Integer
		Dim r As Rectangle

		Dim info As GridHitInfo
		Try

            If e.Button = Windows.Forms.MouseButtons.Left Then

                If blnDragOrSelect = True Then
                    If hitInfo Is Nothing Then Exit Sub
                    ' The rectangle has the system drag size and is centred on the press point.
                    ' For example, with a 4x4 drag size and a press at (100,50), it spans (98,48)
                    ' to (102,52), and leaving it starts the drag.
                    r = New Rectangle(New Point(hitInfo.HitPoint.X - SystemInformation.DragSize.Width / 2, hitInfo.HitPoint.Y - SystemInformation.DragSize.Height / 2), SystemInformation.DragSize)

                    If Not r.Contains(New Point(e.X, e.Y)) Then
                        If hitInfo.InRow Then
                            ' The drag data is an array holding the pressed row handle and this
                            ' grid control.
                            gdExplorer.DoDragDrop(New Object() {hitInfo.RowHandle, gdExplorer}, DragDropEffects.All)
                        End If
                        Exit Sub

                    End If

                ElseIf blnMouseDown = True Then
                    ' In selection mode, each new row cell under the pointer flips between
                    ' selected and unselected.
                    info = New GridHitInfo
                    info = gvExplorer.CalcHitInfo(New Point(e.X, e.Y))
                    If info.HitTest.ToString = "RowCell" Then
                        If v = info.RowHandle Then Exit Sub
                        If gvExplorer.IsRowSelected(info.RowHandle) = False Then
                            gvExplorer.SelectRow(info.RowHandle)
                            v = info.RowHandle

                        Else
                            gvExplorer.UnselectRow(info.RowHandle)
                            v = info.RowHandle
                        End If
                    End If
                    ' HitPoint is updated here so that DoubleClick tests the latest pointer
                    ' position.
                    HitPoint.X = e.X
                    HitPoint.Y = e.Y
                End If
            End If
		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error = True Then
				MsgBox(ex.ToString)
			End If
		End Try

	End Sub


#End Region

End Class
End Namespace
