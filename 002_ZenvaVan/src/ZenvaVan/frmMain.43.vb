' Sets up the document grid for the form. The main routine takes a DevExpress GridView and hides
' its internal columns, formats its date columns and sets its view and selection options. It then
' lays out the visible columns one of two ways. On a search tab it uses a fixed layout. On any
' other tab it uses per-user settings read from the FOLDERSETTING table through objDB, and it may
' apply a sort saved in sortString. It also reads form fields such as tcmain, trvExplorer,
' arrColumnWidth, alternateRow and colorOddrows, so those must be set up before it is called. A
' small click handler opens frmTempForm.
Option Strict Off
Option Explicit On
Imports System.Configuration
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports System.IO
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars.Docking
Imports System.Drawing.Printing
Imports GalbeRio
Imports DevExpress.XtraTreeList.StyleFormatConditions
Imports DevExpress.XtraEditors.Mask

Namespace ZenvaVan

    Partial Public Class frmMain
        Inherits DevExpress.XtraEditors.XtraForm

#Region "variables"
#End Region

#Region "Custom Filter for Tree"
        ''' <summary>
        ''' Opens frmTempForm as a modal dialog, so the handler does not return until that form is
        ''' closed.
        ''' </summary>
        Private Sub cmdTest_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs)
            Dim dlgObj As New frmTempForm()
            dlgObj.ShowDialog()
        End Sub
#Region "Column Setting "

#End Region

