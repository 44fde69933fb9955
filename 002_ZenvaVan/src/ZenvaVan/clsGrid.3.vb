' Sets up the explorer grid's columns, sort order and per-folder layout, and keeps the
' thumbnail/details toolbar button in step with the grid. The column-width handler saves widths
' into fixed slots of arrColumnWidth, and setGridColumns reads those same slots back when it lays
' out a folder. A left click on a header flips strAscDesc, sorts the bound DataView with Tag
' always as the first key, and keeps the column part in sortString. setGridColumns reapplies
' sortString, then shows only the columns listed in FOLDERSETTING for the current folder and user.
' Every method logs any error and shows it only when show_error is True, without rethrowing.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports System.IO.Directory
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class clsGrid

    ' hide the grid columns.
    Private Sub hideGridColumns(ByVal DVLC As String)
        ' A VisibleIndex of -1 hides a column. Version and Out By stay visible only when DVLC is
        ' "DV". The last block relabels the toolbar button and menu item to offer whichever view
        ' is not shown.
        Try
            ' The picture editor must be added to the grid's RepositoryItems before it is assigned
            ' to the Thumbnail column, which happens further down.
            Dim repPicture As RepositoryItemPictureEdit = New RepositoryItemPictureEdit

            If DVLC <> "DV" Then
                gvExplorer.Columns("Version").VisibleIndex = -1
                gvExplorer.Columns("Out By").VisibleIndex = -1
            End If

            ' Only user "UR0001" sees Path. Setting its index to Columns.Count places it after
            ' every other visible column.
            If strUserId = "UR0001" Then
                gvExplorer.Columns("Path").VisibleIndex = gvExplorer.Columns.Count
            Else
                gvExplorer.Columns("Path").VisibleIndex = -1
            End If
            gvExplorer.Columns("Tag").VisibleIndex = -1
            gvExplorer.Columns("Size").VisibleIndex = -1
            gvExplorer.Columns("Type").VisibleIndex = -1
            gvExplorer.Columns("Thumbnail").VisibleIndex = -1
            gvExplorer.Columns("Notes").VisibleIndex = -1
            gvExplorer.Columns("LinkTo").VisibleIndex = -1
            gvExplorer.Columns("Extension").VisibleIndex = -1
            gvExplorer.Columns("Check Out").VisibleIndex = -1
            gvExplorer.Columns("ID").VisibleIndex = -1
            gvExplorer.Columns("Display Size").Caption = "Size"
            gvExplorer.Columns("Version").Caption = "Ver"
            gvExplorer.Columns("Out By").Caption = "Out by"
            gvExplorer.Columns("Accessed Date").Caption = "Accessed"
            gvExplorer.Columns("Modified Date").Caption = "Modified"
            gvExplorer.Columns("Created Date").Caption = "Created"
            gvExplorer.Columns("FOLDERHEADERID").VisibleIndex = -1
            gvExplorer.Columns("SectionID").VisibleIndex = -1
            gvExplorer.Columns("OWNERID").VisibleIndex = -1
            gvExplorer.Columns("SEID").VisibleIndex = -1
            gvExplorer.Columns("ProfID").VisibleIndex = -1
            gvExplorer.Columns("Urights").VisibleIndex = -1
            gvExplorer.Columns("SectionName").VisibleIndex = -1
            gvExplorer.Columns("Prev").VisibleIndex = -1
            gvExplorer.Columns("Next").VisibleIndex = -1
            gvExplorer.Columns("PageNo").VisibleIndex = -1

            gdExplorer.RepositoryItems.Add(repPicture)
            gvExplorer.Columns("Thumbnail").ColumnEdit = repPicture
            repPicture.AllowFocused = False
            ' Setting Visible to False hides these columns the same way a VisibleIndex of -1 does.
            gvExplorer.Columns("Owner").Visible = False
            gvExplorer.Columns("VersionNotes").Visible = False
            gvExplorer.Columns("Location").Visible = False
            ' In thumbnail mode, the thumbnail moves to position 2 and can't be edited or focused,
            ' and the whole focused row is highlighted rather than one cell. The button then shows
            ' image 4 and offers "Details". Otherwise it shows image 3 and offers "Thumbnails".
            If gvExplorer.Columns("Thumbnail").Visible = True Then
                gvExplorer.Columns("Thumbnail").VisibleIndex = 2
                gvExplorer.Columns("Thumbnail").OptionsColumn.AllowEdit = False
                gvExplorer.OptionsSelection.EnableAppearanceFocusedRow = True
                gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False
                gvExplorer.Columns("Thumbnail").OptionsColumn.AllowFocus = False
                objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(4)
                objMain.tbtnthumbnails.Caption = "Details"
                objMain.tbtnthumbnails.Hint = "Detail View"
                objMain.mnuThumbnails.Caption = "Details"
            Else
                objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                objMain.tbtnthumbnails.Caption = "Thumbnails"
                objMain.tbtnthumbnails.Hint = "Thumbnail View"
                objMain.mnuThumbnails.Caption = "Thumbnails"
                gvExplorer.OptionsSelection.EnableAppearanceFocusedRow = True
            End If
        Catch ex As Exception
            ' Errors are logged and never rethrown, so the columns set before the failure keep
            ' their new state.
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#Region "SaveColumnsWhileSorting"
    ''' <summary>
    ''' Each tracked field has a fixed slot: 0 Name, 1 Description, 2 Display Size, 3 Version, 4 Out
    ''' By, 5 Modified, 6 Created, 7 Accessed. Other columns are not saved. setGridColumns reads the
    ''' same slots, so the two lists must change together.
    ''' </summary>
    Private Sub gvExplorer_ColumnWidthChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs) Handles gvExplorer.ColumnWidthChanged
        Try
            Dim strColumn As String = e.Column.FieldName
            Select Case strColumn
                Case "Name"
                    arrColumnWidth(0) = e.Column.Width
                Case "Description"
                    arrColumnWidth(1) = e.Column.Width
                Case "Display Size"
                    arrColumnWidth(2) = e.Column.Width
                Case "Created Date"
                    arrColumnWidth(6) = e.Column.Width
                Case "Modified Date"
                    arrColumnWidth(5) = e.Column.Width
                Case "Accessed Date"
                    arrColumnWidth(7) = e.Column.Width
                Case "Version"
                    arrColumnWidth(3) = e.Column.Width
                Case "Out By"
                    arrColumnWidth(4) = e.Column.Width
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Only a left click on a column header of a GridView goes through the custom sort path.
    ''' </summary>
    Private Sub gdExplorer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdExplorer.MouseUp

        Try
            If TypeOf gdExplorer.MainView Is GridView Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then
                        ' Built-in sorting is turned off, so the header click sorts only through
                        ' the DataView below.
                        gvExplorer.OptionsCustomization.AllowSort = False
                        ' The direction flips on every header click, even when a different column
                        ' is clicked. Any value other than "asc" becomes "asc". For example, with
                        ' "asc", a click on Name gives "desc" and the sort "Tag,Name desc".
                        strAscDesc = IIf(strAscDesc = "asc", "desc", "asc")
                        If gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).Column.FieldName = "Display Size" Then
                            ' A click on Display Size sorts by the Size field instead. Tag always
                            ' comes first, so rows are ordered by Tag before the clicked column.
                            ' The cast fails if DataSource is not a DataView, and that error goes
                            ' to the Catch block.
                            CType(gvExplorer.DataSource, DataView).Table.DefaultView.Sort = "Tag,Size" & " " & strAscDesc
                            ' sortString leaves out the Tag prefix, so setGridColumns can check
                            ' its column name and add Tag again.
                            sortString = "Size" & " " & strAscDesc
                        Else
                            CType(gvExplorer.DataSource, DataView).Table.DefaultView.Sort = "Tag," & gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).Column.FieldName & " " & strAscDesc
                            sortString = gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).Column.FieldName & " " & strAscDesc
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Nothing here runs in thumbnail mode (blnthumbnail True), but the Finally block still does.
    ''' </summary>
    Public Sub setGridColumns(Optional ByVal fldrPath As String = "")
        Try
            If Not blnthumbnail Then

                If fldrPath = "" Then
                    ' Set the default column Width for Details View
                    gvExplorer.Columns("Name").Width = (gdExplorer.Width * 22 / 100)
                    gvExplorer.Columns("Location").Width = (gdExplorer.Width * 30 / 100)
                    gvExplorer.Columns("Description").Width = (gdExplorer.Width * 22 / 100)
                    gvExplorer.Columns("Display Size").Width = (gdExplorer.Width * 7 / 100)
                    gvExplorer.Columns("Created Date").Width = (gdExplorer.Width * 10 / 100)
                    gvExplorer.Columns("Modified Date").Width = (gdExplorer.Width * 10 / 100)
                    gvExplorer.Columns("Accessed Date").Width = (gdExplorer.Width * 10 / 100)
                    gvExplorer.Columns("Version").Width = (gdExplorer.Width * 5 / 100)
                    gvExplorer.Columns("Out By").Width = (gdExplorer.Width * 7 / 100)
                    gvExplorer.Columns("PageCount").Width = (gdExplorer.Width * 7 / 100)
                Else
                    ' This loads the column choices for this folder and user, ordered by ORDERID.
                    ' Single quotes are doubled so they stay inside the SQL string literals.
                    dsColumnChooser = objDB.cmdDataset("SELECT FOLDERID, PROPERTYID, ORDERID, USERID FROM FOLDERSETTING" & _
                                                       " WHERE FOLDERID='" & Replace(fldrPath, "'", "''") & "' AND USERID='" & Replace(strUserId, "'", "''") & "' order by orderid")
                    ' The saved widths from arrColumnWidth are applied before the result is
                    ' checked, so they hold even when the folder has no settings rows.
                    gvExplorer.Columns("Name").Width = CType(arrColumnWidth(0), Integer) ' default columns width if not found from DB
                    gvExplorer.Columns("Name").VisibleIndex = 2 ' default columns Index if not found from DB
                    gvExplorer.Columns("Description").Width = CType(arrColumnWidth(1), Integer)
                    gvExplorer.Columns("Display Size").Width = CType(arrColumnWidth(2), Integer)
                    gvExplorer.Columns("Created Date").Width = CType(arrColumnWidth(6), Integer)
                    gvExplorer.Columns("Modified Date").Width = CType(arrColumnWidth(5), Integer)
                    gvExplorer.Columns("Accessed Date").Width = CType(arrColumnWidth(7), Integer)
                    gvExplorer.Columns("Version").Width = CType(arrColumnWidth(3), Integer)
                    gvExplorer.Columns("Out By").Width = CType(arrColumnWidth(4), Integer)
                    gvExplorer.Columns("PageCount").Caption = "Pages"
                    gvExplorer.Columns("PageCount").Width = 50
                    gvExplorer.Columns("PageCount").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near

                    ' With no rows, or only the TH0000 row, visibility and sort are left as they
                    ' are and the method returns. The Finally block still runs.
                    If dsColumnChooser.Tables(0).Rows.Count = 0 Then
                        Exit Sub
                    ElseIf (dsColumnChooser.Tables(0).Rows.Count = 1 AndAlso dsColumnChooser.Tables(0).Rows(0).Item("PROPERTYID") = "TH0000") Then
                        Exit Sub
                    Else
                        ' The direction word is removed to get the column name. For example, "Size
                        ' desc" checks for "Size", and if that exists the sort becomes "Tag,Size
                        ' desc". If the column does not exist, sortString is reset to "Name asc"
                        ' but no sort is applied.
                        If CType(gdExplorer.DataSource, DataTable).Columns.Contains(Trim(sortString.Replace(" asc", "").Replace(" desc", ""))) Then
                            CType(gvExplorer.DataSource, DataView).Table.DefaultView.Sort = "Tag," + sortString
                        Else
                            sortString = "Name asc"
                        End If
                        ' All optional columns are hidden first, so only those listed in the
                        ' settings rows show again.
                        gvExplorer.Columns("Description").VisibleIndex = -1
                        gvExplorer.Columns("Display Size").VisibleIndex = -1
                        gvExplorer.Columns("Created Date").VisibleIndex = -1
                        gvExplorer.Columns("Modified Date").VisibleIndex = -1
                        gvExplorer.Columns("Accessed Date").VisibleIndex = -1
                        gvExplorer.Columns("Version").VisibleIndex = -1
                        gvExplorer.Columns("Out By").VisibleIndex = -1
                        gvExplorer.Columns("PageCount").VisibleIndex = -1

                        Dim i As Int16
                        ' Each row shows one column at FixcolCount plus its ORDERID. For example,
                        ' if FixcolCount is 3 and ORDERID is "2", the column lands at index 5.
                        ' Rows are read in ORDERID order, so lower orders are placed first.
                        For i = 0 To dsColumnChooser.Tables(0).Rows.Count - 1
                            Select Case dsColumnChooser.Tables(0).Rows(i).Item("PROPERTYID").ToString
                                ' TH0000 and DC0000 match but change nothing.
                                Case "TH0000"
                                Case "DC0000"
                                Case "DC0001"
                                    gvExplorer.Columns("Description").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case "DC0002"
                                    gvExplorer.Columns("Display Size").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case "DC0003"
                                    gvExplorer.Columns("Version").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case "DC0004"
                                    gvExplorer.Columns("Out By").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case "DC0005"
                                    gvExplorer.Columns("PageCount").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case "DC0006"
                                    gvExplorer.Columns("Modified Date").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case "DC0007"
                                    gvExplorer.Columns("Created Date").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case "DC0008"
                                    gvExplorer.Columns("Accessed Date").VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                                Case Else
                                    ' Any other PROPERTYID is used directly as the column's field
                                    ' name.
                                    gvExplorer.Columns(dsColumnChooser.Tables(0).Rows(i).Item("PROPERTYID").ToString).VisibleIndex = FixcolCount + dsColumnChooser.Tables(0).Rows(i).Item("ORDERID").ToString
                            End Select
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' This runs on every exit, including early returns and errors. It fixes the flag and
            ' icon widths, captions the flag column, and hides FLAGNAME.
            gvExplorer.Columns("FLAGICON").Width = 20
            gvExplorer.Columns("Icon").Width = 25
            gvExplorer.Columns("FLAGICON").Caption = "Flag"
            gvExplorer.Columns("FLAGNAME").VisibleIndex = -1
        End Try
    End Sub

End Class
End Namespace
