' Fills the tabs of the bottom information panel for the item selected in the grid or the explorer
' tree. The single routine branches on the tab name. For most tabs it first checks a right through
' FileFolderRight, then calls the "GETALL" stored procedure through objDB with an INTID selector,
' an FID and the user's UID, and loads the result into a named table of the shared dataset dsInfo.
' A table that already exists in dsInfo is never reloaded, so a fresh load needs that table
' removed first. Derived columns such as flag index, icon, name and display size are added to the
' loaded rows before they are bound to their grid, and TabInformation_GridSetting is then called
' for that tab. Errors are logged and optionally shown, and AppyZenvaVan4 runs in the Finally
' block on every path.
Imports System.IO
Imports GalbeRio.ModMain
Imports galberio.ClsCommon
Imports Microsoft.Win32
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Namespace ZenvaVan

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' strTab is the tab page name and is compared upper-cased. A non-empty strfolder is used as
    ''' the FID instead of the focused grid row, and it switches the General tab to reading folder
    ''' fields from the query result rather than from grid cells.
    ''' </summary>
    Sub TabInformation(ByVal strTab As String, Optional ByVal strfolder As String = "")
        'Adding Information into the BottomPanel and TAB controls
        Try
            ' Nothing is loaded while the bottom panel is hidden. Because this exit is inside the
            ' Try, the Finally block still runs.
            If PnlBottom.Visible = False Then Exit Sub


            Dim strfid As String
            Dim strOwnerid As String
            Dim strTabname As String

            ' blnClickOnGrid only chooses where SEID and OWNERID for the rights checks come from:
            ' the focused grid row or the focused tree node. The other values below are still read
            ' from gvActiveView in both cases.
            If blnClickOnGrid = True Then ' Check The Grid is Active
                strfid = gvActiveView.GetFocusedRowCellValue("SEID")
                strOwnerid = gvActiveView.GetFocusedRowCellValue("OWNERID")
            Else
                strfid = trvExplorer.FocusedNode.Item("SEID")
                strOwnerid = trvExplorer.FocusedNode.Item("OWNERID")
            End If

            ' Upper-casing makes the match case-insensitive, so "tpGeneral" and "TPGENERAL" both
            ' select the General branch. A name that matches no Case does nothing except run the
            ' Finally block.
            strTabname = strTab.ToUpper
            Select Case strTabname
                Case "TPGENERAL"
                    PanelControl1.Visible = False
                    Dim blnExists As Boolean
                    ' If the General table is already in dsInfo, the empty Then branch leaves the
                    ' controls showing what the earlier load put there.
                    blnExists = dsInfo.Tables.Contains("General")
                    If blnExists = True Then ' Checks Wheather The DataTable Exists
                    Else

                        ' An empty strfolder means the details come from the focused grid row.
                        ' Otherwise the folder branch below queries by the given ID.
                        If strfolder = "" Then ' Checks the Folder Name
                            ' Information that will be Displayed in the General TAB

                            If FileFolderRight(strfid, strOwnerid, RIGHT.PREVIEW, Nothing, Nothing) Then ' Checks User Right For the Selected Item

                                ' Flags are fetched only when FLAGICON is not null and not -1. If
                                ' they are skipped, no General table is created, and the check
                                ' below sets vgdFlag.DataSource to Nothing.
                                If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "FLAGICON")) Then
                                    If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "FLAGICON") <> -1 Then
                                        arrParam = New ArrayList
                                        arrValue = New ArrayList
                                        ' arrParam and arrValue are parallel lists, so the name at
                                        ' each index pairs with the value at the same index. INTID
                                        ' is 0 for this load; the other loads pass 9, 7, 5, 1, 4
                                        ' and 6.
                                        arrParam.Add("INTID")
                                        arrValue.Add(0) ' Its an Integer
                                        arrParam.Add("FID")
                                        ' For IDs starting with "DR", the row's Path is sent as
                                        ' FID instead of its ID.
                                        If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                            arrValue.Add(gvActiveView.GetFocusedRowCellValue("Path"))
                                        Else
                                            arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                                        End If
                                        arrParam.Add("UID")
                                        arrValue.Add(strUserId)
                                        ' The result lands in dsInfo under the name "General",
                                        ' which is the name the existence check above looks for
                                        ' next time.
                                        objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "General", Nothing)
                                    End If
                                End If
                                If Not dsInfo.Tables("General") Is Nothing Then ' Checks the Datatable Wheather any data
                                    ' FlagImg holds each row's position in imgList and in the
                                    ' combo items, which lets vgdFlag show the matching image and
                                    ' name.
                                    Dim dcolFlagImg As New DataColumn("FlagImg", Type.GetType("System.Int32"))
                                    imgflagVgd.Items.Clear()
                                    dsInfo.Tables("General").Columns.Add(dcolFlagImg)
                                    Dim imgList As New ImageList
                                    Dim ilCntr As Integer = 0
                                    For Each drFlgImg As DataRow In dsInfo.Tables("General").Rows
                                        ' Images are copied from ImgFlag by FLAGIMAGEID into a new
                                        ' list in row order, so each image's index equals ilCntr
                                        ' for its row.
                                        imgList.Images.Add(ImgFlag.Images.Item(drFlgImg("FLAGIMAGEID")))

                                        'Addition of Tool Tip
                                        If ilCntr = dsInfo.Tables("General").Rows.Count - 1 Then
                                            ' Every item except the last gets " ," appended, so
                                            ' three flags A, B and C display as "A ,", "B ,", "C".
                                            ' Doubling & to && makes a literal ampersand display
                                            ' instead of a mnemonic.
                                            Dim cboItem As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(Replace(drFlgImg("FLGNAME").ToString, "&", "&&"), ilCntr, ilCntr)
                                            imgflagVgd.Items.Add(cboItem)
                                        Else
                                            Dim cboItem As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(Replace(drFlgImg("FLGNAME").ToString, "&", "&&") & " ,", ilCntr, ilCntr)
                                            imgflagVgd.Items.Add(cboItem)
                                        End If

                                        ' The row stores its own index, which is the value that
                                        ' picks its combo item and image.
                                        drFlgImg("FlagImg") = ilCntr
                                        ilCntr += 1
                                    Next
                                    ' The table is bound first, then the image list is assigned,
                                    ' and only then are the tab's grid settings applied.
                                    vgdFlag.DataSource = dsInfo.Tables("General")
                                    imgflagVgd.SmallImages = imgList
                                    TabInformation_GridSetting(strTab)
                                Else
                                    vgdFlag.DataSource = Nothing
                                End If

                                ' IIf evaluates both of its arguments, so the cell is read either
                                ' way. A DBNull value is shown as an empty string.
                                txtVer.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Version") Is System.DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Version"))

                                ' For file IDs, which start with "FL", a blank or single-space
                                ' version is shown as 1.
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FL") Then
                                    If txtVer.Text = " " Or txtVer.Text = "" Then txtVer.Text = 1
                                End If

                                txtOwner.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Owner") Is System.DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Owner"))

                                ' When LinkTo is null, the target field and its label are hidden.
                                ' Otherwise the target shown is the second segment of
                                ' GetPath(LinkTo, "N") split on ">", so "x>y" shows "y".
                                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LinkTo") Is System.DBNull.Value Then
                                    txtTarget.Text = ""
                                    lbltarget.Visible = False
                                    txtTarget.Visible = False
                                Else
                                    Dim strid As String
                                    strid = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LinkTo")
                                    Dim ArrPath() As String = GetPath(strid, "N").Split(">")
                                    txtTarget.Text = ArrPath(1)
                                    txtTarget.Visible = True
                                    lbltarget.Visible = True
                                End If

                                ' Ampersands in version notes and description are doubled so they
                                ' display literally.
                                txtVerNote.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "VersionNotes") Is System.DBNull.Value, "", Replace(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "VersionNotes").ToString, "&", "&&"))
                                txtCheckOutBy.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Out By") Is System.DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Out By"))
                                ' The checkout label and field are visible only when a checkout
                                ' user is present.
                                If txtCheckOutBy.Text = "" Then
                                    lblCheckout.Visible = False
                                    txtCheckOutBy.Visible = False
                                Else
                                    lblCheckout.Visible = True
                                    txtCheckOutBy.Visible = True
                                End If
                                txtDescp.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Description") Is System.DBNull.Value, "", Replace(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Description").ToString, "&", "&&"))
                                txtsize.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Display Size") Is System.DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Display Size"))
                                txtCreated.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Created Date") Is System.DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Created Date"))
                                txtmodifd.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Modified Date") Is System.DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Modified Date"))

                                ' FD and DR items show an icon from imglstMain. The name at the
                                ' row's Icon position in IconArrayMain has every "Me" and "Others"
                                ' removed, and IndexOf then finds the base name's position. For
                                ' example, "folderMe" becomes "folder".
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FD") Or gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                    pictbtmpanel.EditValue = imglstMain.Images(IconArrayMain.IndexOf((IconArrayMain(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Icon")).ToString.Replace("Me", "")).Replace("Others", "")))
                                Else
                                    ' Thumbnails are set only when blnthumbnail is False. A Bitmap
                                    ' in the cell means the bytes have not been fetched yet, so
                                    ' they are read from the container table by the ID's file
                                    ' name, with quotes doubled. If no bytes come back, the large
                                    ' icon for the file's extension is shown.
                                    If blnthumbnail = False Then
                                        If TypeOf (gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Thumbnail")) Is System.Drawing.Bitmap Then
                                            Dim thumnail As Byte() = TryCast(objDB.cmdExecuteScalar("select thumbnail from container where fileid='" & Path.GetFileName(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")).Replace("'", "''") & "'", False), Byte())
                                            If thumnail Is Nothing Then
                                                pictbtmpanel.EditValue = getLargeIcon(Path.GetExtension(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Name")))
                                            Else
                                                pictbtmpanel.EditValue = DevExpress.XtraEditors.Controls.ByteImageConverter.FromByteArray(thumnail)
                                                ' The fetched bytes are written back into the row.
                                                ' The next visit then finds a byte array instead of
                                                ' a Bitmap and takes the Else branch without
                                                ' querying again.
                                                gvActiveView.SetRowCellValue(gvActiveView.FocusedRowHandle, "Thumbnail", thumnail)
                                            End If
                                        Else
                                            pictbtmpanel.EditValue = DevExpress.XtraEditors.Controls.ByteImageConverter.FromByteArray(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Thumbnail"))
                                        End If
                                    End If

                                End If
                                ' visibility_GnrlTb_Bottom runs only after the PREVIEW check has
                                ' passed.
                                visibility_GnrlTb_Bottom()
                            End If

                        Else
                            ' In the folder branch the rights check comes first, and the load uses
                            ' INTID 9 with strfolder as the FID.
                            If FileFolderRight(strfid, strOwnerid, RIGHT.PREVIEW, Nothing, Nothing) Then ' Checks User Right For the Selected Item
                                ' Information that will be Displayed in the General TAB
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                arrParam.Add("INTID")
                                arrValue.Add(9) ' Its an Integer
                                arrParam.Add("FID")
                                arrValue.Add(strfolder)
                                arrParam.Add("UID")
                                arrValue.Add(strUserId)
                                objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "General", Nothing)
                                If Not dsInfo.Tables("General") Is Nothing Then ' Checks the Datatable Wheather any data
                                    Dim dcolFlagImg As New DataColumn("FlagImg", Type.GetType("System.Int32"))
                                    imgflagVgd.Items.Clear()
                                    dsInfo.Tables("General").Columns.Add(dcolFlagImg)
                                    Dim imgList As New ImageList
                                    Dim ilCntr As Integer = 0
                                    For Each drFlgImg As DataRow In dsInfo.Tables("General").Rows


                                        ' Rows with a null FLAGIMAGEID get no image and no combo
                                        ' item, and their FlagImg stays null. ilCntr counts only
                                        ' rows that have a flag, so the image and item indexes
                                        ' stay contiguous.
                                        If Not drFlgImg("FLAGIMAGEID") Is DBNull.Value Then
                                            imgList.Images.Add(ImgFlag.Images.Item(drFlgImg("FLAGIMAGEID")))


                                            'Addition of Tool Tip
                                            If ilCntr = dsInfo.Tables("General").Rows.Count - 1 Then
                                                Dim cboItem As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(drFlgImg("FLGNAME"), ilCntr, ilCntr)
                                                imgflagVgd.Items.Add(cboItem)
                                            Else
                                                Dim cboItem As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(drFlgImg("FLGNAME") & " ,", ilCntr, ilCntr)
                                                imgflagVgd.Items.Add(cboItem)
                                            End If

                                            drFlgImg("FlagImg") = ilCntr
                                            ilCntr += 1
                                        End If

                                    Next


                                    vgdFlag.DataSource = dsInfo.Tables("General")
                                    imgflagVgd.SmallImages = imgList


                                    TabInformation_GridSetting(strTab)
                                Else
                                    vgdFlag.DataSource = Nothing
                                End If
                                ' For a folder, owner, checkout user, description, dates and icon
                                ' come from the first General row. Version, version notes, target
                                ' and size do not apply to folders and are cleared.
                                If Not dsInfo.Tables("General") Is Nothing AndAlso dsInfo.Tables("General").Rows.Count > 0 Then
                                    txtVer.Text = ""
                                    txtOwner.Text = IIf(dsInfo.Tables("General").Rows(0)("USERNAME") Is System.DBNull.Value, "", dsInfo.Tables("General").Rows(0)("USERNAME"))
                                    txtTarget.Text = ""
                                    lbltarget.Visible = False
                                    txtTarget.Visible = False
                                    txtVerNote.Text = ""
                                    txtCheckOutBy.Text = IIf(dsInfo.Tables("General").Rows(0)("CHECKOUTBY") Is System.DBNull.Value, "", dsInfo.Tables("General").Rows(0)("CHECKOUTBY"))
                                    If txtCheckOutBy.Text = "" Then
                                        lblCheckout.Visible = False
                                        txtCheckOutBy.Visible = False
                                    Else
                                        lblCheckout.Visible = True
                                        txtCheckOutBy.Visible = True
                                    End If
                                    txtDescp.Text = IIf(dsInfo.Tables("General").Rows(0)("FOLDERDESC") Is System.DBNull.Value, "", dsInfo.Tables("General").Rows(0)("FOLDERDESC"))
                                    txtsize.Text = ""
                                    txtCreated.Text = IIf(dsInfo.Tables("General").Rows(0)("FOLDERCREATEDATE") Is System.DBNull.Value, "", dsInfo.Tables("General").Rows(0)("FOLDERCREATEDATE"))
                                    txtmodifd.Text = IIf(dsInfo.Tables("General").Rows(0)("FOLDERMODIFIEDDATE") Is System.DBNull.Value, "", dsInfo.Tables("General").Rows(0)("FOLDERMODIFIEDDATE"))
                                    ' The icon is looked up in IconArrayMain by the name formed
                                    ' from "AUM" and the row's Iconid. That position is then used
                                    ' to index objMain.imglstMain.
                                    pictbtmpanel.EditValue = objMain.imglstMain.Images(IconArrayMain.IndexOf("AUM" & dsInfo.Tables("General").Rows(0)("Iconid")))

                                End If

                            End If

                        End If

                        ' The sub returns right after a first load. When the table already
                        ' existed, control instead falls through to End Select. Both paths end in
                        ' the Finally block.
                        Exit Sub
                    End If

                    ' VERSION Information
                Case "TPVERSION"
                    ' The Version tab requires the READ right rather than PREVIEW.
                    PanelControl1.Visible = False
                    If FileFolderRight(strfid, strOwnerid, RIGHT.READ, Nothing, Nothing) Then ' Checks User Right For the Selected Item
                        Dim blnExists As Boolean
                        blnExists = dsInfo.Tables.Contains("Version")
                        If blnExists = True Then ' Checks Wheather The DataTable Exists
                        Else
                            Dim strTempID As String
                            If strfolder = "" Then ' Checks the Folder Name
                                strTempID = gvActiveView.GetFocusedRowCellValue("ID")
                            Else
                                strTempID = strfolder
                            End If

                            ' Versions are loaded only for IDs starting with "FL". Any other ID
                            ' clears gdVersion, and the Version table is left uncreated, so a
                            ' later call queries again.
                            If strTempID.StartsWith("FL") Then
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                arrParam.Add("INTID")
                                arrValue.Add(7) ' Its an Integer
                                arrParam.Add("FID")
                                arrValue.Add(strTempID)
                                arrParam.Add("UID")
                                arrValue.Add(strUserId)
                                objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "Version", Nothing)
                                ' ICON and DISPLAYSIZE are not returned by the query, so they are
                                ' added after the load and filled row by row.
                                dsInfo.Tables("Version").Columns.Add(New DataColumn("ICON", Type.GetType("System.Object")))
                                dsInfo.Tables("Version").Columns.Add(New DataColumn("DISPLAYSIZE", Type.GetType("System.String")))
                                For Each dsversion As DataRow In dsInfo.Tables("Version").Rows
                                    If strfolder = "" Then
                                        ' Without a folder, every version row gets the icon for
                                        ' the focused row's Name extension. With a folder, every
                                        ' row gets the first image of objMain.imgChkOut.
                                        dsversion("ICON") = GetIconIDX(Path.GetExtension(gvActiveView.GetFocusedRowCellValue("Name")))
                                    Else
                                        dsversion("ICON") = objMain.imgChkOut.Images(0)
                                    End If
                                    ' FILESIZE is converted to Long and formatted through
                                    ' DisplaySize into the display column.
                                    dsversion.Item("DISPLAYSIZE") = DisplaySize(CType(dsversion.Item("FILESIZE"), Long))
                                    ' A page count of 0 becomes DBNull so the grid shows an empty
                                    ' cell; a count of 12 stays 12.
                                    dsversion.Item("PAGECOUNT") = IIf(dsversion.Item("PAGECOUNT") = 0, System.DBNull.Value, dsversion.Item("PAGECOUNT"))
                                Next
                                gdVersion.DataSource = dsInfo.Tables("Version")
                                TabInformation_GridSetting(strTab)
                            Else

                                gdVersion.DataSource = Nothing
                            End If

                        End If
                    Else
                        gdVersion.DataSource = Nothing
                    End If
                    ' VERSION Information Over

                    ' BEGIN‘ RELATION TAB
                Case "TPRELATION"
                    ' The Relation tab shows the link panel as "Set Relation". Unlike the other
                    ' data tabs, it has no rights check before loading.
                    PanelControl1.Visible = True
                    hypbtmpnl.Text = "Set Relation"
                    hypbtmpnl.ToolTip = "Set Relation"
                    Dim blnExists As Boolean
                    blnExists = dsInfo.Tables.Contains("Relation")
                    If blnExists = True Then ' Checks Wheather The DataTable Exists
                    Else

                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("INTID")
                        arrValue.Add(5) ' Its an Integer
                        arrParam.Add("FID")
                        If strfolder = "" Then
                            ' As in the General load, "DR" IDs send their Path and other IDs send
                            ' their ID. A non-empty strfolder overrides both.
                            If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                arrValue.Add(gvActiveView.GetFocusedRowCellValue("Path"))
                            Else
                                arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                            End If
                        Else
                            arrValue.Add(strfolder)
                        End If
                        arrParam.Add("UID")
                        arrValue.Add(strUserId)
                        objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "Relation", Nothing)
                        dsInfo.Tables("Relation").Columns.Add(New DataColumn("ICON", Type.GetType("System.Object")))
                        dsInfo.Tables("Relation").Columns.Add(New DataColumn("NAME", Type.GetType("System.String")))
                        For Each dsrelation As DataRow In dsInfo.Tables("Relation").Rows
                            ' NAME is the part of FNAME after the last backslash, so "C:\a\b.txt"
                            ' gives "b.txt". With no backslash, LastIndexOf returns -1 and the
                            ' whole string is kept.
                            dsrelation.Item("NAME") = dsrelation.Item("FNAME").ToString.Substring(dsrelation.Item("FNAME").ToString.LastIndexOf("\") + 1)
                            ' An FFID starting with "FD" gets a folder icon from "AUM" and ICONID.
                            ' Other rows get an icon from NAME's extension.
                            If dsrelation.Item("FFID").ToString.Substring(0, 2) = "FD" Then
                                Dim checkFrnd As Integer
                                ' checkFrnd is 0 when the item is not checked out, 1 when it is
                                ' checked out by strUserId, and 2 when it is checked out by anyone
                                ' else.
                                If dsrelation.Item("CHECKOUTBY") Is DBNull.Value Then
                                    checkFrnd = 0
                                Else
                                    If dsrelation.Item("CHECKOUTBY") = strUserId Then
                                        checkFrnd = 1
                                    Else
                                        checkFrnd = 2
                                    End If
                                End If
                                dsrelation.Item("ICON") = GetIconIDX("AUM" & dsrelation.Item("ICONID"), checkFrnd, False)
                            Else

                                Dim blnLnk As Boolean
                                Dim checkFrnd As Integer
                                If dsrelation.Item("CHECKOUTBY") Is DBNull.Value Then
                                    checkFrnd = 0
                                Else
                                    If dsrelation.Item("CHECKOUTBY") = strUserId Then
                                        checkFrnd = 1
                                    Else
                                        checkFrnd = 2
                                    End If
                                End If
                                ' A NAME ending in ".lnk" is passed as a link to GetIconIDX. The
                                ' match is case-sensitive.
                                If dsrelation.Item("NAME").ToString.EndsWith(".lnk") Then
                                    blnLnk = True
                                Else
                                    blnLnk = False
                                End If
                                dsrelation.Item("ICON") = GetIconIDX(Path.GetExtension(dsrelation.Item("NAME")), checkFrnd, blnLnk)
                            End If
                        Next

                        gdRelation.DataSource = dsInfo.Tables("Relation")
                        TabInformation_GridSetting(strTab)

                    End If
                    ' END‘ RELATION TAB

                    ' BEGIN SECURITY TAB
                Case "TPSECURITY"
                    PanelControl1.Visible = False
                    ' The Security tab needs PREVIEW, loads with INTID 1, and maps "DR" IDs to
                    ' their Path, like the General and Relation loads.
                    If FileFolderRight(strfid, strOwnerid, RIGHT.PREVIEW, Nothing, Nothing) Then ' Checks User Right For the Selected Item
                        Dim blnExists As Boolean
                        blnExists = dsInfo.Tables.Contains("Security")
                        If blnExists = True Then ' Checks Wheather The DataTable Exists
                        Else

                            arrParam = New ArrayList
                            arrValue = New ArrayList
                            arrParam.Add("INTID")
                            arrValue.Add(1) ' Its an Integer
                            arrParam.Add("FID")
                            If strfolder = "" Then
                                If Convert.ToString(gvActiveView.GetFocusedRowCellValue("ID")).StartsWith("DR") Then
                                    arrValue.Add(gvActiveView.GetFocusedRowCellValue("Path"))
                                Else
                                    arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                                End If
                            Else
                                arrValue.Add(strfolder)
                            End If
                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "Security", Nothing)
                            ' FillGridRightfolder receives the loaded table. This branch does not
                            ' call TabInformation_GridSetting.
                            FillGridRightfolder(dsInfo.Tables("Security"))
                        End If
                    Else
                        gdRight.DataSource = Nothing
                    End If

                    ' END SECURITY TAB


                    ' BEGIN AUDIT TRAIL TAB
                Case "TPAUDITTRAIL"
                    PanelControl1.Visible = False
                    ' The Audit Trail tab needs READ and loads with INTID 4. Here the grid row's
                    ' ID is always sent, even for "DR" items.
                    If FileFolderRight(strfid, strOwnerid, RIGHT.READ, Nothing, Nothing) Then ' Checks User Right For the Selected Item
                        Dim blnExists As Boolean
                        blnExists = dsInfo.Tables.Contains("Audittrail")
                        If blnExists = True Then ' Checks Wheather The DataTable Exists
                        Else

                            arrParam = New ArrayList
                            arrValue = New ArrayList
                            arrParam.Add("INTID")
                            arrValue.Add(4) ' Its an Integer
                            arrParam.Add("FID")
                            If strfolder = "" Then
                                arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                            Else
                                arrValue.Add(strfolder)
                            End If
                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "Audittrail", Nothing)
                            gdAudittrail.DataSource = dsInfo.Tables("Audittrail")
                            TabInformation_GridSetting(strTab)
                        End If

                    Else
                        gdAudittrail.DataSource = Nothing
                    End If
                    ' AUDIT TRAIL TAB OVER

                    ' SHORTCUT TAB
                Case "TPSHORTCUTS"
                    If strfolder = "" Then
                        ' The shortcut panel, labelled "Create Link", is shown only for a grid row
                        ' whose ID starts with "FL" and whose LinkTo is null. Folders and linked
                        ' items hide it. Because the condition uses And, both cell reads always
                        ' run.
                        If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LinkTo") Is System.DBNull.Value And gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.StartsWith("FL") Then
                            PanelControl1.Visible = True
                            hypbtmpnl.Text = "Create Link"
                            hypbtmpnl.ToolTip = "Create Link"
                        Else

                            PanelControl1.Visible = False
                        End If
                    Else
                        PanelControl1.Visible = False
                    End If

                    ' Shortcut data is loaded only while the panel is visible. Otherwise
                    ' gdShortcuts is left as it was.
                    If PanelControl1.Visible = True Then

                        Dim blnExists As Boolean
                        blnExists = dsInfo.Tables.Contains("Shortcuts")

                        If blnExists = True Then ' Checks Wheather The DataTable Exists
                        Else
                            arrParam = New ArrayList
                            arrValue = New ArrayList
                            arrParam.Add("INTID")
                            arrValue.Add(6) ' Its an Integer
                            arrParam.Add("FID")
                            If strfolder = "" Then
                                arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                            Else
                                arrValue.Add(strfolder)
                            End If
                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "Shortcuts", Nothing)

                            Dim dscolName As New DataColumn("Name", Type.GetType("System.String"))
                            Dim dscolIcon As New DataColumn("Icon", Type.GetType("System.Object"))
                            Dim strext As String
                            Dim arrFullName() As String

                            dsInfo.Tables("Shortcuts").Columns.Add(dscolName)
                            dsInfo.Tables("Shortcuts").Columns.Add(dscolIcon)

                            For Each dttmp As DataRow In dsInfo.Tables("Shortcuts").Rows
                                ' Column1 is split on ">", and its second segment becomes the
                                ' shortcut's Name.
                                arrFullName = dttmp("Column1").ToString.Split(">")
                                dttmp("Name") = arrFullName(1)
                                ' The name is lower-cased, its last extension is dropped, and the
                                ' extension before it is taken. So "Report.DOCX.lnk" gives
                                ' ".docx", which is passed to GetIconIDX with checkout state 0 and
                                ' the link flag set.
                                strext = Path.GetExtension(Path.GetFileNameWithoutExtension(arrFullName(1).ToLower))
                                dttmp("Icon") = GetIconIDX(strext, 0, True)

                            Next

                            ' AcceptChanges marks the added Name and Icon values as unchanged, so
                            ' the rows do not carry pending edits into the grid.
                            dsInfo.Tables("Shortcuts").AcceptChanges()


                            gdShortcuts.DataSource = dsInfo.Tables("Shortcuts")
                            TabInformation_GridSetting(strTab)
                        End If

                    End If
                    ' SHORTCUT OVER

            End Select

        Catch ex As Exception
            ' Any failure in any tab is logged in full. It is also shown in a message box only
            ' when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' The Finally block runs on every exit, including the early returns when the panel is
            ' hidden and after the General load.
            AppyZenvaVan4()
        End Try


    End Sub
End Class
End Namespace