#End Region
        ''' <summary>
        ''' The grid is passed ByRef, but only its properties are changed and the reference itself
        ''' is never replaced. Every column name used here must exist in the grid's column
        ''' collection. An exception thrown partway through goes to the Catch block, and the grid
        ''' keeps whatever settings were applied before the failure.
        ''' </summary>
        Overloads Sub setgridview_columns(ByRef gvexplorerMain As DevExpress.XtraGrid.Views.Grid.GridView)
            ' This is the offset added to each stored ORDERID. Icon, FLAGICON and Name fill
            ' visible positions 0 to 2, so a stored order of 0 puts that column at position 3,
            ' just after Name.
            Dim introw As Integer = 3
            Try

                stdocbarmain.Visible = False
                ' Internal or bookkeeping columns are hidden here, before any layout is applied.
                ' Later steps only move the user-facing columns, so these stay hidden unless a
                ' stored PROPERTYID names one of them in the Case Else branch below.
                gvexplorerMain.Columns("Path").VisibleIndex = -1
                gvexplorerMain.Columns("Tag").VisibleIndex = -1
                gvexplorerMain.Columns("Size").VisibleIndex = -1
                gvexplorerMain.Columns("Type").VisibleIndex = -1
                gvexplorerMain.Columns("Thumbnail").VisibleIndex = -1
                gvexplorerMain.Columns("Notes").VisibleIndex = -1
                gvexplorerMain.Columns("LinkTo").VisibleIndex = -1
                gvexplorerMain.Columns("Extension").VisibleIndex = -1
                gvexplorerMain.Columns("Check Out").VisibleIndex = -1
                gvexplorerMain.Columns("ID").VisibleIndex = -1
                gvexplorerMain.Columns("Prev").VisibleIndex = -1
                gvexplorerMain.Columns("Next").VisibleIndex = -1
                gvexplorerMain.Columns("PageNo").VisibleIndex = -1
                gvexplorerMain.Columns("FOLDERHEADERID").VisibleIndex = -1
                gvexplorerMain.Columns("FLAGNAME").VisibleIndex = -1
                gvexplorerMain.Columns("SectionID").VisibleIndex = -1
                gvexplorerMain.Columns("Owner").Visible = False
                gvexplorerMain.Columns("VersionNotes").Visible = False
                gvexplorerMain.Columns("SectionName").Visible = False
                gvexplorerMain.Columns("Urights").Visible = False
                gvexplorerMain.Columns("ProfID").Visible = False
                gvexplorerMain.Columns("SEID").Visible = False
                gvexplorerMain.Columns("OWNERID").Visible = False

                gvexplorerMain.Columns("PageCount").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near


                ' The standard "g" format shows the short date and short time, for example
                ' 3/14/2024 2:05 PM in an en-US culture. The same format is used for the created,
                ' modified and accessed dates.
                gvexplorerMain.Columns("Created Date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                gvexplorerMain.Columns("Created Date").DisplayFormat.FormatString = "g"
                gvexplorerMain.Columns("Modified Date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                gvexplorerMain.Columns("Modified Date").DisplayFormat.FormatString = "g"
                gvexplorerMain.Columns("Accessed Date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                gvexplorerMain.Columns("Accessed Date").DisplayFormat.FormatString = "g"

                gvexplorerMain.OptionsView.ShowGroupPanel = False
                gvexplorerMain.OptionsView.ShowFilterPanel = False
                gvexplorerMain.OptionsView.ShowIndicator = False
                gvexplorerMain.OptionsView.ShowFooter = False
                gvexplorerMain.OptionsView.ShowHorzLines = False
                gvexplorerMain.OptionsView.ShowVertLines = False
                ' The even-row and odd-row colouring follow the form-level flags alternateRow and
                ' colorOddrows, so changing those flags changes how the grid draws rows the next
                ' time this runs.
                gvexplorerMain.OptionsView.EnableAppearanceEvenRow = alternateRow
                gvexplorerMain.OptionsView.EnableAppearanceOddRow = colorOddrows
                gvexplorerMain.OptionsMenu.EnableColumnMenu = False
                gvexplorerMain.OptionsMenu.EnableFooterMenu = False
                gvexplorerMain.OptionsMenu.EnableGroupPanelMenu = True
                gvexplorerMain.FocusRectStyle = DrawFocusRectStyle.None

                gvexplorerMain.OptionsSelection.EnableAppearanceFocusedCell = False
                gvexplorerMain.OptionsSelection.EnableAppearanceHideSelection = True
                gvexplorerMain.Appearance.HideSelectionRow.Options.UseBackColor = True
                gvexplorerMain.Appearance.HideSelectionRow.Options.UseForeColor = True
                gvexplorerMain.OptionsView.ColumnAutoWidth = False
                ' Multi-select is turned on while editing is off. Rows can be selected but not
                ' changed in the grid, apart from any column whose own AllowEdit is set below.
                gvexplorerMain.OptionsSelection.MultiSelect = True
                gvexplorerMain.OptionsBehavior.Editable = False
                gvexplorerMain.OptionsCustomization.AllowColumnMoving = True
                gvexplorerMain.OptionsCustomization.AllowFilter = True
                gvexplorerMain.OptionsCustomization.AllowGroup = True
                ' The Icon column is a narrow, captionless column drawn by the iconCombo
                ' repository editor. Filtering is disabled on it, so it cannot be used as a filter
                ' target.
                gvexplorerMain.Columns("Icon").Width = 25
                gvexplorerMain.Columns("Icon").ColumnEdit = iconCombo
                gvexplorerMain.Columns("Icon").OptionsColumn.ShowCaption = False
                gvexplorerMain.Columns("Icon").OptionsFilter.AllowFilter = False
                gvexplorerMain.Columns("Icon").OptionsFilter.AllowAutoFilter = False

                ' FLAGICON is drawn by imgFlagRepo at a fixed width of 25. AllowEdit is assigned
                ' twice in this block, and the later assignment (False) is the one that takes
                ' effect.
                gvexplorerMain.Columns("FLAGICON").Width = 25
                gvexplorerMain.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvexplorerMain.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvexplorerMain.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvexplorerMain.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvexplorerMain.Columns("FLAGICON").OptionsColumn.AllowSize = False

                gvexplorerMain.Appearance.HideSelectionRow.Options.UseBackColor = True
                ' The same back-colour setting is enabled again here. A selected row then keeps an
                ' InactiveCaptionText background when the grid loses focus, instead of losing its
                ' highlight.
                gvexplorerMain.Appearance.HideSelectionRow.BackColor = SystemColors.InactiveCaptionText

                ' These change only the header text. Code elsewhere in this method still finds the
                ' columns by their original names, such as "Display Size" and "Out By".
                gvexplorerMain.Columns("Display Size").Caption = "Size"
                gvexplorerMain.Columns("Version").Caption = "Ver"
                gvexplorerMain.Columns("Out By").Caption = "Out by"
                gvexplorerMain.Columns("Accessed Date").Caption = "Accessed"
                gvexplorerMain.Columns("Modified Date").Caption = "Modified"
                gvexplorerMain.Columns("Created Date").Caption = "Created"
                ' With Option Strict Off, the tab's Tag object is compared with the string
                ' late-bound. A search tab gets a fixed column set and skips the per-user folder
                ' settings entirely.
                If tcmain.SelectedTabPage.Tag = "<Search>" Then
                    gvexplorerMain.Columns("Icon").VisibleIndex = 0
                    gvexplorerMain.Columns("FLAGICON").VisibleIndex = 1
                    gvexplorerMain.Columns("Name").VisibleIndex = 2
                    gvexplorerMain.Columns("Description").VisibleIndex = 3
                    gvexplorerMain.Columns("Display Size").VisibleIndex = 4
                    gvexplorerMain.Columns("Accessed Date").VisibleIndex = 7
                    gvexplorerMain.Columns("Modified Date").VisibleIndex = 6
                    gvexplorerMain.Columns("Created Date").VisibleIndex = 5
                    gvexplorerMain.Columns("Version").VisibleIndex = 8
                    gvexplorerMain.Columns("Out By").VisibleIndex = 9
                    gvexplorerMain.Columns("PageCount").VisibleIndex = 10

                    ' The slots in arrColumnWidth follow their own order, not the visible order: 0
                    ' Name, 1 Description, 2 Size, 3 Version, 4 Out By, 5 Modified, 6 Created, 7
                    ' Accessed. The list must therefore hold at least eight entries.
                    gvexplorerMain.Columns("Name").Width = arrColumnWidth.Item(0)
                    gvexplorerMain.Columns("Description").Width = arrColumnWidth.Item(1)
                    gvexplorerMain.Columns("Display Size").Width = arrColumnWidth.Item(2)
                    gvexplorerMain.Columns("Created Date").Width = arrColumnWidth.Item(6)
                    gvexplorerMain.Columns("Modified Date").Width = arrColumnWidth.Item(5)
                    gvexplorerMain.Columns("Accessed Date").Width = arrColumnWidth.Item(7)
                    gvexplorerMain.Columns("Version").Width = arrColumnWidth.Item(3)
                    gvexplorerMain.Columns("Out By").Width = arrColumnWidth.Item(4)
                    gvexplorerMain.Columns("PageCount").Caption = "Pages"
                    gvexplorerMain.Columns("PageCount").Width = 50
                Else
                    Dim strSelectedFolderId As String
                    strSelectedFolderId = tcmain.SelectedTabPage.Tag.ToString
                    ' A tab tagged "DV" reads the user's settings stored with a null FOLDERID. Any
                    ' other tag is treated as a folder id and matched exactly. Single quotes are
                    ' doubled so that a quote inside an id does not end the SQL string literal
                    ' early. Rows come back ordered by ORDERID.
                    If strSelectedFolderId = "DV" Then
                        dsColumnChooser = objDB.cmdDataset("SELECT FOLDERID, PROPERTYID, ORDERID, USERID FROM FOLDERSETTING WHERE FOLDERID IS NULL AND USERID='" & Replace(strUserId, "'", "''") & "' order by orderid")
                    Else
                        dsColumnChooser = objDB.cmdDataset("SELECT FOLDERID, PROPERTYID, ORDERID, USERID FROM FOLDERSETTING WHERE FOLDERID='" & Replace(strSelectedFolderId, "'", "''") & "' AND USERID='" & Replace(strUserId, "'", "''") & "' order by orderid")
                    End If

                    ' This default layout is applied first in every case. It remains the final
                    ' layout when the user has no stored settings, or when the only stored setting
                    ' is the thumbnail.
                    gvexplorerMain.Columns("Icon").VisibleIndex = 0
                    gvexplorerMain.Columns("FLAGICON").VisibleIndex = 1
                    gvexplorerMain.Columns("Name").VisibleIndex = 2
                    gvexplorerMain.Columns("Description").VisibleIndex = 3
                    gvexplorerMain.Columns("Display Size").VisibleIndex = 4
                    gvexplorerMain.Columns("Accessed Date").VisibleIndex = 7
                    gvexplorerMain.Columns("Modified Date").VisibleIndex = 6
                    gvexplorerMain.Columns("Created Date").VisibleIndex = 5

                    gvexplorerMain.Columns("Out By").VisibleIndex = 9
                    gvexplorerMain.Columns("Version").VisibleIndex = 8
                    gvexplorerMain.Columns("PageCount").VisibleIndex = 10

                    gvexplorerMain.Columns("Name").Width = arrColumnWidth.Item(0)
                    gvexplorerMain.Columns("Description").Width = arrColumnWidth.Item(1)
                    gvexplorerMain.Columns("Display Size").Width = arrColumnWidth.Item(2)
                    gvexplorerMain.Columns("Created Date").Width = arrColumnWidth.Item(6)
                    gvexplorerMain.Columns("Modified Date").Width = arrColumnWidth.Item(5)
                    gvexplorerMain.Columns("Accessed Date").Width = arrColumnWidth.Item(7)
                    gvexplorerMain.Columns("Version").Width = arrColumnWidth.Item(3)
                    gvexplorerMain.Columns("Out By").Width = arrColumnWidth.Item(4)
                    gvexplorerMain.Columns("PageCount").Caption = "Pages"
                    gvexplorerMain.Columns("PageCount").Width = 50

                    gvexplorerMain.Columns("PageCount").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                    ' When the user has no rows for this folder, the default layout above is kept
                    ' and no saved sort is applied.
                    If dsColumnChooser.Tables(0).Rows.Count = 0 Then
                        'No need to code here as all the non-required columns are already invisible
                    Else
                        ' A single row whose PROPERTYID is "TH0000" also keeps the default layout.
                        ' Adding any other row sends control to the custom layout path below.
                        If (dsColumnChooser.Tables(0).Rows.Count = 1) AndAlso (dsColumnChooser.Tables(0).Rows(0)("PROPERTYID") = "TH0000") Then
                            'No need to code here as all the non-required columns are already invisible and thumbnail is since its icon
                        Else

                            'setting up default sort based on cache(Sort key) if column still exists

                            If CType(gvexplorerMain.DataSource, DataView).Table.Columns.Contains(Trim(sortString.Replace(" asc", ""))) Then
                                CType(gvexplorerMain.DataSource, DataView).Table.DefaultView.Sort = "Tag," & sortString
                            Else
                                ' Only the cached key is reset here. No sort is applied in this
                                ' branch.
                                sortString = "Name asc" 'resetting to default it not exists
                            End If

                            ' Every optional column is hidden first, so only the columns listed in
                            ' the user's settings reappear. A column with no row in FOLDERSETTING
                            ' stays hidden.
                            gvexplorerMain.Columns("Description").VisibleIndex = -1
                            gvexplorerMain.Columns("Display Size").VisibleIndex = -1
                            gvexplorerMain.Columns("Created Date").VisibleIndex = -1
                            gvexplorerMain.Columns("Modified Date").VisibleIndex = -1
                            gvexplorerMain.Columns("Accessed Date").VisibleIndex = -1
                            gvexplorerMain.Columns("Version").VisibleIndex = -1
                            gvexplorerMain.Columns("Out By").VisibleIndex = -1
                            gvexplorerMain.Columns("PageCount").VisibleIndex = -1

                            Dim intIndex As Short
                            ' Under Option Strict Off, adding the ORDERID string to the Integer
                            ' converts it to a number. For example, a row with ORDERID "2" gives 3
                            ' + 2 = 5. Rows are handled in ascending ORDERID order, so later rows
                            ' are placed after earlier ones.
                            For intIndex = 0 To dsColumnChooser.Tables(0).Rows.Count - 1
                                Select Case dsColumnChooser.Tables(0).Rows(intIndex)("PROPERTYID").ToString
                                    Case "DC0001" 'description
                                        gvexplorerMain.Columns("Description").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    Case "DC0002" 'size
                                        gvexplorerMain.Columns("Display Size").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    Case "DC0003" 'version
                                        gvexplorerMain.Columns("Version").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    Case "DC0004" 'Out By
                                        gvexplorerMain.Columns("Out By").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    Case "DC0005" 'pages
                                        gvexplorerMain.Columns("PageCount").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    Case "DC0006" 'modified date
                                        gvexplorerMain.Columns("Modified Date").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    Case "DC0007" 'created date
                                        gvexplorerMain.Columns("Created Date").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    Case "DC0008" 'Last accessed date
                                        gvexplorerMain.Columns("Accessed Date").VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                    ' Any PROPERTYID without a fixed code is used directly as a
                                    ' grid column name. That column must exist in the grid or the
                                    ' lookup fails. The thumbnail code is skipped, because the
                                    ' Icon column already stands in for it.
                                    Case Else
                                        'condition added for thumbnail. check if not thunmbnail.. then add in visible
                                        If dsColumnChooser.Tables(0).Rows(intIndex)("PROPERTYID") <> "TH0000" Then
                                            gvexplorerMain.Columns(dsColumnChooser.Tables(0).Rows(intIndex)("PROPERTYID").ToString).VisibleIndex = introw + dsColumnChooser.Tables(0).Rows(intIndex)("ORDERID").ToString
                                        End If
                                End Select
                            Next
                        End If
                    End If

                    ' This needs a focused node in trvExplorer. When that node's root is not the
                    ' "DV" root, Version and Out By are hidden even if the settings asked for
                    ' them, and SectionName is shown. This runs only on non-search tabs.
                    If trvExplorer.FocusedNode.RootNode.Tag <> "DV" Then
                        gvexplorerMain.Columns("Version").VisibleIndex = -1
                        gvexplorerMain.Columns("Out By").VisibleIndex = -1
                        gvexplorerMain.Columns("SectionName").Visible = True
                    End If
                End If

            Catch ex As Exception
                ' A failure is written to the log. The full exception text is shown to the user
                ' only when show_error is True, and either way the error is not rethrown to the
                ' caller.
                WriteLog(ex.ToString())
                If show_error = True Then MessageBox.Show(ex.ToString)
            Finally

            End Try

        End Sub

    End Class

End Namespace
