' Shows one task list (Task In, Task Out or Personal, picked from the main tree's focused node) as
' a grid on the main form's selected tab page, loading rows through a stored procedure chosen by
' that type. The constructor builds the view and calls fillData, which loads dtTask, binds it and
' only then shapes the columns, because binding is what creates them. The mouse handlers share
' HitPoint: MouseDown and MouseUp record it, and Click and DoubleClick hit-test it. CustomDrawCell
' computes cellLocation, where Click opens the shared document list. The text of cmdSwitch is the
' current-or-filed mode that the switch, popup menu and toolbar code all read.
Option Explicit On

Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports GalbeRio


Namespace ZenvaVan
    ''' <summary>
    ''' One instance owns one tab page's grid. Its strTaskType is fixed at construction and drives
    ''' every branch that differs between Task In, Task Out and Personal.
    ''' </summary>
    Public Class clsTask
        ''' <summary>
        ''' Task type text taken from the focused tree node, e.g. "Task In". It is compared
        ''' literally with "Task In", "Task Out" and "Personal" throughout, so any other text
        ''' matches none of the Select Case branches.
        ''' </summary>
        Private strTaskType As String
        ''' <summary>
        ''' Rows bound to the grid. Each fillDataSource call replaces this table, and header clicks
        ''' in gdTask_MouseUp change the Sort of its DefaultView.
        ''' </summary>
        Private dtTask As New DataTable
        Private fbcomTask As New SqlClient.SqlCommand
        Private dsTask As DataSet
        Private fbdapTask As New SqlClient.SqlDataAdapter
        ''' <summary>
        ''' Shared brush. The title branch of gvTask_CustomDrawCell resets its Color, and bold text
        ''' in other columns is drawn with whatever Color it holds.
        ''' </summary>
        Private br As New SolidBrush(Color.Black)
        Friend WithEvents gvTask As New GridView
        Friend WithEvents gdTask As New GridControl
        ''' <summary>
        ''' Its Text doubles as the view mode: "Filed Tasks" means current tasks are shown and the
        ''' button offers filed ones, while "Current Tasks" means the filed view is active.
        ''' </summary>
        Friend WithEvents cmdSwitch As New SimpleButton
        Friend WithEvents popupMenu As DevExpress.XtraBars.PopupMenu
        ''' <summary>
        ''' Grid-relative point just above or below the focused row's file cell. It is computed
        ''' while painting and used by gdTask_Click to place the document list.
        ''' </summary>
        Private cellLocation As New Point
        Private imlTaskAttributes As ImageList
        Private imlTaskActions As ImageList
        Private tlbMain As DevExpress.XtraBars.Bar
        Private popupLocation As New Point
        ''' <summary>
        ''' Last mouse position over the grid, written by MouseDown and MouseUp and hit-tested by
        ''' Click and DoubleClick, which take no position from their own event arguments.
        ''' </summary>
        Private HitPoint As New Point
        Private folImagelist As New ImageList
        Dim idx As Int16 = -1
        Dim nidx As Integer = -1
        ''' <summary>
        ''' Handle of the focused row, kept so CustomDrawCell can paint that row's title in white.
        ''' </summary>
        Dim intGridFocusedRow As Integer

        Dim blnEventFlag As Boolean = True
        ''' <summary>
        ''' Parameter names and values for stored-procedure calls. Handlers set both to Nothing in
        ''' Finally, so each use must create new lists before adding to them.
        ''' </summary>
        Private arrParam As New ArrayList
        Private arrValue As New ArrayList

        ''' <summary>
        ''' Sets up a read-only view with no filtering, grouping, column moving or column menus, and
        ''' takes the task type from the focused tree node. It then names the selected tab page
        ''' after that type, puts the switch button, grid and shared document list on the page, and
        ''' loads data. Errors are logged, and shown only when show_error is set.
        ''' </summary>
        Public Sub New()
            Dim ds As New DataSet
            Try
                ' The shared document list resolves the image indices passed to it in AddDocs
                ' against this image list.
                objMain.lbDocuments.ImageList = objMain.imglstMain

                gvTask.OptionsSelection.EnableAppearanceFocusedCell = False
                ' Cells are read-only; changes go through the task editor opened by double-click
                ' or Enter.
                gvTask.OptionsBehavior.Editable = False
                gvTask.OptionsCustomization.AllowFilter = False
                gvTask.OptionsCustomization.AllowGroup = False
                gvTask.OptionsView.ShowFilterPanel = False
                gvTask.Appearance.GroupPanel.Font = New Font("Tahoma", 9.75, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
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
                gvTask.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder

                ' Keeps the text before the first "(" of the focused node's first column, then
                ' trims it. "Task In (3)" gives "Task In", and "Personal" with no "(" is kept
                ' whole.
                strTaskType = objMain.trvTask.FocusedNode(0).ToString.Substring(0, IIf(objMain.trvTask.FocusedNode(0).ToString.IndexOf("(") <> -1, objMain.trvTask.FocusedNode(0).ToString.IndexOf("("), objMain.trvTask.FocusedNode(0).ToString.Length)).Trim
                ' gvTask becomes the grid's main view, so the binding in fillData fills gvTask's
                ' columns.
                gdTask.MainView = gvTask
                gdTask.Size = New System.Drawing.Size(240, 176)
                gdTask.Dock = DockStyle.Fill
                gdTask.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gvTask})

                ' The selected page becomes this list's page: its caption, tooltip and tag (e.g.
                ' "<Task In>") all carry the task type.
                objMain.tcmain.SelectedTabPage.Text = strTaskType
                objMain.tcmain.SelectedTabPage.Tag = "<" & strTaskType & ">"
                objMain.tcmain.SelectedTabPage.Tooltip = strTaskType
                objMain.tcmain.SelectedTabPage.Controls.Add(cmdSwitch)
                objMain.tcmain.SelectedTabPage.Controls.Add(gdTask)
                ' Adding the shared lbDocuments here moves it onto this page above the grid, so
                ' the one list sits on whichever task page was built last.
                objMain.tcmain.SelectedTabPage.Controls.Add(objMain.lbDocuments)
                objMain.lbDocuments.Location = New System.Drawing.Point(10, 25)
                objMain.lbDocuments.BringToFront()
                cmdSwitch.Appearance.Font = New Font("Tahoma", 9.75, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                cmdSwitch.Appearance.Options.UseFont = True
                ' The button is placed 140 px in from the page's right edge and is 120 px wide,
                ' leaving a 20 px margin. It is anchored top-right so it keeps that offset when
                ' the page resizes.
                cmdSwitch.Location = New System.Drawing.Point(objMain.tcmain.SelectedTabPage.Width - 140, 7)
                cmdSwitch.Size = New System.Drawing.Size(120, 24)
                cmdSwitch.BringToFront()
                cmdSwitch.Text = "Filed Tasks"
                cmdSwitch.Anchor = AnchorStyles.Top Or AnchorStyles.Right
                ' Runs after the grid is docked on the page; customizeGridView's widths are
                ' fractions of gdTask.Width at that moment.
                fillData()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                ' Clears fbcomTask's parameters and disposes the local data set whether or not
                ' loading failed.
                fbcomTask.Parameters.Clear()
                ds.Dispose()
            End Try
        End Sub
        ''' <summary>
        ''' Creates an empty table with one column for each field the reader's schema describes,
        ''' taking each column's name and type argument from fixed positions of the schema row. It
        ''' then attaches the view to the grid and reapplies the column settings. If anything
        ''' throws, the error is logged and the function returns Nothing.
        ''' </summary>
        Private Function getSchema(ByRef sqlReader As SqlClient.SqlDataReader) As DataTable
            Dim schemaTable As DataTable
            Dim tblTemp As New DataTable
            Dim tblSchema As DataTable
            Dim row As DataRow
            Try
                schemaTable = sqlReader.GetSchemaTable
                For Each row In schemaTable.Rows
                    tblTemp.Columns.Add(row(0), row(5))
                Next row
                gvTask.GridControl = gdTask
                customizeGridView()
                tblSchema = tblTemp
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
            Return tblSchema
        End Function
        ''' <summary>
        ''' Sets captions, visibility and widths by DevExpress column name, which is "col" plus the
        ''' field name. Any column not named in a Case is hidden. Sorting is turned off on every
        ''' column, because ordering comes from dtTask.DefaultView in gdTask_MouseUp.
        ''' </summary>
        Private Sub customizeGridView()
            Try
                Dim col As GridColumn
                For Each col In gvTask.Columns
                    col.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                    Select Case col.Name
                        Case "colTASKTITLE"
                            col.Caption = "Task"
                            col.Visible = True
                            ' The title takes 45% of the grid width minus 3 px, or 55% minus 5 px
                            ' for Personal: a 1000 px grid gives 447 or 545.
                            If strTaskType <> "Personal" Then
                                col.Width = CInt(gdTask.Width() * 0.45) - 3
                            Else
                                col.Width = CInt(gdTask.Width() * 0.55) - 5
                            End If
                        Case "colCREATIONDATE"
                            col.Caption = "Creation Date"
                            col.Visible = True
                            col.Width = 100
                            ' The fixed 100 above is immediately replaced by a share of the grid
                            ' width, and the Double product is converted to Integer on assignment.
                            ' A 1000 px grid gives 0.15 × 1000 = 150, or 200 for Personal.
                            If strTaskType <> "Personal" Then
                                col.Width = (gdTask.Width() * 0.15)
                            Else
                                col.Width = (gdTask.Width() * 0.2)
                            End If
                        Case "colDUEDATE"
                            col.Caption = "Due Date"
                            col.Visible = True
                            col.Width = 100
                            If strTaskType <> "Personal" Then
                                col.Width = (gdTask.Width() * 0.15)
                            Else
                                col.Width = (gdTask.Width() * 0.2)
                            End If

                        Case "colUSERNAME"
                            ' Inbound tasks show who assigned them; Task Out and Personal both get
                            ' "Assigned to".
                            If strTaskType = "Task In" Then
                                col.Caption = "Assigned by"
                            Else
                                col.Caption = "Assigned to"
                            End If
                            col.Width = (gdTask.Width() * 0.18)
                            col.Visible = True
                        ' Both flag columns share a blank caption and 5% width. Visibility is set
                        ' by field name so only the flag for the current direction shows:
                        ' USERNOTEFLAG for Task In, OWNERNOTEFLAG for Task Out. For any other type
                        ' their visibility is left as it was.
                        Case "colOWNERNOTEFLAG", "colUSERNOTEFLAG"
                            col.Caption = " "
                            col.Width = (gdTask.Width() * 0.05)
                            If strTaskType = "Task In" Then
                                gvTask.Columns("USERNOTEFLAG").Visible = True
                                gvTask.Columns("OWNERNOTEFLAG").Visible = False
                            ElseIf strTaskType = "Task Out" Then
                                gvTask.Columns("USERNOTEFLAG").Visible = False
                                gvTask.Columns("OWNERNOTEFLAG").Visible = True
                            End If

                        ' Narrow icon column for attached files; the caption and tooltip are blank
                        ' so only the painted icon shows.
                        Case "colFILEID"
                            col.Caption = " "
                            col.Visible = True
                            col.Width = 25
                            col.ToolTip = " "
                        Case Else
                            col.Visible = False
                    End Select
                Next
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Loads dtTask from the stored procedure matching strTaskType, passing the current user
        ''' id. It then names the table after the type and sets the group panel text for the current
        ''' view. For an unrecognised type no query runs and dtTask keeps its previous table.
        ''' </summary>
        Private Sub fillDataSource()
            Dim collDBParams As New ArrayList()
            Dim collDBValues As New ArrayList()
            Try
                Select Case strTaskType
                    Case "Task In"
                        collDBParams.Add("USERID")
                        collDBValues.Add(strUserId)
                        dtTask = objDB.storeProcedureDataTable("FILL_IN_TASKS", collDBParams, collDBValues, Nothing)
                        dtTask.TableName = "Task In"
                        gvTask.GroupPanelText = "Task In: Current Tasks"

                    Case "Task Out"
                        collDBParams.Add("userid")
                        collDBValues.Add(strUserId)
                        dtTask = objDB.storeProcedureDataTable("FILL_OUT_TASKS", collDBParams, collDBValues, Nothing)
                        dtTask.TableName = "Task Out"
                        gvTask.GroupPanelText = "Task Out: Current Tasks"

                    Case "Personal"
                        collDBParams.Add("userid")
                        collDBValues.Add(strUserId)
                        dtTask = objDB.storeProcedureDataTable("FILL_PERSONAL_TASKS", collDBParams, collDBValues, Nothing)
                        dtTask.TableName = "Personal"
                        gvTask.GroupPanelText = "Personal: Current Tasks"
                End Select
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                collDBParams = Nothing
                collDBValues = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Replaces the grid's drawing for some cells. A branch that sets e.Handled = True draws
        ''' the cell itself; a branch that leaves it False lets the grid draw normally. The STATUS,
        ''' PRIORITY, NEWTASKFLAG and note-flag values of each row decide colour, weight and icons.
        ''' </summary>
        Private Sub gvTask_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles gvTask.CustomDrawCell
            Try
                Dim dr As Rectangle = e.Bounds
                ' The text area starts 16 px right of the cell so a 16×16 icon fits at its left;
                ' branches without an icon widen it back.
                Dim r As New RectangleF(dr.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
                Dim sf As New StringFormat
                sf.FormatFlags = StringFormatFlags.NoWrap
                sf.Trimming = StringTrimming.EllipsisCharacter
                Select Case e.Column.Name
                    Case "colTASKTITLE"
                        Dim fnt As Font = e.Appearance.Font
                        ' Rows whose STATUS is not "C" are grey. "C" rows are black, or white on
                        ' the focused row tracked by intGridFocusedRow, and Task In rows with
                        ' NEWTASKFLAG "Y" are drawn bold.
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

                        ' Custom drawing applies only while the caption is "Task", as set by
                        ' customizeGridView. A high-priority row gets the first attribute image
                        ' before its text.
                        If e.Column.Caption = "Task" Then
                            If gvTask.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                                e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(0), New Rectangle(dr.X, dr.Y, 16, 16))
                            End If

                            ' The cell value is blanked and the display text is drawn by hand,
                            ' without wrapping and with an ellipsis when it is too long. Handled
                            ' then stops the grid from drawing the cell again.
                            e.CellValue = ""
                            e.Graphics.DrawString(e.DisplayText, fnt, br, r, sf)
                            e.Handled = True
                        End If
                        ' Only a bold font created above is disposed; the appearance font is left
                        ' alone.
                        If fnt IsNot e.Appearance.Font Then fnt.Dispose()
                    Case "colOWNERNOTEFLAG", "colUSERNOTEFLAG"
                        ' Task In rows show the USERNOTEFLAG icon, and all other types the
                        ' OWNERNOTEFLAG icon. "Y" draws the third attribute image and any other
                        ' non-null value the fourth. A null flag falls through to the grid's
                        ' default drawing.
                        If strTaskType = "Task In" Then
                            If gvTask.GetRowCellValue(e.RowHandle, "USERNOTEFLAG") IsNot DBNull.Value Then
                                If gvTask.GetRowCellValue(e.RowHandle, "USERNOTEFLAG") = "Y" Then
                                    ' Icons are centred horizontally. A 49 px cell gives (49 - 16)
                                    ' / 2 = 16.5, which CInt rounds to even (16), so the icon
                                    ' starts 16 px in.
                                    e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(2), New Rectangle(dr.X + CInt((dr.Width - 16) / 2), e.Bounds.Y, 16, 16))
                                Else
                                    e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(3), New Rectangle(dr.X + CInt((dr.Width - 16) / 2), e.Bounds.Y, 16, 16))
                                End If
                                e.Handled = True
                            End If
                        Else
                            If gvTask.GetRowCellValue(e.RowHandle, "OWNERNOTEFLAG") IsNot DBNull.Value Then
                                If gvTask.GetRowCellValue(e.RowHandle, "OWNERNOTEFLAG") = "Y" Then
                                    e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(2), New Rectangle(dr.X + CInt((dr.Width - 16) / 2), e.Bounds.Y, 16, 16))
                                Else
                                    e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(3), New Rectangle(dr.X + CInt((dr.Width - 16) / 2), e.Bounds.Y, 16, 16))
                                End If
                                e.Handled = True
                            End If
                        End If
                    Case "colFILEID"
                        ' A non-null FILEID gets the fifth attribute image centred in the cell; a
                        ' null one leaves default drawing.
                        If gvTask.GetRowCellValue(e.RowHandle, "FILEID") IsNot DBNull.Value Then
                            e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(4), New Rectangle(dr.X + CInt((dr.Width - 16) / 2), e.Bounds.Y, 16, 16))
                            e.Handled = True
                        End If
                        ' While painting the focused row, work out where lbDocuments should open:
                        ' below the cell, or above it if it would run past the grid's bottom. With
                        ' the grid at Y 0 and 400 px high, a cell bottom of 350 and a 100 px list
                        ' give 400 < 450, so the list opens at the cell top minus 100.
                        If e.RowHandle = gvTask.FocusedRowHandle Then
                            cellLocation.X = e.Bounds.X
                            If (gdTask.Location.Y + gdTask.Height) < (e.Bounds.Bottom + objMain.lbDocuments.Height()) Then
                                cellLocation.Y = e.Bounds.Top - objMain.lbDocuments.Height()
                            Else
                                cellLocation.Y = e.Bounds.Bottom
                            End If
                        End If
                    Case Else
                        ' Plain columns have no icon, so the 16 px inset is undone.
                        r.X = r.X - 16
                        r.Width = r.Width + 16
                        ' Non-"C" rows are drawn grey, and unread Task In rows are drawn bold with
                        ' the shared brush. Any other row keeps the grid's own drawing.
                        If gvTask.GetRowCellValue(e.RowHandle, "STATUS") <> "C" Then
                            e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Gray, r, sf)
                            e.Handled = True
                        ElseIf gvTask.GetRowCellValue(e.RowHandle, "NEWTASKFLAG") = "Y" And strTaskType = "Task In" Then
                            Dim f As New Font(e.Appearance.Font, FontStyle.Bold)
                            e.Graphics.DrawString(e.DisplayText, f, br, r, sf)
                            e.Handled = True
                            f.Dispose()
                        End If
                End Select
                sf.Dispose()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Draws the "Switch To:" label 215 px from the group panel's right edge and 9 px down, to
        ''' the left of cmdSwitch. Handled suppresses the panel's default drawing.
        ''' </summary>
        Private Sub gvTask_CustomDrawGroupPanel(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles gvTask.CustomDrawGroupPanel

            Try
                e.Graphics.DrawString("Switch To:", e.Appearance.Font, e.Appearance.GetForeBrush(e.Cache), e.Bounds.Width - 215, e.Bounds.Y + 9)
                e.Handled = True
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Keeps the main toolbar in step with the newly focused row. Link 3 offers the opposite of
        ''' the row's priority and link 4 the opposite completion action. The priority button is
        ''' disabled for "D" rows and enabled for "C" rows unless the tree node is inbound. Rows
        ''' with any other STATUS leave the toolbar unchanged.
        ''' </summary>
        Public Sub gvTask_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvTask.FocusedRowChanged

            Try
                ' Stored for gvTask_CustomDrawCell, which paints this row's title in white.
                intGridFocusedRow = gvTask.FocusedRowHandle
                Dim strStatus As Object = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")
                If strStatus = "D" Then
                    ' High-priority rows get image 6 and the caption "Normal"; normal rows get
                    ' image 2 and "High", so the button always offers the switch.
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                            objMain.tbMain.ItemLinks(3).Item.Caption = "Normal"
                            objMain.tbMain.ItemLinks(3).Item.Hint = "Normal Priority"
                        Case "N"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                            objMain.tbMain.ItemLinks(3).Item.Caption = "High"
                            objMain.tbMain.ItemLinks(3).Item.Hint = "High Priority"
                    End Select

                    objMain.tbMain.ItemLinks(4).Item.Glyph = objMain.imglstTaskActions.Images(7)
                    objMain.tbMain.ItemLinks(4).Item.Caption = "Pending"
                    objMain.tbMain.ItemLinks(4).Item.Hint = "Mark Pending"
                    objMain.tbtnPriority.Enabled = False
                ElseIf strStatus = "C" Then
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                            objMain.tbMain.ItemLinks(3).Item.Caption = "Normal"
                            objMain.tbMain.ItemLinks(3).Item.Hint = "Normal Priority"
                        Case "N"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                            objMain.tbMain.ItemLinks(3).Item.Caption = "High"
                            objMain.tbMain.ItemLinks(3).Item.Hint = "High Priority"
                    End Select

                    objMain.tbMain.ItemLinks(4).Item.Glyph = objMain.imglstTaskActions.Images(3)
                    objMain.tbMain.ItemLinks(4).Item.Caption = "Completed"
                    objMain.tbMain.ItemLinks(4).Item.Hint = "Mark Completed"
                    ' Characters 5 and 6 of the node text decide: "Task In (2)" gives "In", "Task
                    ' Out" gives "Ou" and "Personal" gives "na". Only inbound tasks therefore keep
                    ' the priority button off.
                    If objMain.trvTask.FocusedNode(0).ToString.Substring(5, 2) <> "In" Then
                        objMain.tbtnPriority.Enabled = True
                    End If
                End If
                ' Moving to another row closes any open document list and empties its parallel
                ' documents collection.
                If objMain.lbDocuments.Visible Then
                    objMain.lbDocuments.Visible = False
                    objMain.lbDocuments.Items.Clear()
                    objMain.documents.Clear()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Toggles between the current and filed views by replacing the STATUS column filter. The
        ''' button text names the view the next click will show. Changing the filter also raises
        ''' ColumnFilterChanged, so gvTask_TopRowChanged runs as well.
        ''' </summary>
        Private Sub cmdSwitch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSwitch.Click
            Try
                Dim fi As New ColumnFilterInfo("F")
                If cmdSwitch.Text = "Filed Tasks" Then
                    cmdSwitch.Text = "Current Tasks"
                    objMain.tbtnFileTask.Caption = "Unfile Task"
                    ' The filed view shows only STATUS "F". Every task button is disabled, then
                    ' File (captioned "Unfile Task") and Delete are re-enabled only when the
                    ' filtered view has rows.
                    gvTask.Columns("STATUS").FilterInfo = New ColumnFilterInfo("[STATUS]='F'", "")
                    objMain.tbtnFileTask.Glyph = objMain.imglstTaskActions.Images(9)
                    objMain.tbtnNewTask.Enabled = False
                    objMain.tbtnEditTask.Enabled = False
                    objMain.tbtnDeleteTask.Enabled = False
                    objMain.tbtnFileTask.Enabled = False
                    objMain.tbtnMarkDone.Enabled = False
                    objMain.tbtnPriority.Enabled = False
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
                    ' The current view restores the same "C" or "D" filter that fillData applies,
                    ' and setToolBar resets the task buttons.
                    gvTask.Columns("STATUS").FilterInfo = New ColumnFilterInfo("[STATUS]='C' OR [STATUS]='D'", "")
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
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Bound to GotFocus and ColumnFilterChanged. It records the focused handle and refreshes
        ''' only the glyphs of toolbar links 3 and 4, using the same image choices as
        ''' gvTask_FocusedRowChanged; captions, hints and the priority button are untouched.
        ''' </summary>
        Private Sub gvTask_TopRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvTask.GotFocus, gvTask.ColumnFilterChanged
            ' This event primarily fires when a user switches to a particular task type. The task type could switch and the view could be filtered based on the last chosen status filter by user.
            Try
                intGridFocusedRow = gvTask.FocusedRowHandle
                Dim strStatus As Object = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")
                If strStatus = "D" Then
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                        Case "N"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                    End Select

                    objMain.tbMain.ItemLinks(4).Item.Glyph = objMain.imglstTaskActions.Images(7)
                ElseIf strStatus = "C" Then
                    Select Case gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(6)
                        Case "N"
                            objMain.tbMain.ItemLinks(3).Item.Glyph = objMain.imglstTaskActions.Images(2)
                    End Select

                    objMain.tbMain.ItemLinks(4).Item.Glyph = objMain.imglstTaskActions.Images(3)
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' A left click on the Task or Due Date header re-sorts the bound DataView, since grid
        ''' sorting is off. A right click on a row or on empty grid area sets up and shows the main
        ''' form's task popup. A right click on a header or the group panel shows nothing.
        ''' </summary>
        Private Sub gdTask_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdTask.MouseUp
            Try
                ' Static locals keep each toggle between calls for this instance. The first click
                ' on a header sorts that column ascending and the next descending.
                Static blnPriorityAsc As Boolean = True
                Static blnDueDateAsc As Boolean = True
                If e.Button = MouseButtons.Left Then
                    If gvTask.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then
                        If gvTask.CalcHitInfo(New Point(e.X, e.Y)).Column.Name = "colTASKTITLE" Then
                            If blnPriorityAsc = True Then
                                ' STATUS is always the primary sort key, so each status stays
                                ' together; the other of priority and due date breaks ties.
                                dtTask.DefaultView.Sort = "status,priority,duedate"
                                blnPriorityAsc = False
                            Else
                                dtTask.DefaultView.Sort = "status,priority desc,duedate"
                                blnPriorityAsc = True
                            End If
                        End If
                        If gvTask.CalcHitInfo(New Point(e.X, e.Y)).Column.Name = "colDUEDATE" Then
                            If blnDueDateAsc = True Then
                                dtTask.DefaultView.Sort = "status,duedate,priority"
                                blnDueDateAsc = False
                            Else
                                dtTask.DefaultView.Sort = "status,duedate desc,priority"
                                blnDueDateAsc = True
                            End If
                        End If
                    End If
                ElseIf e.Button = MouseButtons.Right Then
                    'get the menu items from the menu
                    If gvTask.CalcHitInfo(New Point(e.X, e.Y)).InGroupPanel Or gvTask.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then
                        ' Leaving here skips the HitPoint update at the end; MouseDown has already
                        ' recorded the position.
                        Exit Sub
                    Else
                        ' Popup link 3 offers the opposite of the row's priority, and link 4 the
                        ' opposite completion action, mirroring the toolbar.
                        If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "PRIORITY") = "H" Then
                            objMain.popTask.ItemLinks(3).Item.Caption = "Normal Priority"
                            objMain.popTask.ItemLinks(3).ImageIndex = 35
                        Else
                            objMain.popTask.ItemLinks(3).Item.Caption = "High Priority"
                            objMain.popTask.ItemLinks(3).ImageIndex = 43
                        End If
                        If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS") = "D" Then
                            objMain.popTask.ItemLinks(4).Item.Caption = "Mark Pending"
                            objMain.popTask.ItemLinks(4).ImageIndex = 49
                        Else
                            objMain.popTask.ItemLinks(4).Item.Caption = "Mark Completed"
                            objMain.popTask.ItemLinks(4).ImageIndex = 42
                        End If
                        'try to enable all the menu items.

                        If cmdSwitch.Text = "Filed Tasks" Then
                            ' In the current view, Task In tasks can only be edited or marked done
                            ' from the menu. Other types enable every item, with File captioned
                            ' "File Task". A "D" row then loses the priority item.
                            For Each item As DevExpress.XtraBars.BarItemLink In objMain.popTask.ItemLinks
                                If strTaskType = "Task In" Then
                                    If item.Item.Name = "miEditTask" Or item.Item.Name = "miMarkDone" Then
                                        item.Item.Enabled = True
                                    Else
                                        item.Item.Enabled = False
                                    End If

                                Else
                                    If item.Item.Name = "miFileTask" Then
                                        item.Item.Caption = "File Task"
                                    End If
                                    item.Item.Enabled = True
                                End If
                            Next
                            If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS") = "D" Then
                                objMain.popTask.ItemLinks(3).Item.Enabled = False
                            End If
                        Else
                            ' In the filed view everything is disabled except, for types other
                            ' than Task In, Delete and File captioned "Unfile Task".
                            For Each item As DevExpress.XtraBars.BarItemLink In objMain.popTask.ItemLinks
                                If strTaskType = "Task In" Then
                                    item.Item.Enabled = False
                                Else
                                    item.Item.Enabled = False
                                    If item.Item.Name = "miFileTask" Or item.Item.Name = "miDeleteTask" Then
                                        item.Item.Enabled = True
                                        If item.Item.Name = "miFileTask" Then
                                            item.Item.Caption = "Unfile Task"
                                        End If
                                    End If

                                End If
                            Next
                        End If
                        ' A right click on a row shows the menu as set up above. On empty grid
                        ' area the settings are overridden: in the current view only New Task
                        ' stays usable, and only for types other than Task In; in the filed view
                        ' every item is disabled.
                        If gvTask.CalcHitInfo(New Point(e.X, e.Y)).InRow Then

                            objMain.popTask.ShowPopup(Control.MousePosition)
                        Else
                            If cmdSwitch.Text = "Filed Tasks" Then
                                For Each item As DevExpress.XtraBars.BarItemLink In objMain.popTask.ItemLinks
                                    If item.Item.Name = "miNewTask" AndAlso strTaskType <> "Task In" Then
                                        item.Item.Enabled = True
                                    Else
                                        If item.Item.Name = "miFileTask" Then
                                            item.Item.Caption = "File Task"
                                        End If
                                        item.Item.Enabled = False
                                    End If
                                Next
                            Else
                                For Each item As DevExpress.XtraBars.BarItemLink In objMain.popTask.ItemLinks
                                    If item.Item.Name = "miFileTask" Then
                                        item.Item.Caption = "Unfile Task"
                                    End If
                                    item.Item.Enabled = False
                                Next
                            End If
                            objMain.popTask.ShowPopup(Control.MousePosition)
                        End If
                    End If
                End If

                HitPoint.X = e.X
                HitPoint.Y = e.Y
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Opens what the double-clicked cell stands for, judged by the focused column and
        ''' HitPoint. A note-flag cell opens the notes dialog, first marking unread notes read. The
        ''' file cell does nothing here, and any other cell opens the task editor. Right-button
        ''' double clicks and clicks outside rows are ignored.
        ''' </summary>
        Private Sub gdTask_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdTask.DoubleClick
            Try
                If DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Button = MouseButtons.Right Then
                    Exit Sub
                End If
                If gvTask.RowCount <> 0 And gvTask.CalcHitInfo(HitPoint).InRow Then
                    ' New lists are needed because the Finally below sets both fields to Nothing.
                    arrParam = New ArrayList
                    arrValue = New ArrayList
                    Select Case gvTask.FocusedColumn.Name
                        Case "colOWNERNOTEFLAG", "colUSERNOTEFLAG"
                            Select Case strTaskType
                                Case "Task In"
                                    If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNOTEFLAG") IsNot DBNull.Value Then
                                        ' An unread note ("Y") is marked read through
                                        ' mark_read_task_note with the type and task id. The
                                        ' indicators, notify icon, tree and data source are then
                                        ' refreshed before the dialog opens.
                                        If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNOTEFLAG") = "Y" Then
                                            objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                                            arrParam.Add("tasktype")
                                            arrParam.Add("taskid")
                                            arrValue.Add("Task In")
                                            arrValue.Add(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID"))
                                            objDB.storeProcedureNonQuery("mark_read_task_note", arrParam, arrValue)
                                            GetTaskIndicators()
                                            CheckNotifyIcon()
                                            objMain.trvTask.Refresh()
                                            Dim task As New clsTaskManipulation(Nothing, Nothing)
                                            task.RefreshDataSource()
                                            objMain.setFocus()
                                        End If
                                    End If
                                    ' The notes dialog opens for Task In with mode "M" and for
                                    ' Task Out with mode "O". Personal has no branch, so nothing
                                    ' opens for it.
                                    Dim fn As New frmTaskNotes(CStr(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")), "M"c, CStr(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNAME")), CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")), False)
                                    fn.ShowDialog()
                                    fn.Dispose()
                                Case "Task Out"
                                    If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "OWNERNOTEFLAG") IsNot DBNull.Value Then
                                        If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "OWNERNOTEFLAG") = "Y" Then
                                            objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                                            arrParam.Add("tasktype")
                                            arrParam.Add("taskid")
                                            arrValue.Add("Task Out")
                                            arrValue.Add(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID"))
                                            objDB.storeProcedureNonQuery("mark_read_task_note", arrParam, arrValue)
                                            GetTaskIndicators()
                                            CheckNotifyIcon()
                                            objMain.trvTask.Refresh()
                                            Dim task As New clsTaskManipulation(Nothing, Nothing)
                                            task.RefreshDataSource()
                                            objMain.setFocus()
                                        End If
                                    End If
                                    Dim fn As New frmTaskNotes(CStr(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")), "O"c, CStr(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "USERNAME")), CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")), False)
                                    fn.ShowDialog()
                                    fn.Dispose()
                            End Select
                        ' File cells are handled by a single click in gdTask_Click.
                        Case "colFILEID"
                        Case Else
                            objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                            Select Case strTaskType
                                Case "Task In"
                                    Dim task As New clsTaskManipulation(Nothing, Nothing)
                                    ' Unread inbound tasks are first marked read through
                                    ' mark_read_task, then the data and indicators are refreshed.
                                    If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "NEWTASKFLAG") = "Y" Then
                                        arrParam.Clear()
                                        arrValue.Clear()
                                        arrParam.Add("taskid")
                                        arrValue.Add(objMain.strTaskId)
                                        objDB.storeProcedureNonQuery("mark_read_task", arrParam, arrValue)
                                        task.RefreshDataSource()
                                        GetTaskIndicators()
                                        CheckNotifyIcon()
                                        objMain.trvTask.Refresh()
                                    End If
                                    ' If the taskrouting query returns anything other than "-1",
                                    ' that status is written into the grid row and its first
                                    ' character is passed to EditTask. Otherwise the row's own
                                    ' STATUS is used. Single quotes in the id are doubled so they
                                    ' stay inside the SQL literal.
                                    Dim nextStatus As String = CStr(objDB.cmdExecuteScalar("select status from taskrouting where taskid='" & Replace(objMain.strTaskId, "'", "''") & "'", False))
                                    If nextStatus <> "-1" Then
                                        gvTask.SetRowCellValue(gvTask.FocusedRowHandle, "STATUS", nextStatus)
                                        task.EditTask(CChar(nextStatus))
                                    Else
                                        task.EditTask(CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")))
                                    End If
                                Case "Task Out"
                                    Dim task As New clsTaskManipulation(Nothing, Nothing)
                                    Dim nextStatus As String = CStr(objDB.cmdExecuteScalar("select status from taskrouting where taskid='" & Replace(objMain.strTaskId, "'", "''") & "'", False))
                                    If nextStatus <> "-1" Then
                                        gvTask.SetRowCellValue(gvTask.FocusedRowHandle, "STATUS", nextStatus)
                                        task.EditTask(CChar(nextStatus))
                                    Else
                                        task.EditTask(CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")))
                                    End If
                                Case "Personal"
                                    Dim task As New clsTaskManipulation(Nothing, Nothing)
                                    task.EditTask(CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")))

                            End Select
                            objMain.setFocus()
                    End Select
                End If
                ' Runs on every path that reaches here, including when nothing was opened; Exit
                ' Sub still passes through Finally.
                OptimizeMemory()
                Exit Sub
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                arrParam = Nothing
                arrValue = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Shows or hides the document list under the focused task's file cell. It opens only when
        ''' a left click lands on a row's file cell while the list is hidden and FILEID is not null.
        ''' Any click elsewhere closes and empties it, and a click on the file cell while it is open
        ''' leaves it open.
        ''' </summary>
        Private Sub gdTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdTask.Click
            Dim dtableDocuments As New DataTable
            Try
                If DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Button = MouseButtons.Right Then
                    Exit Sub
                End If
                Dim strPath As String
                Dim i As Integer

                If gvTask.FocusedColumn.Name = "colFILEID" And _
                        gvTask.CalcHitInfo(HitPoint).InRow And objMain.lbDocuments.Visible = False _
                        AndAlso gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "FILEID") IsNot DBNull.Value Then
                    objMain.lbDocuments.Items.Clear()
                    objMain.documents.Clear()
                    ' The list is at least 200 px wide, otherwise as wide as the file column.
                    If gvTask.FocusedColumn.VisibleWidth <= 200 Then
                        objMain.lbDocuments.Width = 200
                    Else
                        objMain.lbDocuments.Width = gvTask.FocusedColumn.VisibleWidth
                    End If
                    ' cellLocation was computed by CustomDrawCell when the focused row was
                    ' painted.
                    objMain.lbDocuments.Location = cellLocation
                    arrParam = New ArrayList
                    arrValue = New ArrayList
                    arrParam.Add("TASKID")
                    arrValue.Add(gvTask.GetFocusedRowCellValue("TASKID"))
                    dtableDocuments = objDB.storeProcedureDataTable("GET_TASK_DOCUMENTS", arrParam, arrValue, Nothing)
                    For i = 0 To dtableDocuments.Rows.Count - 1
                        ' Each path is split at its first ">" and last "\". When GetPath yields
                        ' "False>False", the entry is rebuilt from FILEID, ">\" and FILENAME.
                        ' FILEID 123 with report.doc gives "123>\report.doc", so the list shows
                        ' "report.doc" and documents gets "123".
                        strPath = GetPath(CStr(dtableDocuments.Rows(i)("FILEID")), "N")
                        If strPath = "False>False" Then
                            strPath = dtableDocuments.Rows(i)("FILEID") & ">\" & dtableDocuments.Rows(i)("FILENAME")
                        End If
                        AddDocs(strPath.Substring(strPath.LastIndexOf("\") + 1), strPath.Substring(0, strPath.IndexOf(">")))
                    Next
                    objMain.lbDocuments.Visible = True

                End If
                ' Any click not on a row's file cell closes the list and empties both collections,
                ' keeping them in step.
                If Not (gvTask.FocusedColumn.Name = "colFILEID" And _
                      gvTask.CalcHitInfo(HitPoint).InRow) Then
                    objMain.lbDocuments.Visible = False
                    objMain.lbDocuments.Items.Clear()
                    objMain.documents.Clear()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                ' The table and objDB's shared command are disposed on every path, including early
                ' exits.
                dtableDocuments.Dispose()
                objDB.sqlcmd.Dispose()
            End Try
        End Sub
        ''' <summary>
        ''' Adds one document to the list with an icon chosen by its extension and checkout state.
        ''' Its id is appended to objMain.documents at the same position, so list item i and
        ''' documents(i) describe the same file.
        ''' </summary>
        Private Sub AddDocs(ByVal Filename As String, ByVal folderId As String)
            Try
                Dim FileType As String
                ' The extension is everything from the last dot, dot included: "a.b.pdf" gives
                ' ".pdf". A name without a dot uses "Noext".
                If InStr(Filename, ".") > 0 Then
                    FileType = Filename.Substring(Filename.LastIndexOf("."))
                Else
                    FileType = "Noext"
                End If

                ' Only the part of folderId after its last "\" is checked; an id without "\" is
                ' used whole. Icon variant 1 is used when IsCheckoutByMe is true and variant 2
                ' otherwise.
                If IsCheckOut(folderId.Substring(folderId.LastIndexOf("\") + 1)) Then
                    If IsCheckoutByMe(folderId.Substring(folderId.LastIndexOf("\") + 1)) Then
                        objMain.lbDocuments.Items.Add(Filename, GetIconIDX(FileType, 1, False))
                    Else
                        objMain.lbDocuments.Items.Add(Filename, GetIconIDX(FileType, 2, False))
                    End If

                Else
                    objMain.lbDocuments.Items.Add(Filename, GetIconIDX(FileType))
                End If
                objMain.documents.Add(folderId)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Click fires before MouseUp, so the position recorded here is the one Click and
        ''' DoubleClick test.
        ''' </summary>
        Private Sub gdTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdTask.MouseDown
            Try
                HitPoint.X = e.X
                HitPoint.Y = e.Y
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Loads rows, binds them, then shapes the columns; customizeGridView must follow the
        ''' DataSource assignment because binding creates the columns it configures. The STATUS
        ''' filter starts on current tasks ("C" or "D"), and the file column is forced to the first
        ''' position at 25 px. Task indicators are refreshed for every type except Personal.
        ''' </summary>
        Public Sub fillData()
            Dim ds As New DataTable
            Try
                fillDataSource()
                gdTask.DataSource = dtTask
                customizeGridView()
                gvTask.Columns("TASKTITLE").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                gvTask.Columns("STATUS").FilterInfo = New ColumnFilterInfo("[STATUS]='C' OR [STATUS]='D'", "")
                If gvTask.RowCount <> 0 Then
                    gvTask.Columns("STATUS").FilterInfo = New ColumnFilterInfo("[STATUS]='C' OR [STATUS]='D'", "")
                End If

                gvTask.Columns("FILEID").VisibleIndex = 0
                gvTask.Columns("FILEID").Width = 25
                If strTaskType <> "Personal" Then GetTaskIndicators()

            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                ds.Dispose()
            End Try

        End Sub
        ''' <summary>
        ''' Enter opens the focused task exactly as a double click on a plain cell does. Delete asks
        ''' for confirmation and deletes the task, except in Task In, where it does nothing. With no
        ''' rows, neither key acts.
        ''' </summary>
        Private Sub gvTask_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvTask.KeyDown
            Try
                Dim frm As frmYesNo
                Dim task As clsTaskManipulation
                If gvTask.RowCount = 0 Then Exit Sub
                If e.KeyCode = Keys.Enter Then
                    objMain.strTaskId = gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "TASKID")
                    Select Case strTaskType
                        Case "Task In"
                            Dim task1 As New clsTaskManipulation(Nothing, Nothing)
                            If gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "NEWTASKFLAG") = "Y" Then
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                arrParam.Add("taskid")
                                arrValue.Add(objMain.strTaskId)
                                objDB.storeProcedureNonQuery("mark_read_task", arrParam, arrValue)
                                task1.RefreshDataSource()
                                GetTaskIndicators()
                                CheckNotifyIcon()
                                objMain.trvTask.Refresh()
                            End If
                            Dim nextStatus As String = CStr(objDB.cmdExecuteScalar("select status from taskrouting where taskid='" & Replace(objMain.strTaskId, "'", "''") & "'", False))
                            If nextStatus <> "-1" Then
                                gvTask.SetRowCellValue(gvTask.FocusedRowHandle, "STATUS", nextStatus)
                                task1.EditTask(CChar(nextStatus))
                            Else
                                task1.EditTask(CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")))
                            End If
                        Case "Task Out"
                            Dim task1 As New clsTaskManipulation(Nothing, Nothing)
                            Dim nextStatus As String = CStr(objDB.cmdExecuteScalar("select status from taskrouting where taskid='" & Replace(objMain.strTaskId, "'", "''") & "'", False))
                            If nextStatus <> "-1" Then
                                gvTask.SetRowCellValue(gvTask.FocusedRowHandle, "STATUS", nextStatus)
                                task1.EditTask(CChar(nextStatus))
                            Else
                                task1.EditTask(CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")))
                            End If
                        Case "Personal"
                            Dim task1 As New clsTaskManipulation(Nothing, Nothing)
                            task1.EditTask(CChar(gvTask.GetRowCellValue(gvTask.FocusedRowHandle, "STATUS")))
                    End Select
                    objMain.setFocus()
                    Exit Sub
                ElseIf e.KeyCode = Keys.Delete Then
                    If strTaskType = "Task In" Then Exit Sub
                    ' Delete reads objMain.gvActiveView rather than gvTask. A row with null
                    ' RECURRENCE or "D" status, or the tree's second node being selected, leads to
                    ' DeleteTask(False); any other row leads to DeleteTask(True). Both paths show
                    ' the same frmYesNo first.
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "RECURRENCE") Is DBNull.Value Or objMain.trvTask.Nodes(1).Selected Or _
                    (objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "STATUS") = "D") Then
                        frm = New frmYesNo("Task", Nothing, Nothing, False, "")
                        frm.TopMost = True
                        If frm.ShowDialog() = DialogResult.Yes Then
                            task = New clsTaskManipulation(Nothing, Nothing)
                            task.DeleteTask(False)
                        End If
                        frm.Dispose()
                    Else
                        frm = New frmYesNo("Task", Nothing, Nothing, False, "")
                        frm.TopMost = True
                        If frm.ShowDialog() = DialogResult.Yes Then
                            task = New clsTaskManipulation(Nothing, Nothing)
                            task.DeleteTask(True)
                        End If
                        frm.Dispose()
                    End If
                    ' Once the active view is empty, every toolbar item tagged "Task" except
                    ' tbtnNewTask is disabled.
                    If objMain.gvActiveView.RowCount = 0 Then
                        Dim it As DevExpress.XtraBars.BarItemLink
                        For Each it In objMain.tbMain.ItemLinks

                            If it.Item.Tag = "Task" And it.Item.Name <> "tbtnNewTask" Then
                                it.Item.Enabled = False
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub

    End Class
End Namespace
