' Fills the explorer grid with the folders and files under a tree node, using the
' "FILLFOLDERFILES" stored procedure and the user's security rights. The procedure returns up to
' five tables: items, security rows, folder sections, and optionally property column definitions
' and property values. The property definitions add typed columns to the grid table. The security
' rows are merged into the cached dsSecurityRight and are used to drop items the user may not
' list. Sections become tabs in a child tab control. The resulting table replaces the contents of
' dsMaster, becomes the grid's data source and objMain.ActiveTable, and the active view is set to
' the layout view or the grid view according to blnthumbnail.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Layout

Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.IO
Imports Microsoft.Office.Interop
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraTab.Registrator
Imports DevExpress.Skins

Namespace ZenvaVan
Partial Public Class clsGrid

    ''' <summary>
    ''' Builds the grid rows for the node's folder and creates its section tabs, then binds the grid
    ''' and sets up the view; any exception is logged and optionally shown, and the command is
    ''' disposed in every case.
    ''' </summary>
    Private Sub FillFoldersFiles(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim i As Integer
        Dim _List As ArrayList
        Dim _List1 As ArrayList
        Dim _List2 As ArrayList
        Dim dt, dtbl As DataTable
        Dim strExt As String
        Dim imgid As Integer = 1
        Dim drow As DataRow
        Dim al As New ArrayList
        Dim hasProp As Boolean = False

        Try
            ' Starts from the base grid table; if the folder check fails, this empty table is
            ' still bound below, so the grid ends up cleared.
            dt = GridTable()

            ' Only the last segment of the node's Path is checked; when it fails, a message is
            ' shown and no query runs.
            If MainModule.IsFileFolderExist(IO.Path.GetFileName(node("Path"))) Then

                ' Parameter names and values are paired by position: INTID=3, FID=folder id,
                ' UID=current user, VIEW=thumbnail mode.
                _List = New ArrayList
                _List.Add("INTID")
                _List.Add("FID")
                _List.Add("UID")
                _List.Add("VIEW")

                _List2 = New ArrayList
                _List2.Add(3)


                Dim fid As String
                ' Nodes whose Tag starts with "DR" are identified by their Path; every other node
                ' is identified by its Tag. The chosen value is also written into each row's
                ' FOLDERHEADERID.
                If node.Tag.ToString.StartsWith("DR") = True Then
                    fid = node("Path")
                Else
                    fid = node.Tag
                End If
                _List2.Add(fid)
                _List2.Add(strUserId)
                _List2.Add(blnthumbnail)
                dsFile = New DataSet

                dsFile = objDB.storeProcedureDataset("FILLFOLDERFILES", _List, _List2)

                dtbl = New DataTable

                ' Result tables are renamed by position: 1 holds the security rows and 2 holds the
                ' folder sections.
                dsFile.Tables(1).TableName = "Security"
                dtbl = dsFile.Tables("Security")
                dsFile.Tables(2).TableName = "FOLDERSECTION"
                _List1 = New ArrayList

                ' A fourth result table is optional; each of its rows adds one grid column, named
                ' by PROPERTYID, captioned with PROPERTYNAME, and typed by DATATYPE (NUMERIC as
                ' Double, TEXT and STATIC as String, DATE as DateTime). Other types add no column.
                If dsFile.Tables.Contains("Table3") Then

                    dsFile.Tables(3).TableName = "PROPCOLUMN"
                    For Each dr As DataRow In dsFile.Tables("PROPCOLUMN").Rows
                        ' A column that cannot be added, such as one whose PROPERTYID duplicates
                        ' an existing column name, is skipped silently and the remaining
                        ' properties are still processed.
                        Try

                            Select Case dr("DATATYPE").ToString().ToUpper
                                Case "NUMERIC"

                                    dt.Columns.Add(dr("PROPERTYID"), Type.GetType("System.Double"))
                                    dt.Columns(dr("PROPERTYID")).Caption = dr("PROPERTYNAME")
                                Case "TEXT"
                                    dt.Columns.Add(dr("PROPERTYID"), Type.GetType("System.String"))
                                    dt.Columns(dr("PROPERTYID")).Caption = dr("PROPERTYNAME")
                                Case "STATIC"
                                    dt.Columns.Add(dr("PROPERTYID"), Type.GetType("System.String"))
                                    dt.Columns(dr("PROPERTYID")).Caption = dr("PROPERTYNAME")
                                Case "DATE"
                                    dt.Columns.Add(dr("PROPERTYID"), Type.GetType("System.DateTime"))
                                    dt.Columns(dr("PROPERTYID")).Caption = dr("PROPERTYNAME")

                            End Select
                        Catch ex As Exception

                        End Try
                    Next
                End If
                ' A fifth table carries the property values; hasProp enables the per-row lookup
                ' further down.
                If dsFile.Tables.Contains("Table4") Then
                    dsFile.Tables(4).TableName = "PROPDATA"
                    hasProp = True
                End If
                Dim drw As DataTable

                drw = dsFile.Tables("FOLDERSECTION")
                Dim c As Integer = 0
                Dim sName, sID As String
                ' Blank or null section names are skipped. The counter c rises only for real
                ' sections, so the child tab control is built only when at least one named section
                ' exists.
                For Each dr As DataRow In drw.Rows
                    sName = IIf(dr("SectionName") Is DBNull.Value, "", dr("SectionName").ToString)
                    sID = IIf(dr("SectionID") Is DBNull.Value, "", dr("SectionID").ToString)

                    If sName <> "" Then
                        ' On the first named section the child tab control is created inside the
                        ' selected main tab. An "All" page is added that hosts gdExplorer, and the
                        ' custom "MySkin" paint style is registered before it is applied by name.
                        If c = 0 Then
                            objMain.tcChild = New XtraTabControl
                            objMain.tcChild.HeaderAutoFill = DefaultBoolean.True
                            objMain.tcChild.Name = "tcchild"
                            objMain.tcChild.Dock = DockStyle.Fill
                            objMain.tcChild.Visible = True
                            objMain.tcChild.BringToFront()
                            objMain.tcChild.HeaderAutoFill = DefaultBoolean.False
                            objMain.tcChild.TabPageWidth = 110
                            objMain.tcChild.AppearancePage.Header.Font = New System.Drawing.Font("Comic Sans MS", 9.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                            objMain.tcChild.AppearancePage.Header.Options.UseFont = True

                            objMain.tcmain.SelectedTabPage.Controls.Add(objMain.tcChild)
                            Dim pg As New XtraTabPage

                            pg.Name = "All"
                            pg.Text = "All"
                            pg.Tag = ""
                            pg.Tooltip = "All"
                            pg.Appearance.Header.TextOptions.HAlignment = HorzAlignment.Center
                            pg.Appearance.Header.TextOptions.Trimming = Trimming.EllipsisCharacter
                            pg.Appearance.Header.BorderColor = Color.FromArgb(-2894893)
                            pg.Controls.Add(Me.gdExplorer)

                            objMain.tcChild.TabPages.Add(pg)

                            DevExpress.XtraTab.Registrator.PaintStyleCollection.DefaultPaintStyles.Add(New MySkinViewInfoRegistrator())

                            objMain.tcChild.PaintStyleName = "MySkin"

                        End If
                        Dim pages As New XtraTabPage

                        pages.Name = sName
                        pages.Tag = sID
                        pages.Tooltip = sName
                        pages.Appearance.Header.TextOptions.HAlignment = HorzAlignment.Center
                        pages.Appearance.Header.TextOptions.Trimming = Trimming.EllipsisCharacter
                        ' Ampersands are doubled so the tab shows a literal "&" instead of
                        ' treating it as a mnemonic marker; the raw name stays in Name and
                        ' Tooltip.
                        pages.Text = sName.Replace("&", "&&")
                        ' SECCOLOR is read as an ARGB integer, so it must be non-null and numeric.
                        pages.Appearance.Header.BorderColor = Color.FromArgb(CInt(dr("SECCOLOR")))

                        objMain.tcChild.TabPages.Add(pages)
                        c = c + 1
                    End If
                Next
                'Fill the DataSet for future refrence for Rights 
                'validations.
                If dsSecurityRight Is Nothing Then
                    dsSecurityRight = New DataSet
                    dsSecurityRight.Merge(dtbl)
                End If

                Dim dr1() As DataRow
                ' Stored rows that match a returned SecurityID and Userid are deleted, and the
                ' deletion is committed before the merge. This lets the fresh rows from this query
                ' take the place of the older ones.
                For k As Integer = 0 To dtbl.Rows.Count - 1

                    dr1 = dsSecurityRight.Tables(0).Select("SecurityID='" & dtbl.Rows(k)("SecurityID") & " ' and Userid='" & dtbl.Rows(k)("Userid") & "'")

                    If dr1.Length > 0 Then
                        dr1(0).Delete()
                    End If
                Next
                dsSecurityRight.Tables(0).AcceptChanges()
                dsSecurityRight.Merge(dtbl)

                'fill Grid data table 
                For j As Integer = 0 To dsFile.Tables(0).Rows.Count - 1
                    ' al remembers SEIDs that have already passed the LIST right check, so
                    ' FileFolderRight runs once per permitted SEID. A denied SEID is not
                    ' remembered, so it is checked again for each row that carries it, and every
                    ' such row is skipped.
                    If Not al.Contains(dsFile.Tables(0).Rows(j)("SEID")) Then
                        Dim sdr() As DataRow
                        sdr = dtbl.Select("securityid='" & dsFile.Tables(0).Rows(j)("SEID") & "'")
                        If FileFolderRight(dsFile.Tables(0).Rows(j)("SEID"), dsFile.Tables(0).Rows(j)("OWNERID"), MainModule.RIGHT.LIST, Nothing, sdr) = False Then
                            Continue For
                        Else
                            al.Add(dsFile.Tables(0).Rows(j)("SEID"))
                        End If
                    End If
                    ' The row is added to the table before its property values are filled, so
                    ' later assignments update a row that is already attached.
                    drow = dt.NewRow()
                    drow("Name") = dsFile.Tables(0).Rows(j)("FNAME")
                    drow("Description") = dsFile.Tables(0).Rows(j)("FDESC")
                    drow("Created Date") = dsFile.Tables(0).Rows(j)("CRDATE")
                    drow("Modified Date") = dsFile.Tables(0).Rows(j)("MDDATE")
                    drow("Accessed Date") = dsFile.Tables(0).Rows(j)("ACDATE")
                    drow("ID") = dsFile.Tables(0).Rows(j)("FFID")
                    drow("Check out") = dsFile.Tables(0).Rows(j)("CKOUT")
                    drow("Out By") = dsFile.Tables(0).Rows(j)("CKNAME")
                    drow("SectionName") = dsFile.Tables(0).Rows(j)("SECTIONNAME")
                    drow("SectionID") = dsFile.Tables(0).Rows(j)("SECTIONID")
                    drow("FOLDERHEADERID") = fid
                    drow("SEID") = dsFile.Tables(0).Rows(j)("SEID")
                    drow("OWNERID") = dsFile.Tables(0).Rows(j)("OWNERID")
                    Dim flagicon As Integer = -1
                    ' A null FLAGIMAGE becomes -1.
                    flagicon = IIf(dsFile.Tables(0).Rows(j)("FLAGIMAGE") Is DBNull.Value, -1, dsFile.Tables(0).Rows(j)("FLAGIMAGE"))
                    drow("FLAGICON") = flagicon
                    dt.Rows.Add(drow)
                    If hasProp = True Then
                        ' The rows are matched to property values by SEID. A cell is written only
                        ' while it is still DBNull, so when several values exist for one property,
                        ' the first one wins. Blank values stay DBNull.
                        Dim ie = From row In dsFile.Tables("PROPDATA")
                                 Where (row.Field(Of String)("SEID") = drow("SEID"))
                                 Select row
                        For Each dr As DataRow In ie

                            If drow.Item(dr("PROPERTYID")) Is DBNull.Value Then
                                If dt.Columns.Item(dr("PROPERTYID")).DataType.ToString = "System.DateTime" Then
                                    If dr("PROPERTYVALUE").ToString.Trim = "" Then
                                        drow.Item(dr("PROPERTYID")) = DBNull.Value
                                    Else

                                        Dim sdt() As String
                                        ' Date values are split on "/" and read as month, day,
                                        ' year in that order. For example, parts "4", "9", "2020"
                                        ' give April 9, 2020. A value with fewer than three parts
                                        ' or non-numeric parts throws, which ends the whole fill
                                        ' in the outer catch.
                                        sdt = dr("PROPERTYVALUE").ToString.Split("/")
                                        Dim dte As New Date(CInt(sdt(2)), CInt(sdt(0)), CInt(sdt(1)))
                                        drow.Item(dr("PROPERTYID")) = dte
                                    End If
                                Else
                                    drow.Item(dr("PROPERTYID")) = IIf(dr("PROPERTYVALUE").ToString.Trim = "", DBNull.Value, dr("PROPERTYVALUE"))
                                End If
                            End If
                        Next
                    End If

                    ' IDs starting with "FD" take the branch without size, extension or version.
                    ' Their icon is keyed by "AUM" plus Iconid, and their path is the node path
                    ' plus the ID.
                    If drow("ID").ToString.StartsWith("FD") = True Then
                        drow("Tag") = "b"
                        drow("Thumbnail") = objMain.imglstMain.Images(GetIconIDX("AUM" & dsFile.Tables(0).Rows(j)("Iconid")))
                        drow("Path") = node("Path") & "\" & drow("ID")
                        Dim lk As Integer
                        ' Lock state for the icon: 0 when not checked out, 1 when checked out by
                        ' the current user, 2 when checked out by anyone else.
                        If drow("Check out") Is DBNull.Value Then
                            lk = 0
                        ElseIf drow("Check out") = strUserId Then
                            lk = 1

                        Else
                            lk = 2

                        End If


                        drow("Icon") = GetIconIDX("AUM" & dsFile.Tables(0).Rows(j)("Iconid"), lk, False)
                        drow("Prev") = ""
                        drow("Next") = ""
                        drow("PageNo") = ""
                        drow("Notes") = dsFile.Tables(0).Rows(j)("Notes")

                    Else

                        Dim size As String
                        drow("Tag") = "c"
                        ' Size keeps the raw byte count for sorting. Display Size is bytes divided
                        ' by 1024 and rounded by CInt, which rounds halves to even. For example,
                        ' 500 bytes gives 0, which is shown as "1 KB"; 1536 gives 1.5, shown as "2
                        ' KB"; 2560 gives 2.5, shown as "2 KB".
                        drow("Size") = Val(dsFile.Tables(0).Rows(j)("FSIZE"))
                        size = dsFile.Tables(0).Rows(j)("FSIZE").ToString
                        size = CInt(Val(size) / 1024).ToString & " KB"
                        If size = "0 KB" Then
                            drow("Display Size") = "1 KB"
                        Else
                            drow("Display Size") = size
                        End If

                        Dim fname As String
                        fname = dsFile.Tables(0).Rows(j)("FNAME")
                        Dim lk As Integer = 0
                        Dim islnk As Boolean = False
                        strExt = IO.Path.GetExtension(fname.ToLower)
                        drow("Extension") = strExt

                        ' For a shortcut such as "report.pdf.lnk", the icon uses the inner
                        ' extension ".pdf" and is flagged as a link. The Extension column keeps
                        ' ".lnk".
                        If strExt = ".lnk" Then
                            strExt = IO.Path.GetExtension(IO.Path.GetFileNameWithoutExtension(fname.ToLower))
                            islnk = True
                        End If
                        If drow("Check out") Is DBNull.Value Then
                            lk = 0
                        ElseIf drow("Check out") = strUserId Then
                            lk = 1
                        Else
                            lk = 2
                        End If
                        drow("Icon") = GetIconIDX(strExt, lk, islnk)
                        drow("Path") = node("Path") & "\" & dsFile.Tables(0).Rows(j)("FFID")

                        ' Version is blank (a single space) for items with at most one version;
                        ' otherwise the version count is shown.
                        drow("Version") = IIf(dsFile.Tables(0).Rows(j)("VERSIONS") <= 1, " ", dsFile.Tables(0).Rows(j)("VERSIONS"))
                        drow("Thumbnail") = dsFile.Tables(0).Rows(j)("Thumbnail")
                        drow("Notes") = dsFile.Tables(0).Rows(j)("Notes")
                        drow("LinkTo") = dsFile.Tables(0).Rows(j)("LinkTo")
                        ' When the database has no thumbnail, the large system icon for the
                        ' extension is used instead.
                        If (dsFile.Tables(0).Rows(j)("Thumbnail") Is DBNull.Value) Then
                            Dim img As Image
                            img = MainModule.getLargeIcon(strExt)

                            drow("Thumbnail") = img
                        Else
                            drow("Thumbnail") = dsFile.Tables(0).Rows(j)("Thumbnail")

                        End If

                        ' Items with more than one page get page navigation: the previous arrow
                        ' starts grey at page 1 and the label starts at page 1. For example,
                        ' PageCounts 5 gives "Pg: 1/5". A single-page item records its count but
                        ' shows no navigation.
                        If (dsFile.Tables(0).Rows(j)("PageCounts").ToString <> "0") AndAlso (dsFile.Tables(0).Rows(j)("PageCounts").ToString <> "1") Then

                            drow("PageCount") = dsFile.Tables(0).Rows(j)("PageCounts")
                            drow("Prev") = My.Resources.prevGrey
                            drow("Next") = objMain.imglstlayout.Images(1)
                            drow("PageNo") = "Pg: 1/" & dsFile.Tables(0).Rows(j)("PageCounts")
                        Else
                            If dsFile.Tables(0).Rows(j)("PageCounts").ToString = "1" Then
                                drow("PageCount") = dsFile.Tables(0).Rows(j)("PageCounts")
                            End If
                            drow("Prev") = ""
                            drow("Next") = ""
                            drow("PageNo") = ""

                        End If
                    End If
                    drow("VersionNotes") = dsFile.Tables(0).Rows(j)("VERSIONNOTE")

                    drow("Owner") = dsFile.Tables(0).Rows(j)("ONAME")

                Next

                ' dsFile is emptied and disposed once its rows have been copied into dt.
                dsFile.Clear()
                dsFile.Dispose()

            Else
                XtraMessageBox.Show(MainModule.Message("A44"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
            ' Constraints and relations are removed first, so clearing the tables is not blocked
            ' by links between them. Afterwards dsMaster holds only the new table.
            For l As Integer = 0 To dsMaster.Tables.Count - 1
                dsMaster.Tables(l).Constraints.Clear()
                dsMaster.Relations.Clear()
            Next

            dsMaster.Tables.Clear()

            dsMaster.Tables.Add(dt)

            ' The same table is bound to the grid and published as the main form's active table,
            ' so both refer to one set of rows.
            Me.gdExplorer.DataSource = dt
            objMain.ActiveTable = dt
            Me.gdExplorer.RepositoryItems.Add(iconCombo)
            Me.gdExplorer.RepositoryItems.Add(imgFlagRepo)

            ' In thumbnail mode the layout view becomes the active view and its scrollbars are
            ' hidden. Otherwise the grid view is used.
            If blnthumbnail = True Then
                Me.lvexplorer.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
                lvexplorer = Me.gdExplorer.MainView
                objMain.gvActiveView = lvexplorer

            Else

                gvExplorer = Me.gdExplorer.MainView
                objMain.gvActiveView = gvExplorer
                ' In the grid view, the Icon column is placed first and the flag column second.
                ' Each gets its image editor and is read-only, with no caption and no filtering;
                ' the flag column also cannot be resized.
                gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("Icon").ColumnEdit = iconCombo
                gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("Icon").VisibleIndex = 0
                gvExplorer.Columns("Icon").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("Icon").OptionsFilter.AllowFilter = False
                gvExplorer.Columns("Icon").OptionsFilter.AllowAutoFilter = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = 1

            End If
        Catch ex As Exception
            ' Failures are logged, and shown in a message box only when show_error is set; the
            ' method then returns normally.
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error Then MsgBox(ex.ToString)
        Finally


            ' Runs on success and on failure, releasing the parameter lists and disposing the
            ' database command if one exists.
            _List = Nothing
            _List2 = Nothing
            If objDB.sqlcmd IsNot Nothing Then objDB.sqlcmd.Dispose()

        End Try
    End Sub

End Class
End Namespace
