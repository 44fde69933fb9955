' Sets up the explorer grid's columns: date formats, hidden columns, captions, order, widths and
' sort order, and tracks width and sort changes the user makes. setGridColumns loads a per-user
' row from the selcolumn table into dsColumnChooser and sortString when blnColumnChooser is set.
' It then places columns from arrPropList or from that row's flags. The width-changed handler
' writes arrColumnWidth and the header mouse-up handler rewrites strAscDesc and sortString, and
' setGridColumns reads both back on its next call. Errors go to WriteLog and appear in a message
' box only when Show_Error is True.
Imports System.Data.ODBC
Imports System.Data.OleDb
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList

Namespace DranoLia
Partial Public Class clsGrid


    ''' <summary>
    ''' Shows the three date columns with the standard "g" pattern, a short date plus a short time.
    ''' If any of the named columns is missing, the exception skips the remaining assignments.
    ''' </summary>
    Public Sub DateFormatColumn()
        Try
            gvExplorer.Columns("Created Date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvExplorer.Columns("Created Date").DisplayFormat.FormatString = "g"
            gvExplorer.Columns("Modified Date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvExplorer.Columns("Modified Date").DisplayFormat.FormatString = "g"
            gvExplorer.Columns("Accessed Date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvExplorer.Columns("Accessed Date").DisplayFormat.FormatString = "g"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Hides bookkeeping columns, shortens captions and fits a picture editor to the Picture
    ''' column. It then sets the thumbnails toolbar button and menu item to match whether Picture is
    ''' visible. Any DVLC value other than "DV" also hides Version and Out By.
    ''' </summary>
    Private Sub hideGridColumns(ByVal DVLC As String)

        Try

            ' A new editor is created on every call and registered with gdExplorer at the
            ' RepositoryItems.Add call below, so each call adds one more item to that collection.
            Dim repositoryItemPictureEdit1 As New RepositoryItemPictureEdit


            If DVLC <> "DV" Then

                gvExplorer.Columns("Version").VisibleIndex = -1
                gvExplorer.Columns("Out By").VisibleIndex = -1

            End If

            ' VisibleIndex -1 takes a column out of the visible layout but keeps it in the view,
            ' so its data can still be read and it can be shown again later.
            gvExplorer.Columns("Path").VisibleIndex = -1
            gvExplorer.Columns("Tag").VisibleIndex = -1
            gvExplorer.Columns("Size").VisibleIndex = -1
            gvExplorer.Columns("Type").VisibleIndex = -1
            gvExplorer.Columns("Thumbnail").VisibleIndex = -1
            gvExplorer.Columns("Notes").VisibleIndex = -1
            gvExplorer.Columns("LinkTo").VisibleIndex = -1
            gvExplorer.Columns("Picture").VisibleIndex = -1
            gvExplorer.Columns("Extension").VisibleIndex = -1
            gvExplorer.Columns("Check Out").VisibleIndex = -1

            gvExplorer.Columns("ID").VisibleIndex = -1

            gvExplorer.Columns("Display Size").Caption = "Size"

            gvExplorer.Columns("Version").Caption = "Ver"
            gvExplorer.Columns("Out By").Caption = "Out by"
            gvExplorer.Columns("Accessed Date").Caption = "Accessed"
            gvExplorer.Columns("Modified Date").Caption = "Modified"
            gvExplorer.Columns("Created Date").Caption = "Created"


            gdExplorer.RepositoryItems.Add(repositoryItemPictureEdit1)
            gvExplorer.Columns("Picture").ColumnEdit = repositoryItemPictureEdit1
            repositoryItemPictureEdit1.AllowFocused = False

            ' The toolbar button offers the other view: Details while pictures show, Thumbnails
            ' otherwise, with the glyph taken from imglstcardview at a fixed index.
            If gvExplorer.Columns("Picture").Visible = True Then

                gvExplorer.Columns("Picture").VisibleIndex = 2
                gvExplorer.Columns("Picture").OptionsColumn.AllowEdit = False
                Me.gvExplorer.OptionsSelection.EnableAppearanceFocusedRow = True
                Me.gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False
                gvExplorer.Columns("Picture").OptionsColumn.AllowFocus = False

                objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(4)
                objMain.tbtnthumbnails.Caption = "Details"
                objMain.tbtnthumbnails.Hint = "Detail View"
                objMain.mnuThumbnails.Caption = "Details"

            Else

                objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                objMain.tbtnthumbnails.Caption = "Thumbnails"
                objMain.tbtnthumbnails.Hint = "Thumbnail View"
                objMain.mnuThumbnails.Caption = "Thumbnails"
                Me.gvExplorer.OptionsSelection.EnableAppearanceFocusedRow = True

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Arranges visible columns, restores saved widths and reapplies the remembered sort. The
    ''' layout comes either from the ordered code list arrPropList, when blnShowProperty is True, or
    ''' from the 0/1 flags in the user's selcolumn row.
    ''' </summary>
    Private Sub setGridColumns()

        Dim intx As Integer
        Dim strHeaderName As String

        Try

            Dim intCount As Int16

            Try

                ' blnColumnChooser works as a load-once switch: it is cleared right after the
                ' query, so later calls reuse the cached dsColumnChooser. Single quotes in the
                ' user id are doubled so that it stays one SQL string literal.
                If blnColumnChooser = True Then

                    dsColumnChooser = objDB.cmdDataset("Select Description,size1,createddate,modifieddate,accesseddate,versionno,checkout,sortColumn from selcolumn where ID='" & strUserId.Replace("'", "''") & "'")

                    blnColumnChooser = False
                    ' Item(7) is sortColumn, the eighth selected field, and becomes the remembered
                    ' sort string.
                    If dsColumnChooser.Tables(0).Rows.Count > 0 Then sortString = dsColumnChooser.Tables(0).Rows(0).Item(7).ToString

                End If

                ' With no stored row the method returns early, but the Finally block below still
                ' sizes the flag and icon columns.
                If dsColumnChooser.Tables(0).Rows.Count = 0 Then Exit Sub

                If blnShowProperty = True Then

                    intx = 1

                    ' Each fixed code DC0001 to DC0008 maps to one column, placed at its position
                    ' in arrPropList plus 3. For example, {"DC0006","DC0001"} gives Modified Date
                    ' index 3 and Description index 4. IndexOf returns the first match, so a
                    ' repeated code gets the same index both times.
                    For intCount = 0 To arrPropList.Count - 1

                        If arrPropList(intCount).ToString = "DC0001" Then
                            gvExplorer.Columns("Description").VisibleIndex = arrPropList.IndexOf("DC0001") + 3
                        ElseIf arrPropList(intCount).ToString = "DC0002" Then
                            gvExplorer.Columns("Display Size").VisibleIndex = arrPropList.IndexOf("DC0002") + 3
                        ElseIf arrPropList(intCount).ToString = "DC0003" Then
                            gvExplorer.Columns("Version").VisibleIndex = arrPropList.IndexOf("DC0003") + 3
                        ElseIf arrPropList(intCount).ToString = "DC0004" Then
                            gvExplorer.Columns("Out By").VisibleIndex = arrPropList.IndexOf("DC0004") + 3
                        ElseIf arrPropList(intCount).ToString = "DC0005" Then
                            gvExplorer.Columns("PageCount").VisibleIndex = arrPropList.IndexOf("DC0005") + 3
                        ElseIf arrPropList(intCount).ToString = "DC0006" Then
                            gvExplorer.Columns("Modified Date").VisibleIndex = arrPropList.IndexOf("DC0006") + 3
                        ElseIf arrPropList(intCount).ToString = "DC0007" Then
                            gvExplorer.Columns("Created Date").VisibleIndex = arrPropList.IndexOf("DC0007") + 3
                        ElseIf arrPropList(intCount).ToString = "DC0008" Then
                            gvExplorer.Columns("Accessed Date").VisibleIndex = arrPropList.IndexOf("DC0008") + 3
                        End If

                        ' A code starting with "PR" is handled only when the bound table has no
                        ' column named by that code. Its display name is looked up in the
                        ' properties table, and the column with that name is placed at list
                        ' position plus 3.
                        If arrPropList(intCount).ToString.StartsWith("PR") Then

                            If CType(gdExplorer.DataSource, DataTable).Columns.Contains(arrPropList(intCount).ToString) = False Then

                                ' intx starts at 1 and grows only when a placement succeeds, so
                                ' the check allows PR columns only while 22 + intx is still a
                                ' valid column index. With 25 columns, at most two PR columns are
                                ' placed.
                                If (22 + intx) <= gvExplorer.Columns.Count - 1 Then

                                    strHeaderName = objDB.cmdExecuteScalar("Select PROPERTYNAME from properties where propertyid ='" & arrPropList(intCount).ToString.Replace("'", "''") & "'", False)

                                    Try
                                        ' A header name with no matching column throws here; the
                                        ' empty Catch skips it and leaves intx unchanged.
                                        gvExplorer.Columns(strHeaderName).VisibleIndex = arrPropList.IndexOf(arrPropList(intCount).ToString) + 3
                                        intx = intx + 1
                                    Catch ex As Exception
                                    End Try

                                End If

                            End If

                        End If
                    Next

                    ' Any fixed column whose code is absent from the list is hidden, so the list
                    ' alone decides which of them show.
                    If arrPropList.Contains("DC0001") = False Then
                        gvExplorer.Columns("Description").VisibleIndex = -1
                    End If

                    If arrPropList.Contains("DC0002") = False Then
                        gvExplorer.Columns("Display Size").VisibleIndex = -1
                    End If

                    If arrPropList.Contains("DC0003") = False Then
                        gvExplorer.Columns("Version").VisibleIndex = -1
                    End If

                    If arrPropList.Contains("DC0004") = False Then
                        gvExplorer.Columns("Out By").VisibleIndex = -1
                    End If

                    If arrPropList.Contains("DC0005") = False Then
                        gvExplorer.Columns("PageCount").VisibleIndex = -1
                    End If

                    If arrPropList.Contains("DC0006") = False Then
                        gvExplorer.Columns("Modified Date").VisibleIndex = -1
                    End If

                    If arrPropList.Contains("DC0007") = False Then
                        gvExplorer.Columns("Created Date").VisibleIndex = -1
                    End If

                    If arrPropList.Contains("DC0008") = False Then
                        gvExplorer.Columns("Accessed Date").VisibleIndex = -1
                    End If

                Else

                    ' A "1" flag shows the column at a fixed slot (Description 2, Display Size 3,
                    ' Version 4, Modified 6, Created 7, Accessed 8), and any other value hides it.
                    ' Out By stays hidden whatever the checkout field holds, and PageCount is
                    ' always shown.
                    gvExplorer.Columns("Description").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0).Item(0) = "1", 2, -1)
                    gvExplorer.Columns("Display Size").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0).Item(1) = "1", 3, -1)
                    gvExplorer.Columns("Created Date").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0).Item(2) = "1", 7, -1)
                    gvExplorer.Columns("Modified Date").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0).Item(3) = "1", 6, -1)
                    gvExplorer.Columns("Accessed Date").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0).Item(4) = "1", 8, -1)
                    gvExplorer.Columns("Version").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0).Item(5) = "1", 4, -1)
                    gvExplorer.Columns("Out By").VisibleIndex = -1
                    gvExplorer.Columns("PageCount").Caption = "Pages"
                    gvExplorer.Columns("PageCount").VisibleIndex = 6

                End If

                ' For example, "Size desc" strips to "Size", a bound column, so the sort is
                ' applied. The mouse-up handler stores "Size …" for the Display Size header so
                ' that this check passes.
                If CType(gdExplorer.DataSource, DataTable).Columns.Contains(Trim(sortString.Replace(" asc", "").Replace(" desc", ""))) = True Then
                    ' Rows are always sorted on the hidden Tag column first, so grouping by Tag
                    ' survives every sort. The chosen column only applies if its name (with " asc"
                    ' or " desc" stripped) is a column of the bound table. Otherwise only the remembered
                    ' string falls back to "Name asc".
                    CType(gvExplorer.DataSource, DataView).Table.DefaultView.Sort = "Tag," & sortString
                Else
                    sortString = "Name asc"
                End If

                ' The arrColumnWidth slots match those written by gvExplorer_ColumnWidthChanged: 0
                ' Name, 1 Description, 2 Display Size, 3 Version, 4 Out By, 5 Modified, 6 Created,
                ' 7 Accessed.
                gvExplorer.Columns("Name").Width = arrColumnWidth(0)
                gvExplorer.Columns("Name").VisibleIndex = 2
                gvExplorer.Columns("Description").Width = arrColumnWidth(1)
                gvExplorer.Columns("Display Size").Width = arrColumnWidth(2)
                gvExplorer.Columns("Created Date").Width = arrColumnWidth(6)
                gvExplorer.Columns("Modified Date").Width = arrColumnWidth(5)
                gvExplorer.Columns("Accessed Date").Width = arrColumnWidth(7)
                gvExplorer.Columns("Version").Width = arrColumnWidth(3)
                gvExplorer.Columns("Out By").Width = arrColumnWidth(4)

                ' The caption is set again here so that it also applies after the property-list
                ' branch, which never sets it.
                gvExplorer.Columns("PageCount").Caption = "Pages"
                gvExplorer.Columns("PageCount").Width = 50
                gvExplorer.Columns("PageCount").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near


            Catch ex As Exception
                WriteLog(ex.ToString)
                If Show_Error = True Then
                    MsgBox(ex.ToString)
                End If
            End Try

        Finally

            ' Runs after an early exit or a caught error too, so the icon columns are always
            ' narrowed and FLAGNAME hidden once this method runs.
            gvExplorer.Columns("FLAGICON").Width = 20
            gvExplorer.Columns("Icon").Width = 20
            gvExplorer.Columns("FLAGICON").Caption = "Flag"
            gvExplorer.Columns("FLAGNAME").VisibleIndex = -1

        End Try

    End Sub

    ''' <summary>
    ''' Saves the new width of the eight tracked columns into the same arrColumnWidth slots that
    ''' setGridColumns reads back; other columns are ignored.
    ''' </summary>
    Private Sub gvExplorer_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs) Handles gvExplorer.ColumnWidthChanged
        Try
            Select Case e.Column.FieldName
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
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A left click on a column header sorts the underlying table itself rather than through the
    ''' grid. Built-in sorting is turned off first so the grid does not also sort on the same click.
    ''' </summary>
    Private Sub gdExplorer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdExplorer.MouseUp

        Try
            If TypeOf gdExplorer.MainView Is GridView Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then

                        gvExplorer.OptionsCustomization.AllowSort = False
                        ' strAscDesc flips on every header click, whichever column is clicked.
                        ' From "asc", clicking Name sorts "Tag,Name desc"; clicking Version next
                        ' sorts "Tag,Version asc".
                        strAscDesc = IIf(strAscDesc = "asc", "desc", "asc")

                        Select Case gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).Column.FieldName
                            Case "Display Size"
                                ' Display Size is sorted on the Size column, and sortString
                                ' records "Size" so setGridColumns can reapply it.
                                CType(gvExplorer.DataSource, DataView).Table.DefaultView.Sort = "Tag,Size " & strAscDesc
                                sortString = "Size " & strAscDesc
                            Case Else
                                ' Tag always leads the sort so rows stay grouped by Tag.
                                ' sortString keeps only the column part for setGridColumns to
                                ' reuse.
                                CType(gvExplorer.DataSource, DataView).Table.DefaultView.Sort = "Tag," & gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).Column.FieldName & " " & strAscDesc
                                sortString = gvExplorer.CalcHitInfo(New Point(e.X, e.Y)).Column.FieldName & " " & strAscDesc
                        End Select

                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub

End Class
End Namespace
