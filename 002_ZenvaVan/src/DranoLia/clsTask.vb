Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Namespace DranoLia
''' <summary>
''' Task grid for one task category, created on whichever tab page of objMain is selected. The
''' category comes from the focused tree node. The constructor builds the grid and calls fillData,
''' which loads rows through stored procedures. Event handlers then custom-draw the cells, keep
''' objMain's toolbar and popup menu in step with the focused row, open edit and notes dialogs, mark
''' tasks and notes as read, and show a floating list of documents attached to a task.
''' </summary>
Public Class clsTask
    ''' <summary>
    ''' Category text such as "Task In", "Task Out" or "Personal". It is set once in the constructor
    ''' and then decides which stored procedure runs, which captions and widths are used, and which
    ''' columns are drawn bold or give access to notes.
    ''' </summary>
    Dim strTaskType As String
    ''' <summary>
    ''' Table bound to gdTask. fillDataSource replaces it with the procedure result, and
    ''' gdTask_MouseUp reorders its DefaultView to sort the grid, because header sorting is switched
    ''' off on the grid columns.
    ''' </summary>
    Dim dtTask As New DataTable
    Dim fbcomTask As New FbCommand
    ''' <summary>
    ''' Reader shared by gdTask_Click and fillData. Each of them closes it in its Finally block, so
    ''' it never stays open across events.
    ''' </summary>
    Dim fbreader As FbDataReader
    Dim dsTask As DataSet
    Dim fbdapTask As New FbDataAdapter
    ''' <summary>
    ''' One brush reused for every custom-drawn cell. The title branch of CustomDrawCell sets its
    ''' colour before drawing. The bold branch for other columns draws with whatever colour it holds
    ''' at that moment.
    ''' </summary>
    Dim br As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Handle of the focused row, cached by the focus and filter handlers so CustomDrawCell can
    ''' draw the focused row's title in white.
    ''' </summary>
    Dim intGridFocusedRow As Integer
    Friend WithEvents gvTask As New GridView
    Friend WithEvents gdTask As New GridControl
    Friend WithEvents cmdSwitch As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents popupMenu As DevExpress.XtraBars.PopupMenu
    ''' <summary>
    ''' Screen spot for the documents list. CustomDrawCell computes it while painting the focused
    ''' row's FILEID cell, and gdTask_Click uses it to place objMain.lbDocuments, so it reflects the
    ''' last paint.
    ''' </summary>
    Dim cellLocation As New Point
    Dim imlTaskAttributes As ImageList
    Dim imlTaskActions As ImageList
    Dim tlbMain As DevExpress.XtraBars.Bar
    Dim popupLocation As New Point
    ''' <summary>
    ''' Last mouse position inside the grid, written on mouse down and up. Click and DoubleClick
    ''' carry no usable coordinates, so they hit-test this point instead.
    ''' </summary>
    Dim HitPoint As New Point
    Dim folImagelist As New ImageList
    Dim idx As Short = -1
    Dim nidx As Integer = -1
    Dim blnEventFlag As Boolean = True
    ''' <summary>
    ''' Parallel lists of stored-procedure parameter names (arrParam) and values (arrValue): entry i
    ''' of one pairs with entry i of the other. Several methods share them and clear or replace them
    ''' before building a call.
    ''' </summary>
    Dim arrParam As New ArrayList
    Dim arrValue As New ArrayList
    ''' <summary>
    ''' Configures a read-only, non-filterable, non-movable view, reads the category and puts the
    ''' grid, the switch button and the shared documents list on the selected tab page. It loads
    ''' data only at the end, once the grid is attached to its view and placed on the page.
    ''' </summary>
    Public Sub New()
        Dim dsTask As New DataSet
        Try

            gvTask.OptionsSelection.EnableAppearanceFocusedCell = False
            gvTask.OptionsBehavior.Editable = False
            gvTask.OptionsCustomization.AllowFilter = False
            gvTask.OptionsCustomization.AllowGroup = False
            gvTask.OptionsView.ShowFilterPanel = False
            gvTask.Appearance.GroupPanel.Font = New Font("Tahoma", 9.75, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            gvTask.Appearance.GroupPanel.Options.UseFont = True
            gvTask.OptionsSelection.EnableAppearanceHideSelection = True
            gvTask.OptionsView.ColumnAutoWidth = False

            gvTask.OptionsView.ShowIndicator = False
            gvTask.FocusRectStyle = DrawFocusRectStyle.None
            gvTask.FocusRectStyle = DrawFocusRectStyle.None
            gvTask.OptionsMenu.EnableColumnMenu = False
            gvTask.OptionsMenu.EnableFooterMenu = False
            gvTask.OptionsMenu.EnableGroupPanelMenu = False
            gvTask.OptionsCustomization.AllowColumnMoving = False

            ' Keeps the node text before any "(" and trims it. For example, "Task Out (2)" has "("
            ' at index 9, so Substring(0, 9) gives "Task Out " and Trim gives "Task Out". Text
            ' without "(" is kept whole.
            strTaskType = objMain.trvTask.FocusedNode(0).ToString.Substring(0, IIf(objMain.trvTask.FocusedNode(0).ToString.IndexOf("(") <> -1, objMain.trvTask.FocusedNode(0).ToString.IndexOf("("), objMain.trvTask.FocusedNode(0).ToString.Length)).Trim

            gdTask.MainView = gvTask
            gdTask.Size = New Size(240, 176)
            gdTask.Dock = DockStyle.Fill
            gdTask.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTask})
            objMain.tcMain.SelectedTabPage.Text = strTaskType
            ' The tab keeps the category in its Tag, wrapped in angle brackets, alongside the
            ' plain text shown as its caption.
            objMain.tcMain.SelectedTabPage.Tag = "<" & strTaskType & ">"
            objMain.tcMain.SelectedTabPage.Controls.Add(cmdSwitch)
            objMain.tcMain.SelectedTabPage.Controls.Add(gdTask)
            ' The documents list box belongs to objMain and is moved onto this page, then brought
            ' to the front so it floats over the grid when shown.
            objMain.tcMain.SelectedTabPage.Controls.Add(objMain.lbDocuments)
            objMain.lbDocuments.Location = New Point(10, 25)
            objMain.lbDocuments.BringToFront()
            cmdSwitch.Appearance.Font = New Font("Tahoma", 9.75, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            cmdSwitch.Appearance.Options.UseFont = True
            ' The button sits 140 px from the right edge and is 120 px wide, which leaves a 20 px
            ' margin. The top-right anchor keeps it there when the page resizes.
            cmdSwitch.Location = New Point(objMain.tcMain.SelectedTabPage.Width - 140, 7)
            cmdSwitch.Size = New Size(120, 24)
            cmdSwitch.BringToFront()
            cmdSwitch.Text = "Filed Tasks"
            cmdSwitch.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            ' Loading runs last, after the grid has its view and size, because fillData binds data
            ' and then styles the columns that binding creates.
            Call fillData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs whether or not construction failed: it empties the command's parameters and
            ' disposes the local data set.
            fbcomTask.Parameters.Clear()
            dsTask.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Builds an empty DataTable with one column per result column of the reader, using the first
    ''' field of each schema row as the name and the sixth as the type. It also attaches the view
    ''' and restyles the columns. On an exception it logs the error and returns Nothing.
    ''' </summary>
    Private Function getSchema(ByRef fbreader As FbDataReader) As DataTable
        Dim FullSchema As DataTable
        Dim clientSchema As New DataTable
        Dim dr As DataRow
        Try
            FullSchema = fbreader.GetSchemaTable
            For Each dr In FullSchema.Rows

                clientSchema.Columns.Add(dr(0), dr(5))

            Next

            gvTask.GridControl = gdTask
            Call customizeGridView()
            Return clientSchema
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Styles every grid column by its Name. Known columns get captions and widths taken as
    ''' fractions of the grid width, every column loses header sorting, and all other columns are
    ''' hidden. Widths differ for "Personal": with a grid 1000 px wide the title gets CInt(450) - 3
    ''' = 447 px elsewhere but CInt(550) - 5 = 545 px there, and the date columns 150 px versus 200
    ''' px.
    ''' </summary>
    Private Sub customizeGridView()
        Dim gcolTask As GridColumn
        Try
            For Each gcolTask In gvTask.Columns
                gcolTask.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                Select Case gcolTask.Name
                    Case "colTASKTITLE"
                        gcolTask.Caption = "Task"
                        gcolTask.Visible = True
                        If strTaskType <> "Personal" Then
                            gcolTask.Width = CInt(gdTask.Width * 0.45) - 3
                        Else
                            gcolTask.Width = CInt(gdTask.Width * 0.55) - 5
                        End If
                    Case "colCREATIONDATE"
                        gcolTask.Caption = "Creation Date"
                        gcolTask.Visible = True
                        gcolTask.Width = 100
                        If strTaskType <> "Personal" Then
                            gcolTask.Width = gdTask.Width * 0.15
                        Else
                            gcolTask.Width = gdTask.Width * 0.2
                        End If
                    Case "colDUEDATE"
                        gcolTask.Caption = "Due Date"
                        gcolTask.Visible = True
                        gcolTask.Width = 100
                        If strTaskType <> "Personal" Then
                            gcolTask.Width = gdTask.Width * 0.15
                        Else
                            gcolTask.Width = gdTask.Width * 0.2
                        End If
                    Case "colUSERNAME"
                        ' The user column names the other party: "Assigned by" for incoming tasks
                        ' and "Assigned to" for every other category.
                        If strTaskType = "Task In" Then
                            gcolTask.Caption = "Assigned by"
                        Else
                            gcolTask.Caption = "Assigned to"
                        End If

                        gcolTask.Width = gdTask.Width * 0.15
                        gcolTask.Visible = True
                    Case "colOWNERNOTEFLAG", "colUSERNOTEFLAG"
                        gcolTask.Caption = ""
                        gcolTask.Visible = True
                        gcolTask.Width = gdTask.Width * 0.05
                    Case "colFILEID"
                        gcolTask.Caption = ""
                        gcolTask.Visible = True
                        gcolTask.Width = 50
                        If strTaskType <> "Personal" Then
                            gcolTask.Width = gdTask.Width * 0.05
                        Else
                            gcolTask.Width = gdTask.Width * 0.05
                        End If
                    ' Hidden columns such as STATUS, PRIORITY, TASKID and NEWTASKFLAG stay in the
                    ' data, so drawing, filtering and the edit actions can still read them by
                    ' field name.
                    Case Else

                        gcolTask.Visible = False
                End Select
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the category's fill procedure with the current user id as "userid" and sets the
    ''' matching "Current Tasks" group panel text. For a category outside the three cases, dtTask
    ''' and the panel text stay as they were.
    ''' </summary>
    Private Sub fillDataSource()
        Try
            Select Case strTaskType
                Case "Task In"
                    arrParam.Add("userid")
                    arrValue.Add(strUserId)
                    dtTask = objDB.storeProcedureDataTable("FILL_IN_TASKS", arrParam, arrValue)
                    dtTask.TableName = "Task In"
                    gvTask.GroupPanelText = "Task In: Current Tasks"
                Case "Task Out"
                    arrParam.Add("userid")
                    arrValue.Add(strUserId)
                    dtTask = objDB.storeProcedureDataTable("FILL_OUT_TASKS", arrParam, arrValue)
                    dtTask.TableName = "Task Out"
                    gvTask.GroupPanelText = "Task Out: Current Tasks"
                Case "Personal"
                    arrParam.Add("userid")
                    arrValue.Add(strUserId)
                    dtTask = objDB.storeProcedureDataTable("FILL_PERSONAL_TASKS", arrParam, arrValue)
                    dtTask.TableName = "Personal"
                    gvTask.GroupPanelText = "Personal: Current Tasks"

            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Paints cells by hand. Text starts 16 px in so an icon fits at the left. Rows whose STATUS is
    ''' not "C" are grey. Unread incoming tasks (NEWTASKFLAG "Y") are bold. Note and file columns
    ''' show centred icons from objMain.imglstTaskAttributes. Setting e.Handled stops the grid's own
    ''' drawing only where this code has drawn.
    ''' </summary>
    Private Sub gvTask_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvTask.CustomDrawCell
        Dim rect As RectangleF
        Dim trim As StringFormat
        Dim fnt, nfnt As Font
        Try
            rect = New RectangleF(e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
            trim = New StringFormat()
            trim.FormatFlags = StringFormatFlags.NoWrap
            trim.Trimming = StringTrimming.EllipsisCharacter
            Select Case e.Column.Name
                Case "colTASKTITLE"
                    fnt = e.Appearance.Font
                    ' Title colour: grey whenever STATUS is not "C". Otherwise white on the cached
                    ' focused row and black elsewhere, and bold only when the task is flagged new
                    ' in the "Task In" category.
                    If gvTask.GetRowCellValue(e.RowHandle, "STATUS") <> "C" Then
                        br.Color = Color.Gray
                    Else
                        If e.RowHandle = intGridFocusedRow Then
                            br.Color = Color.White
                        Else
                            br.Color = Color.Black
                        End If
                        If gvTask.GetRowCellValue(e.RowHandle, "NEWTASKFLAG") = "Y" And strTaskType = "Task In" Then
                            fnt = New Font(e.Appearance.Font, FontStyle.Bold)
                        End If
                    End If
                    ' The title is drawn only while its caption is "Task", as set by
                    ' customizeGridView. The priority icon (image 0) appears for PRIORITY "H", and
                    ' the default text is cleared so only this drawing shows.
                    If e.Column.Caption = "Task" Then
                        If gvTask.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                            e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(0), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                        End If
                        e.CellValue = ""
                        e.Graphics.DrawString(e.DisplayText, fnt, br, rect, trim)
                        e.Handled = True
                    End If
                ' Both note-flag columns use the same rule: "Task In" reads USERNOTEFLAG and the
                ' other categories read OWNERNOTEFLAG. "Y" shows image 2 and any other value image
                ' 3. A null flag leaves the cell to default drawing. The icon is centred, so a 50
                ' px cell puts it at X + 17.
                Case "colOWNERNOTEFLAG", "colUSERNOTEFLAG"
                    If strTaskType = "Task In" Then
                        If gvTask.GetRowCellValue(e.RowHandle, "USERNOTEFLAG") IsNot DBNull.Value Then
                            If gvTask.GetRowCellValue(e.RowHandle, "USERNOTEFLAG") = "Y" Then
                                e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(2), New Rectangle(e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16))
                            Else
                                e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(3), New Rectangle(e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16))
                            End If
                            e.Handled = True
                        End If

                    Else
                        If gvTask.GetRowCellValue(e.RowHandle, "OWNERNOTEFLAG") IsNot DBNull.Value Then
                            If gvTask.GetRowCellValue(e.RowHandle, "OWNERNOTEFLAG") = "Y" Then
                                e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(2), New Rectangle(e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16))
                            Else
                                e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(3), New Rectangle(e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16))
                            End If
                            e.Handled = True
                        End If

                    End If

                ' A non-null FILEID shows the attachment icon (image 4). For the focused row, this
                ' branch also records where the documents list should open: below the cell, or
                ' above it when the list would run past the grid's bottom.
                Case "colFILEID"
                    If gvTask.GetRowCellValue(e.RowHandle, "FILEID") IsNot DBNull.Value Then
                        e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(4), New Rectangle(e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16))
                        e.Handled = True
                    End If
                    If e.RowHandle = gvTask.FocusedRowHandle Then
                        cellLocation.X = e.Bounds.X
                        ' Example: grid at Y 0 and 400 px high, cell bottom at 350, list 100 px
                        ' high. Then 400 < 450, so the list opens at the cell top minus 100.
                        If gdTask.Location.Y + gdTask.Height < e.Bounds.Bottom + objMain.lbDocuments.Height Then
                            cellLocation.Y = e.Bounds.Top - objMain.lbDocuments.Height
                        Else
                            cellLocation.Y = e.Bounds.Bottom
                        End If

                    End If
                ' Other columns undo the 16 px icon inset and use the full cell. Non-"C" rows are
                ' drawn grey and new incoming tasks bold; every other cell falls through to the
                ' grid's default drawing.
                Case Else
                    rect.X = rect.X - 16
                    rect.Width = rect.Width + 16
                    If gvTask.GetRowCellValue(e.RowHandle, "STATUS") <> "C" Then
                        e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, System.Drawing.Brushes.Gray, rect, trim)
                        e.Handled = True
                    Else
                        If gvTask.GetRowCellValue(e.RowHandle, "NEWTASKFLAG") = "Y" And strTaskType = "Task In" Then
                            nfnt = New Font(e.Appearance.Font, FontStyle.Bold)
                            e.Graphics.DrawString(e.DisplayText, nfnt, br, rect, trim)
                            e.Handled = True
                        End If

                    End If
            End Select


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' Disposes only what this method created. The title font is disposed only when it is a
            ' new bold font, not the appearance's own font object.
            If trim IsNot Nothing Then trim.Dispose()
            If nfnt IsNot Nothing Then nfnt.Dispose()
            If fnt IsNot Nothing AndAlso fnt IsNot e.Appearance.Font Then fnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Draws the label "Switch To:" 210 px from the right edge of the group panel, just left of
    ''' cmdSwitch, which sits 140 px in from the page's right edge.
    ''' </summary>
    Private Sub gvTask_CustomDrawGroupPanel(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles gvTask.CustomDrawGroupPanel
        Try
            e.Graphics.DrawString("Switch To:", e.Appearance.Font, e.Appearance.GetForeBrush(e.Cache), e.Bounds.Width - 210, e.Bounds.Y + 9)
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Caches the focused row and turns toolbar items 3 and 4 into the opposite action for that
    ''' row. "H" priority offers "Normal", "N" offers "High". STATUS "D" offers "Pending" and
    ''' disables the priority button, while "C" offers "Done". Any change of focus also hides and
    ''' empties the documents list.
    ''' </summary>
    Public Sub gvTask_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvTask.FocusedRowChanged
        Try
            intGridFocusedRow = gvTask.FocusedRowHandle

            Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")
                Case "D"
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                            objMain.tbMain.ItemLinks.Item(3).Item.Caption = "Normal"
                            objMain.tbMain.ItemLinks.Item(3).Item.Hint = "Normal Priority"
                        Case "N"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                            objMain.tbMain.ItemLinks.Item(3).Item.Caption = "High"
                            objMain.tbMain.ItemLinks.Item(3).Item.Hint = "High Priority"
                    End Select
                    objMain.tbMain.ItemLinks.Item(4).Item.Glyph = objMain.imglstTaskActions.Images(7)
                    objMain.tbMain.ItemLinks.Item(4).Item.Caption = "Pending"
                    objMain.tbMain.ItemLinks.Item(4).Item.Hint = "Mark Pending"
                    objMain.tbtnPriority.Enabled = False
                Case "C"
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                            objMain.tbMain.ItemLinks.Item(3).Item.Caption = "Normal"
                            objMain.tbMain.ItemLinks.Item(3).Item.Hint = "Normal Priority"
                        Case "N"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                            objMain.tbMain.ItemLinks.Item(3).Item.Caption = "High"
                            objMain.tbMain.ItemLinks.Item(3).Item.Hint = "High Priority"
                    End Select
                    objMain.tbMain.ItemLinks.Item(4).Item.Glyph = objMain.imglstTaskActions.Images(3)
                    objMain.tbMain.ItemLinks.Item(4).Item.Caption = "Done"
                    objMain.tbMain.ItemLinks.Item(4).Item.Hint = "Mark Done"
                    ' Characters 5 and 6 of the node text are compared with "In". "Task In" gives
                    ' "In" and keeps the priority button disabled, while "Task Out" gives "Ou" and
                    ' enables it.
                    If objMain.trvTask.FocusedNode(0).ToString.Substring(5, 2) <> "In" Then objMain.tbtnPriority.Enabled = True
            End Select
            If objMain.lbDocuments.Visible Then
                objMain.lbDocuments.Visible = False
                objMain.lbDocuments.Items.Clear()
                objMain.documents.Clear()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between current and filed tasks. The button text always names the view it will
    ''' switch to. Each switch replaces the STATUS column filter, updates the File/Unfile toolbar
    ''' button and retitles the group panel.
    ''' </summary>
    Private Sub cmdSwitch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSwitch.Click
        Dim filter As DevExpress.XtraGrid.Columns.ColumnFilterInfo
        Try
            filter = New DevExpress.XtraGrid.Columns.ColumnFilterInfo("F")
            If cmdSwitch.Text = "Filed Tasks" Then
                cmdSwitch.Text = "Current Tasks"
                objMain.tbtnFileTask.Caption = "Unfile Task"
                ' The filtered view is applied before RowCount is checked below, so the count
                ' reflects only the rows that remain visible.
                gvTask.Columns("STATUS").FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo("F")
                objMain.tbtnFileTask.Glyph = objMain.imglstTaskActions.Images(9)
                objMain.tbtnNewTask.Enabled = False
                objMain.tbtnEditTask.Enabled = False
                objMain.tbtnDeleteTask.Enabled = False
                objMain.tbtnFileTask.Enabled = False
                objMain.tbtnMarkDone.Enabled = False
                objMain.tbtnPriority.Enabled = False
                ' In the filed view every task button starts disabled, and only File (now Unfile)
                ' and Delete come back, and only when at least one row is visible.
                If gvTask.RowCount <> 0 Then
                    objMain.tbtnFileTask.Enabled = True
                    objMain.tbtnDeleteTask.Enabled = True
                End If

                Select Case strTaskType
                    Case "Task In"
                        gvTask.GroupPanelText = "Task In: Filed Tasks"
                    Case "Task Out"
                        gvTask.GroupPanelText = "Task Out: Filed Tasks"
                    Case "Personal"
                        gvTask.GroupPanelText = "Personal: Filed Tasks"

                End Select

            Else

                cmdSwitch.Text = "Filed Tasks"
                objMain.tbtnFileTask.Caption = "File Task"
                ' Returning to current tasks shows only rows with STATUS "C" or "D" and lets
                ' objMain.setToolBar restore the toolbar for tasks.
                gvTask.Columns("STATUS").FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo("[STATUS]='C' OR [STATUS]='D'", "")
                objMain.tbtnFileTask.Glyph = objMain.imglstTaskActions.Images(8)
                objMain.setToolBar("Task")
                Select Case strTaskType
                    Case "Task In"
                        gvTask.GroupPanelText = "Task In: Current Tasks"
                    Case "Task Out"
                        gvTask.GroupPanelText = "Task Out: Current Tasks"
                    Case "Personal"
                        gvTask.GroupPanelText = "Personal: Current Tasks"

                End Select
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Despite its name, runs on GotFocus and ColumnFilterChanged. It re-caches the focused row and
    ''' refreshes only the glyphs of toolbar items 3 and 4, leaving their captions unchanged, using
    ''' the same STATUS and PRIORITY rules as gvTask_FocusedRowChanged.
    ''' </summary>
    Private Sub gvTask_TopRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvTask.GotFocus, gvTask.ColumnFilterChanged
        Try
            intGridFocusedRow = gvTask.FocusedRowHandle

            Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")
                Case "D"
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                        Case "N"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                    End Select
                    objMain.tbMain.ItemLinks.Item(4).Item.Glyph = objMain.imglstTaskActions.Images(7)
                Case "C"
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                        Case "N"
                            objMain.tbMain.ItemLinks.Item(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                    End Select
                    objMain.tbMain.ItemLinks.Item(4).Item.Glyph = objMain.imglstTaskActions.Images(3)
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A left click on the title or due-date header sorts by reordering dtTask's DefaultView. A
    ''' right click fills objMain.popTask to match the row, the view and the category, then shows
    ''' it. The mouse point is stored for the Click and DoubleClick handlers.
    ''' </summary>
    Private Sub gdTask_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdTask.MouseUp
        Dim ObjItem, objItemColumn, ObjItemGroupPanel, objitemFile As DevExpress.XtraBars.BarItemLink

        Try
            ' Static flags keep their value across calls, so each header alternates its sort. The
            ' first title click gives "status,priority,duedate", the second "status,priority
            ' desc,duedate". Every sort keeps status as the first key.
            Static sortAsc As Boolean = True
            Static sortDueDate As Boolean = True
            If e.Button = Windows.Forms.MouseButtons.Left Then

                If gvTask.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then
                    If gvTask.CalcHitInfo(New Point(e.X, e.Y)).Column.Name = "colTASKTITLE" Then
                        If sortAsc Then
                            dtTask.DefaultView.Sort = "status,priority,duedate"
                            sortAsc = False
                        Else
                            dtTask.DefaultView.Sort = "status,priority desc,duedate"
                            sortAsc = True
                        End If
                    End If
                    If gvTask.CalcHitInfo(New Point(e.X, e.Y)).Column.Name = "colDUEDATE" Then

                        If sortDueDate Then
                            dtTask.DefaultView.Sort = "status,duedate,priority"
                            sortDueDate = False
                        Else
                            dtTask.DefaultView.Sort = "status,duedate desc,priority"
                            sortDueDate = True
                        End If

                    End If
                End If

            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                ' Right clicks on the group panel or a column header produce no menu.
                If gvTask.CalcHitInfo(New Point(e.X, e.Y)).InGroupPanel Or gvTask.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then Exit Sub

                ' Menu items 3 and 4 offer the opposite of the focused row's state, as the toolbar
                ' does.
                If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY") = "H" Then
                    objMain.popTask.ItemLinks.Item(3).Item.Caption = "Normal Priority"
                Else
                    objMain.popTask.ItemLinks.Item(3).Item.Caption = "High Priority"
                End If
                If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS") = "D" Then
                    objMain.popTask.ItemLinks.Item(4).Item.Caption = "Mark Pending"
                Else
                    objMain.popTask.ItemLinks.Item(4).Item.Caption = "Mark Done"
                End If
                ' Text "Filed Tasks" means current tasks are showing. "Task In" then allows only
                ' miEditTask and miMarkDone. Other categories enable every item and caption the
                ' file item "File Task", after which priority is disabled for done rows.
                If cmdSwitch.Text = "Filed Tasks" Then
                    For Each ObjItem In objMain.popTask.ItemLinks
                        If strTaskType = "Task In" Then
                            If ObjItem.Item.Name = "miEditTask" Or ObjItem.Item.Name = "miMarkDone" Then
                                ObjItem.Item.Enabled = True
                            Else
                                ObjItem.Item.Enabled = False
                            End If
                        Else
                            If ObjItem.Item.Name = "miFileTask" Then ObjItem.Item.Caption = "File Task"
                            ObjItem.Item.Enabled = True
                        End If
                    Next
                    If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS") = "D" Then objMain.popTask.ItemLinks.Item(3).Item.Enabled = False
                Else
                    ' In the filed view every item is disabled. For categories other than "Task
                    ' In", miFileTask (captioned "Unfile Task") and miDeleteTask are turned back
                    ' on.
                    For Each objItemColumn In objMain.popTask.ItemLinks
                        If strTaskType = "Task In" Then
                            objItemColumn.Item.Enabled = False
                        Else
                            objItemColumn.Item.Enabled = False
                            If objItemColumn.Item.Name = "miFileTask" Or objItemColumn.Item.Name = "miDeleteTask" Then
                                objItemColumn.Item.Enabled = True
                                If objItemColumn.Item.Name = "miFileTask" Then objItemColumn.Item.Caption = "Unfile Task"
                            End If
                        End If
                    Next
                End If
                ' Outside a row, the settings above are replaced. In the current view only
                ' miNewTask stays enabled, and only outside "Task In". In the filed view every
                ' item is disabled.
                If gvTask.CalcHitInfo(New Point(e.X, e.Y)).InRow Then
                    objMain.popTask.ShowPopup(Control.MousePosition)
                Else
                    If cmdSwitch.Text = "Filed Tasks" Then
                        For Each ObjItemGroupPanel In objMain.popTask.ItemLinks
                            If ObjItemGroupPanel.Item.Name = "miNewTask" AndAlso Not strTaskType = "Task In" Then
                                ObjItemGroupPanel.Item.Enabled = True
                            Else
                                If ObjItemGroupPanel.Item.Name = "miFileTask" Then ObjItemGroupPanel.Item.Caption = "File Task"
                                ObjItemGroupPanel.Item.Enabled = False
                            End If
                        Next
                    Else
                        For Each objitemFile In objMain.popTask.ItemLinks
                            If objitemFile.Item.Name = "miFileTask" Then
                                objitemFile.Item.Caption = "Unfile Task"

                            End If
                            objitemFile.Item.Enabled = False
                        Next

                    End If
                    objMain.popTask.ShowPopup(Control.MousePosition)
                End If
            End If
            HitPoint.X = e.X
            HitPoint.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking a note-flag cell marks an unread note as read and opens the notes dialog. A
    ''' FILEID cell is left to the Click handler. Any other cell marks an unread incoming task as
    ''' read and opens the edit dialog. Right-button double clicks, an empty grid and clicks outside
    ''' a row do nothing.
    ''' </summary>
    Private Sub gdTask_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdTask.DoubleClick
        Dim objNote As clsTaskManipulation

        Dim frm As frmTaskNotes
        Dim Onotefrm As frmTaskNotes
        Try
            ' Reads the button through DevExpress's mouse-args helper after casting the event args
            ' to MouseEventArgs, and leaves on a right click.
            If DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(CType(e, System.Windows.Forms.MouseEventArgs)).Button = Windows.Forms.MouseButtons.Right Then Exit Sub
            If gvTask.RowCount <> 0 And gvTask.CalcHitInfo(HitPoint).InRow Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                Select Case gvTask.FocusedColumn.Name
                    Case "colOWNERNOTEFLAG", "colUSERNOTEFLAG"
                        Select Case strTaskType
                            Case "Task In"
                                ' An unread note ("Y") runs mark_read_task_note with the task type
                                ' and id, lowers the global unread count by one and refreshes the
                                ' tree and task data before the dialog opens. The notes form gets
                                ' mode 'M' here and 'O' for outgoing tasks.
                                If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNOTEFLAG") IsNot DBNull.Value AndAlso gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNOTEFLAG") = "Y" Then
                                    objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                                    arrParam.Add("tasktype")
                                    arrParam.Add("taskid")
                                    arrValue.Add("Task In")
                                    arrValue.Add(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID"))
                                    objDB.storeProcedureNonQuery("mark_read_task_note", arrParam, arrValue)
                                    NewTaskInNotes = NewTaskInNotes - 1
                                    objMain.trvTask.Refresh()
                                    objNote = New clsTaskManipulation()
                                    objNote.RefreshDataSource()
                                    objMain.setFocus()

                                End If
                                frm = New frmTaskNotes(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID"), "M"c, gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNAME"), gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"), False)
                                frm.ShowDialog()
                                frm.Dispose()
                            Case "Task Out"
                                If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "OWNERNOTEFLAG") IsNot DBNull.Value AndAlso gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "OWNERNOTEFLAG") = "Y" Then
                                    objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                                    arrParam.Add("tasktype")
                                    arrParam.Add("taskid")
                                    arrValue.Add("Task Out")
                                    arrValue.Add(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID"))
                                    objDB.storeProcedureNonQuery("mark_read_task_note", arrParam, arrValue)
                                    NewTaskOutNotes = NewTaskOutNotes - 1
                                    objMain.trvTask.Refresh()
                                    objNote = New clsTaskManipulation()
                                    objNote.RefreshDataSource()
                                    objMain.setFocus()
                                End If

                                Onotefrm = New frmTaskNotes(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID"), "O"c, gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNAME"), gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"), False)
                                Onotefrm.ShowDialog()
                                Onotefrm.Dispose()
                        End Select
                    Case "colFILEID"
                    Case Else
                        ' Stores the task id on objMain before the edit path runs; the shared
                        ' clsTaskManipulation calls are given only the status.
                        objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                        Select Case strTaskType
                            Case "Task In"
                                objNote = New clsTaskManipulation()
                                ' Only an unread incoming task runs mark_read_task and lowers
                                ' NewTasksIn. Outgoing and personal tasks go straight to EditTask
                                ' with the row's status.
                                If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "NEWTASKFLAG") = "Y" Then
                                    arrParam.Clear()
                                    arrValue.Clear()
                                    arrParam.Add("taskid")
                                    arrValue.Add(objMain.strTaskId)
                                    objDB.storeProcedureNonQuery("mark_read_task", arrParam, arrValue)
                                    objNote.RefreshDataSource()
                                    NewTasksIn = NewTasksIn - 1
                                    objMain.trvTask.Refresh()
                                End If
                                objNote.EditTask(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"))
                            Case "Task Out"
                                objNote = New clsTaskManipulation()
                                objNote.EditTask(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"))
                            Case "Personal"
                                objNote = New clsTaskManipulation()
                                objNote.EditTask(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"))
                        End Select
                        objMain.setFocus()
                End Select

            End If
            OptimizeMemory()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' The lists are replaced on every exit, so later callers start from empty parameter
            ' lists.
            arrParam = New ArrayList
            arrValue = New ArrayList
        End Try

    End Sub
    ''' <summary>
    ''' A left click on the FILEID cell of a row that has files opens the documents list under or
    ''' over the cell, filled from GET_TASK_DOCUMENTS. A click anywhere else hides and clears the
    ''' list. The click is ignored while the list is already showing.
    ''' </summary>
    Private Sub gdTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdTask.Click
        Try
            If DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(CType(e, System.Windows.Forms.MouseEventArgs)).Button = Windows.Forms.MouseButtons.Right Then Exit Sub
            If gvTask.FocusedColumn.Name = "colFILEID" And gvTask.CalcHitInfo(HitPoint).InRow And Not objMain.lbDocuments.Visible Then
                If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "FILEID") IsNot DBNull.Value Then
                    objMain.lbDocuments.Items.Clear()
                    objMain.documents.Clear()
                    ' The list is at least 200 px wide. A narrower column moves it left so the
                    ' right edges line up: a 50 px column gives X += 50 - 200, that is X - 150.
                    If gvTask.FocusedColumn.VisibleWidth <= 200 Then
                        objMain.lbDocuments.Width = 200
                        cellLocation.X += gvTask.FocusedColumn.VisibleWidth - 200
                    Else
                        objMain.lbDocuments.Width = gvTask.FocusedColumn.VisibleWidth
                    End If
                    objMain.lbDocuments.Location = cellLocation
                    arrParam = New ArrayList
                    arrValue = New ArrayList
                    arrParam.Add("TASKID")
                    arrValue.Add(gvTask.GetFocusedRowCellValue("TASKID"))
                    fbreader = objDB.storeProcedureReader("GET_TASK_DOCUMENTS", arrParam, arrValue)
                    Dim strFullPath As String

                    While fbreader.Read
                        strFullPath = GetPath(fbreader("fileid"), "N")
                        ' When GetPath returns the text "False>False", the path is rebuilt as
                        ' fileid, ">", "\" and the file name. For fileid 12 and "report.doc" that
                        ' gives "12>\report.doc", which passes "report.doc" and "12" to AddDocs.
                        If strFullPath = "False>False" Then
                            strFullPath = fbreader("fileid") & ">" & "\" & fbreader("filename")
                        End If

                        AddDocs(strFullPath.Substring(strFullPath.LastIndexOf("\") + 1), strFullPath.Substring(0, strFullPath.IndexOf(">")))
                    End While
                    objMain.lbDocuments.Visible = True
                End If
            End If
            ' Any click outside a FILEID cell of a row hides the list and empties
            ' objMain.documents, so the list and its parallel document ids stay the same length.
            If Not (gvTask.FocusedColumn.Name = "colFILEID" And gvTask.CalcHitInfo(HitPoint).InRow) Then
                objMain.lbDocuments.Visible = False
                objMain.lbDocuments.Items.Clear()
                objMain.documents.Clear()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            If fbreader IsNot Nothing Then fbreader.Close()
            ' Always closes the reader and disposes objDB.fbCmd, even when no documents were read.
            objDB.fbCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Adds one file to the documents list, choosing its icon from the extension and its checkout
    ''' state, and records folderId in objMain.documents so that item i of the list box matches
    ''' entry i of the documents list.
    ''' </summary>
    Private Sub AddDocs(ByVal Filename As String, ByVal folderId As String)
        Try
            Dim ext As String
            ' The extension runs from the last dot and includes it, so "a.b.pdf" gives ".pdf". A
            ' name without a dot passes the fixed text "Norvatro" to GetIconIDX instead.
            If InStr(Filename, ".") > 0 Then
                ext = Filename.Substring(Filename.LastIndexOf("."))
            Else
                ext = "Norvatro"
            End If
            ' The checkout checks use the text after the last "\" in folderId, or all of it when
            ' there is no backslash: "12" stays "12". Icon variant 1 means checked out by the
            ' current user and 2 checked out by someone else.
            If IsCheckOut(folderId.Substring(folderId.LastIndexOf("\") + 1)) Then
                If IsCheckoutByMe(folderId.Substring(folderId.LastIndexOf("\") + 1)) Then
                    objMain.lbDocuments.Items.Add(Filename, GetIconIDX(ext, 1, False))
                Else
                    objMain.lbDocuments.Items.Add(Filename, GetIconIDX(ext, 2, False))
                End If

            Else
                objMain.lbDocuments.Items.Add(Filename, GetIconIDX(ext))

            End If

            objMain.documents.Add(folderId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the press position first, so Click and DoubleClick can hit-test where the press
    ''' happened.
    ''' </summary>
    Private Sub gdTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdTask.MouseDown
        Try
            HitPoint.X = e.X
            HitPoint.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid: fills dtTask, binds it, styles the new columns and filters STATUS to "C"
    ''' or "D". Outside "Personal" it then reads the unread counters for the user and acknowledges
    ''' the alert with response_task_alert. Public so other code can refresh the grid.
    ''' </summary>
    Public Sub fillData()
        Try
            Call fillDataSource()
            gdTask.DataSource = dtTask
            Call customizeGridView()
            gvTask.Columns("TASKTITLE").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvTask.Columns("STATUS").FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo("[STATUS]='C' OR [STATUS]='D'", "")
            If gvTask.RowCount <> 0 Then

                gvTask.Columns("STATUS").FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo("[STATUS]='C' OR [STATUS]='D'", "")
            End If
            If strTaskType <> "Personal" Then
                arrParam.Clear()
                arrValue.Clear()
                arrParam.Add("userid")
                arrValue.Add(strUserId)

                ' The counters come from the first row of read_task_note_counters. "Task In" takes
                ' new tasks and note counts, "Task Out" only its note count. The tree is refreshed
                ' so it can show them.
                fbreader = objDB.storeProcedureReader("read_task_note_counters", arrParam, arrValue)
                fbreader.Read()
                arrParam.Clear()
                arrValue.Clear()
                arrParam.Add("userid")
                arrValue.Add(strUserId)

                Select Case strTaskType
                    Case "Task In"
                        NewTasksIn = fbreader("newtasksin")
                        NewTaskInNotes = fbreader("taskinnotes")
                        objMain.trvTask.Refresh()
                        ' After the clear, userid was added again, so response_task_alert receives
                        ' ["userid", "tasktype"] with the user id and the category.
                        arrParam.Add("tasktype")
                        arrValue.Add("Task In")

                    Case "Task Out"
                        NewTaskOutNotes = fbreader("taskoutnotes")
                        objMain.trvTask.Refresh()
                        arrParam.Add("tasktype")
                        arrValue.Add("Task Out")
                End Select
                ' The reader is closed before the next stored-procedure call runs; the Finally
                ' block closes it again in every case.
                fbreader.Close()
                objDB.storeProcedureNonQuery("response_task_alert", arrParam, arrValue)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            If fbreader IsNot Nothing Then fbreader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Enter edits the focused task, marking an unread incoming task as read first, as a double
    ''' click does. Delete removes the task outside "Task In" after confirmation. Nothing happens
    ''' when the grid has no rows.
    ''' </summary>
    Private Sub gvTask_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvTask.KeyDown
        Dim objEdit As clsTaskManipulation
        Dim frm As frmYesNo
        Dim objDelete As clsTaskManipulation
        Dim delRecurFrm As frmDeleteRecurrenceTask
        Dim objItem As DevExpress.XtraBars.BarItemLink
        Try
            If gvTask.RowCount = 0 Then
                Exit Sub
            ElseIf e.KeyCode = Keys.Enter Then
                objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                Select Case strTaskType
                    Case "Task In"
                        objEdit = New clsTaskManipulation()
                        If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "NEWTASKFLAG") = "Y" Then
                            arrParam.Clear()
                            arrValue.Clear()
                            arrParam.Add("taskid")
                            arrValue.Add(objMain.strTaskId)
                            objDB.storeProcedureNonQuery("mark_read_task", arrParam, arrValue)
                            objEdit.RefreshDataSource()
                            NewTasksIn = NewTasksIn - 1
                            objMain.trvTask.Refresh()
                        End If
                        objEdit.EditTask(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"))
                    Case "Task Out"
                        objEdit = New clsTaskManipulation()
                        objEdit.EditTask(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"))
                    Case "Personal"
                        objEdit = New clsTaskManipulation()
                        objEdit.EditTask(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS"))
                End Select
                objMain.setFocus()
            ElseIf e.KeyCode = Keys.Delete Then
                If strTaskType = "Task In" Then Exit Sub
                ' The delete checks read objMain.gvActiveView, not gvTask. A plain yes/no
                ' confirmation is used when RECURRENCE is null, when tree node 1 is selected or
                ' when STATUS is "D". Every other task opens the recurrence delete dialog instead.
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "RECURRENCE") Is DBNull.Value Or objMain.trvTask.Nodes(1).Selected Or objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "STATUS") = "D" Then
                    frm = New frmYesNo("Task", Nothing, Nothing, False, "")
                    frm.TopMost = True
                    If frm.ShowDialog = Windows.Forms.DialogResult.Yes Then
                        objDelete = New clsTaskManipulation()
                        objDelete.DeleteTask(False)
                    End If
                    frm.Dispose()
                Else
                    delRecurFrm = New frmDeleteRecurrenceTask
                    delRecurFrm.ShowDialog()
                    delRecurFrm.Dispose()
                End If
                ' Once the active view is empty, every toolbar item tagged "Task" is disabled
                ' except tbtnNewTask.
                If objMain.gvActiveView.RowCount = 0 Then
                    For Each objItem In objMain.tbMain.ItemLinks
                        If objItem.Item.Tag = "Task" And Not objItem.Item.Name = "tbtnNewTask" Then objItem.Item.Enabled = False
                    Next
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub


End Class
End Namespace
