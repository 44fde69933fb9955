' Fills a DevExpress explorer grid with folder rows from the SELECTDRFL stored procedure, keeping
' only rows whose security entry passes a list-rights check, and shows them as a table view or a
' card view. It also keeps a shared cache of security rows that each load refreshes, and builds
' typed property columns and a property row for a single file. The card-view handler hides the
' Prev, Next and PageNo fields unless they hold a value, and these fields start empty when rows
' are loaded. GetPicture draws one layout card off screen and returns it as a cropped bitmap with
' white made transparent.
Imports GalbeRio
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.Events
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo


Namespace ZenvaVan
Partial Public Class clsGrid

    ''' <summary>
    ''' Relates table 0 of dsMaster to itself, linking each row's FOLDERHEADERID to a parent's ID.
    ''' Passing False creates no unique or foreign-key constraints, so orphan or duplicate values
    ''' are accepted. Adding a second relation named "All" throws, so this runs once per dataset.
    ''' </summary>
    Public Sub setRelation()
        Dim parentColumn As DataColumn
        Dim childColumn As DataColumn
        parentColumn = dsMaster.Tables(0).Columns("ID")
        childColumn = dsMaster.Tables(0).Columns("FOLDERHEADERID")
        ' Add a DataRelation  
        dsMaster.Relations.Add("All", parentColumn, childColumn, False)

    End Sub


    ''' <summary>
    ''' Adds a typed column to dtTab for each property of the file whose PROPERTYID is in
    ''' arrPropList, then fills a new row in drProperty. The row is not added to dtTab; the caller
    ''' does that. Result columns by index are 0 name, 1 id, 2 value and 3 data type.
    ''' </summary>
    Private Sub ShowProperty(ByVal strFileID As String, _
 ByRef drProperty As DataRow, ByVal dtTab As DataTable, _
  ByRef arrList As ArrayList, ByVal strFolderID As String)
        Try
            Dim dsProp As Data.DataSet
            Dim strSQL As String

            ' GROUP BY with no aggregates merges duplicate rows from the joins, and ORDER BY
            ' ORDERID makes columns appear in folder-setting order.
            strSQL = "SELECT PROPERTIES.PROPERTYNAME, PROPERTIES.PROPERTYID, " & _
                "FILEPROFILE.PROPERTYVALUE,PROPERTIES.DATATYPE " & _
                "  FROM (FILEPROFILE INNER JOIN FOLDERSETTING ON FILEPROFILE.PROPERTYID = FOLDERSETTING.PROPERTYID) " & _
                "INNER JOIN PROPERTIES ON (FILEPROFILE.PROPERTYID = PROPERTIES.PROPERTYID) " & _
                "AND (FOLDERSETTING.PROPERTYID = PROPERTIES.PROPERTYID)  " & _
                "WHERE(((FILEPROFILE.FILEID) = '" & strFileID.ToString.Replace("'", "''") & "'))  " & _
                "GROUP BY PROPERTIES.PROPERTYNAME, PROPERTIES.PROPERTYID, " & _
                "FILEPROFILE.PROPERTYVALUE, FOLDERSETTING.ORDERID,PROPERTIES.DATATYPE   " & _
                "ORDER BY FOLDERSETTING.ORDERID;"

            dsProp = objDB.cmdDataset(strSQL)
            Dim intCount1, intCount2 As Integer
            Dim dcCol As DataColumn
            For intCount1 = 0 To dsProp.Tables(0).Rows.Count - 1
                For intCount2 = 0 To arrPropList.Count - 1
                    If arrPropList.Item(intCount2).ToString = dsProp.Tables(0).Rows(intCount1).Item(1).ToString Then
                        ' A column is created only once per property name, so repeated calls on
                        ' the same dtTab reuse existing columns.
                        If Not dtTab.Columns.Contains(dsProp.Tables(0).Rows(intCount1).Item(0).ToString) Then

                            ' "Date" maps to DateTime and "Numeric" to Double; any other type,
                            ' including an empty one, becomes String.
                            If dsProp.Tables(0).Rows(intCount1).Item("DATATYPE").ToString = "Date" Then
                                dcCol = New DataColumn(dsProp.Tables(0).Rows(intCount1).Item(0).ToString, System.Type.GetType("System.DateTime"))

                            ElseIf dsProp.Tables(0).Rows(intCount1).Item("DATATYPE").ToString = "Numeric" Then
                                dcCol = New DataColumn(dsProp.Tables(0).Rows(intCount1).Item(0).ToString, System.Type.GetType("System.Double"))
                            Else
                                dcCol = New DataColumn(dsProp.Tables(0).Rows(intCount1).Item(0).ToString, System.Type.GetType("System.String"))
                            End If
                            dtTab.Columns.Add(dcCol)

                        End If
                    End If
                Next
            Next
            drProperty = dtTab.NewRow
            Dim intCount As Integer
            For intCount = 0 To dsProp.Tables(0).Rows.Count - 1
                ' Only values whose property name is already a column in dtTab are copied.
                If dtTab.Columns.Contains(dsProp.Tables(0).Rows(intCount).Item(0).ToString) Then

                    If dsProp.Tables(0).Rows(intCount).Item(3).ToString = "Date" Then

                        ' An empty date value leaves the cell DBNull.
                        If dsProp.Tables(0).Rows(intCount).Item(2).ToString.Trim <> "" Then
                            ' The value is split on "/" and read as month, day, year in that
                            ' order, so the third part becomes the year.
                            Dim resultArray2 As [String]() = dsProp.Tables(0).Rows(intCount).Item(2).ToString.Split(CChar("/"))

                            Dim tempDATE As DateTime = New DateTime(CInt(resultArray2(2)), CInt(resultArray2(0)), CInt(resultArray2(1)))
                            drProperty.Item(dsProp.Tables(0).Rows(intCount).Item(0).ToString) = tempDATE
                        End If
                    Else
                        ' Values for non-date columns are assigned as strings, and DataRow
                        ' converts them to the column type, so a Numeric column needs text that
                        ' parses as a Double.
                        drProperty.Item(dsProp.Tables(0).Rows(intCount).Item(0).ToString) = dsProp.Tables(0).Rows(intCount).Item(2).ToString


                    End If

                End If
            Next

            dsProp.Clear()

            dsProp.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Function Thumbnailabort() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Loads the user's folder list into gdExplorer, refreshes the dsSecurityRight cache and
    ''' configures whichever view is active. Errors are logged and, when show_error is set, shown in
    ''' a message box.
    ''' </summary>
    Private Sub FillDocsvault()
        ' Holds SEIDs that have already passed the list-rights check, so later rows that share one
        ' skip the check.
        Dim arr As New ArrayList
        Try

            Dim arrColList As ArrayList
            Dim arrColValueList As ArrayList
            Dim oProdListDr As DataRow
            Dim tblProd As DataTable
            Dim tblTemp As DataTable
            Dim dsList As DataSet
            Dim drExisting() As DataRow
            Dim intCount, intCount1 As Integer
            Try

                ' Parameter names and values are matched by position: INTID=1, FLID=0, UID=current
                ' user.
                arrColList = New ArrayList
                arrColList.Add("INTID")
                arrColList.Add("FLID")
                arrColList.Add("UID")
                arrColValueList = New ArrayList
                arrColValueList.Add(1)
                arrColValueList.Add(0)
                arrColValueList.Add(strUserId)

                dsList = New DataSet
                ''List Out Put variable
                dsList = objDB.storeProcedureDataset("SELECTDRFL", arrColList, arrColValueList, Nothing, Nothing, Nothing, Nothing)
                tblProd = GridTable()
                tblTemp = New DataTable
                ' Table 1 of the result holds the security rows, and table 0 holds the folders.
                dsList.Tables(1).TableName = "Security"
                tblTemp = dsList.Tables("Security")
                ' On the first load the cache is created from this result; the loop below then
                ' removes those same rows and merges them in again, which leaves them unchanged.
                If dsSecurityRight Is Nothing Then
                    dsSecurityRight = New DataSet
                    dsSecurityRight.Merge(tblTemp)
                End If
                ' For each incoming security row, the cached row with the same SecurityID and
                ' Userid is marked deleted. AcceptChanges then removes it, and Merge adds the
                ' fresh copy, so the cache holds the latest rights for each pair.
                For intCount = 0 To tblTemp.Rows.Count - 1
                    drExisting = dsSecurityRight.Tables(0).Select("SecurityID='" & tblTemp.Rows(intCount).Item("SecurityID") & " ' and Userid='" & tblTemp.Rows(intCount).Item("Userid") & "'")
                    If drExisting.Length > 0 Then
                        drExisting(0).Delete()
                    End If

                Next
                dsSecurityRight.Tables(0).AcceptChanges()
                dsSecurityRight.Merge(tblTemp)


                For intCount1 = 0 To dsList.Tables(0).Rows.Count - 1

                    ' SEIDs that fail are not added to arr, so every folder with that SEID is
                    ' checked again and skipped again.
                    If arr.Contains(dsList.Tables(0).Rows(intCount1).Item("SEID")) = False Then

                        Dim rows As DataRow()
                        rows = tblTemp.Select("securityid='" & dsList.Tables(0).Rows(intCount1).Item("SEID") & "'")

                        ' Only the security rows for this SEID are passed in, and folders without
                        ' the list right are left out of the grid.
                        If FileFolderRight(dsList.Tables(0).Rows(intCount1).Item("SEID"), dsList.Tables(0).Rows(intCount1).Item("OWNERID"), RIGHT.LIST, Nothing, rows) = False Then
                            Continue For
                        Else
                            arr.Add(dsList.Tables(0).Rows(intCount1).Item("SEID"))
                        End If

                    End If
                    oProdListDr = tblProd.NewRow
                    oProdListDr.Item("Name") = dsList.Tables(0).Rows(intCount1).Item("DFNAME")
                    oProdListDr.Item("Path") = dsList.Tables(0).Rows(intCount1).Item("Folderid")
                    ' The icon index is looked up by the Iconid prefixed with "AUM", and the same
                    ' index picks the thumbnail image below.
                    oProdListDr.Item("Icon") = GetIconIDX("AUM" & dsList.Tables(0).Rows(intCount1).Item("Iconid"))
                    oProdListDr.Item("Description") = dsList.Tables(0).Rows(intCount1).Item("DFDESC")
                    oProdListDr.Item("Created Date") = dsList.Tables(0).Rows(intCount1).Item("CRDATE")
                    oProdListDr.Item("Modified Date") = dsList.Tables(0).Rows(intCount1).Item("MDDATE")
                    oProdListDr.Item("Accessed Date") = dsList.Tables(0).Rows(intCount1).Item("ACDATE")
                    oProdListDr.Item("Tag") = "b"
                    oProdListDr.Item("ID") = dsList.Tables(0).Rows(intCount1).Item("DFID")
                    oProdListDr.Item("Check Out") = DBNull.Value
                    oProdListDr.Item("SEID") = dsList.Tables(0).Rows(intCount1).Item("SEID")
                    oProdListDr.Item("OWNERID") = dsList.Tables(0).Rows(intCount1).Item("OWNERID")
                    oProdListDr.Item("Owner") = dsList.Tables(0).Rows(intCount1).Item("ONAME")
                    oProdListDr.Item("Notes") = dsList.Tables(0).Rows(intCount1).Item("Notes")
                    Dim Thumbnail As Image = objMain.imglstMain.Images.Item(oProdListDr.Item("Icon"))
                    oProdListDr.Item("Thumbnail") = Thumbnail
                    Dim intflagimg As Int32 = -1
                    ' A null FLAGIMAGE becomes -1.
                    intflagimg = IIf(dsList.Tables(0).Rows(intCount1).Item("FLAGIMAGE") Is DBNull.Value, -1, dsList.Tables(0).Rows(intCount1).Item("FLAGIMAGE"))
                    oProdListDr.Item("FLAGICON") = intflagimg
                    ' Empty strings make lvexplorer_CustomCardLayout hide these fields: "" is not
                    ' a Bitmap, and an empty PageNo counts as absent.
                    oProdListDr.Item("Prev") = ""
                    oProdListDr.Item("Next") = ""
                    oProdListDr.Item("PageNo") = ""

                    tblProd.Rows.Add(oProdListDr)
                Next
                objDB.sqlcmd.Dispose()

                ' The view held by gdExplorer.MainView becomes the active view, and objMain
                ' receives both that view and tblProd for use by other code.
                gdExplorer.DataSource = tblProd
                gdExplorer.RepositoryItems.Add(iconCombo)


                If blnthumbnail Then
                    Me.lvexplorer.OptionsBehavior.ScrollVisibility = Views.Base.ScrollVisibility.Always
                    lvexplorer = gdExplorer.MainView
                    objMain.gvActiveView = lvexplorer
                Else
                    Me.gvExplorer = gdExplorer.MainView
                    objMain.gvActiveView = gvExplorer
                End If
                objMain.ActiveTable = tblProd
                gdExplorer.RepositoryItems.Add(imgFlagRepo)


                If blnthumbnail = False Then
                    ' The editor is assigned while editing is allowed and editing is then turned
                    ' off, so the icon and flag cells render through the repository items but
                    ' cannot be edited.
                    Me.gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
                    Me.gvExplorer.Columns("Icon").ColumnEdit = iconCombo
                    Me.gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
                    Me.gvExplorer.Columns("Icon").VisibleIndex = 0

                    Me.gvExplorer.Columns("Icon").OptionsFilter.AllowFilter = False
                    ' Version and Type come from GridTable but are hidden by setting VisibleIndex
                    ' to -1.
                    Me.gvExplorer.Columns("Version").VisibleIndex = -1
                    Me.gvExplorer.Columns("Type").VisibleIndex = -1
                    Me.gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                    Me.gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                    Me.gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                    ' The flag column sits second, after Icon, with no caption and a fixed width.
                    Me.gvExplorer.Columns("FLAGICON").VisibleIndex = 1
                    Me.gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                    Me.gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False

                End If


            Catch ex As Exception
                WriteLog(ex.ToString())
                If show_error Then
                    MsgBox(ex.ToString)
                End If
            End Try
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Marks per-card differences so each card shows Prev and Next only when they hold a Bitmap,
    ''' and PageNo only when it is non-null and non-empty. Rows loaded by FillDocsvault therefore
    ''' show none of the three.
    ''' </summary>
    Private Sub lvexplorer_CustomCardLayout(ByVal sender As Object, ByVal e As LayoutViewCustomCardLayoutEventArgs) Handles lvexplorer.CustomCardLayout
        Dim view As LayoutView = TryCast(sender, LayoutView)
        Dim imageExists As Boolean
        Dim EmailVal, PageNoval As Object
        Dim isPageno As Boolean

        For Each field As LayoutViewColumn In view.Columns
            If field.FieldName = "Prev" Or field.FieldName = "Next" Then
                EmailVal = view.GetRowCellValue(e.RowHandle, field)
                imageExists = False
                If IsDBNull(EmailVal) Then
                    imageExists = False
                Else
                    If TypeOf EmailVal Is Bitmap Then
                        imageExists = True
                    End If
                End If
                e.CardDifferences.AddItemDifference(field.LayoutViewField.Name, LayoutItemDifferenceType.ControlContent, imageExists)
            ElseIf field.FieldName = "PageNo" Then
                PageNoval = view.GetRowCellValue(e.RowHandle, field)
                isPageno = True
                If IsDBNull(PageNoval) Then
                    isPageno = False
                ElseIf PageNoval = "" Then
                    isPageno = False
                End If
                e.CardDifferences.AddItemDifference(field.LayoutViewField.Name, LayoutItemDifferenceType.ControlContent, isPageno)
            End If
        Next


    End Sub
    ''' <summary>
    ''' Draws one card of lvexplorer into an off-screen bitmap and crops it to the card's bounds. On
    ''' an exception it logs the error and returns Nothing, and OptimizeMemory runs on both paths.
    ''' </summary>
    Private Function GetPicture(ByVal layoutCard As LayoutViewCard) As Bitmap
        Try
            Dim rect As Rectangle

            ' The drawing surface is twice the grid's width and height, and the card's bounds must
            ' fall inside it for the crop below to capture the card.
            rect = New Rectangle(0, 0, gdExplorer.Width * 2, gdExplorer.Height * 2)

            'Creating first bitmap with all necessary data
            Using bmp As New Bitmap(rect.Width, rect.Height, _
                    Imaging.PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(bmp)

                    'Using DX buffered graphics to handle the nuances of drawing
                    Using bi As DevExpress.Utils.Drawing.XtraBufferedGraphics = DevExpress.Utils.Drawing.XtraBufferedGraphicsManager.Current.Allocate(g, rect)
                        ' The white background is what MakeTransparent removes later, so any
                        ' pure-white pixels inside the card become transparent too.
                        bi.Graphics.Clear(Color.White)

                        'Getting appropriate painter to draw the required card, transferring necessary parameters (g, layoutCard.ViewInfo, layoutCard.Bounds)
                        Dim painter As DevExpress.Utils.Drawing.ObjectPainter = CType(Me.lvexplorer, DevExpress.XtraLayout.ILayoutControl).PaintStyle.GetPainter(layoutCard)
                        Using dxCache As New DevExpress.Utils.Drawing.GraphicsCache(New DevExpress.Utils.Drawing.DXPaintEventArgs(bi.Graphics, rect))
                            Try
                                ' The painter needs a graphics cache on the ViewInfo, and the
                                ' cache is removed in Finally so the card does not keep a cache
                                ' that is about to be disposed.
                                layoutCard.ViewInfo.Cache = dxCache
                                painter.DrawObject(layoutCard.ViewInfo)
                            Finally
                                layoutCard.ViewInfo.Cache = Nothing
                            End Try
                        End Using

                        'Rendering the card
                        bi.Render()
                    End Using


                    ' The crop trims 4 px from the left, top and right and 22 px from the bottom.
                    ' For example, a 200x150 card at (10,20) gives a 192x124 area at (14,24).
                    Dim myRect As New Rectangle(layoutCard.Bounds.X + 4, layoutCard.Bounds.Y + 4, layoutCard.Bounds.Width - 8, layoutCard.Bounds.Height - 26)

                    Dim img As New Bitmap(myRect.Width, myRect.Height)
                    Using gr As Graphics = Graphics.FromImage(img)
                        ' The source area myRect is copied to the top-left of img, so img holds
                        ' only the card.
                        gr.DrawImage(bmp, 0, 0, myRect, GraphicsUnit.Pixel)

                    End Using
                    img.MakeTransparent(Color.White)
                    Return img
                End Using
            End Using


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Function

End Class
End Namespace
