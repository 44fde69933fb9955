' Sets up a properties dialog for a selected cabinet, folder or file, and prepares a default
' column list and a drawer icon picker for it. When several grid rows are selected, the load
' handler hides the editors and most tabs and shows one combined location. For a single item it
' branches on the two-letter prefix of strFileFolderID ("DR", "FD" or "FL"), fills the matching
' profile and moves labels about, then runs the common general, audit and column chooser setup.
' The code relies on shared state set before the form opens, such as strFileFolderID, drwr,
' blnClickOnGrid and objMain, and it queries the database through MainModule.objDB. Each routine
' logs any exception and shows it only when Show_Error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid

Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.Odbc
Imports System.IO
Imports dvpShellContext
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Management
Imports DevExpress.Utils.StyleCollection


Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Load"
    ''' <summary>
    ''' strFileFolderID must be at least two characters long, and at least ten in the multi-select
    ''' path for a non-cabinet item, because Substring reads that many. A shorter ID throws, and the
    ''' Catch at the end logs it, leaving the form partly set up.
    ''' </summary>
    Private Sub frmEditCabinetFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try


            MainModule.LoadApplicationIcon(Me)
            Me.Text = "Properties"
            ' The cast to the base RepositoryItem reaches ReadOnly, so the location box only
            ' displays text.
            DirectCast(lblLoc.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).ReadOnly = True
            ' The multi-item layout applies only when more than one row is selected and the dialog
            ' came from a grid click. Every other case, a single multi-selection from elsewhere
            ' included, takes the single-item branch.
            If (objMain.gvActiveView.SelectedRowsCount > 1) AndAlso (blnClickOnGrid = True) Then

                txtName.Visible = False
                txtDescr.Visible = False
                lblName.Visible = False
                lblDescription.Visible = False
                CmdApply.Visible = False
                lblLoc.BackColor = tabPageGeneral.BackColor
                ' Tab pages 1 to 4 are hidden and only page 0, the general page, stays visible, so
                ' the tab control must hold at least five pages.
                tabctrlNew.TabPages.Item(1).PageVisible = False
                tabctrlNew.TabPages.Item(2).PageVisible = False
                tabctrlNew.TabPages.Item(3).PageVisible = False
                tabctrlNew.TabPages.Item(4).PageVisible = False
                DisplaySize()
                If strFileFolderID.Substring(0, 2) = "DR" Then
                    lblLoc.Text = "All in Melranex"

                Else
                    ' Only the first ten characters of the ID go to GetPath, and the result is
                    ' split on '>'. The code reads the part after the first '>' from strPath(1),
                    ' so the returned path must contain that character.
                    strPath = (MainModule.GetPath(strFileFolderID.Substring(0, 10), "N")).Split(">"c)
                    ' Search results can come from many folders, so no single location is shown
                    ' there.
                    If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then 'when system goes to search panel
                        lblLoc.Text = "Various Folders"
                    Else
                        ' If the path has a "\", the last segment is cut off so the parent is
                        ' shown. For example, strPath(1) = "A\B\C" gives "All in Melranex\A\B". A
                        ' path with no "\" is shown whole.
                        If InStr(strPath(1), "\") Then
                            lblLoc.Text = "All in Melranex\" & strPath(1).Substring(0, strPath(1).LastIndexOf("\"))
                        Else
                            lblLoc.Text = "All in Melranex\" & strPath(1)
                        End If
                    End If
                End If

                lblFile.Text = "Multiple Types"
                lblline3.Visible = False
                lblline2.Visible = False
                lblCreate.Visible = False
                lblCrt.Visible = False
                lblChOut.Visible = False
                lblCkOut.Visible = False
                ' The order matters here. OK must take Cancel's old position before Cancel moves
                ' into the slot of the hidden Apply button, or both would end up in the same
                ' place.
                cmdOk.Location = cmdCancel.Location
                cmdCancel.Location = CmdApply.Location
                ' The general page is shortened to 90 because the created, check-out and separator
                ' rows above are hidden.
                tabPageGeneral.Height = 90
                pictFolfil.Image = imgDIcon.Images(1)

            Else
                ' Apply starts disabled, and it is set disabled again after the branches below,
                ' whatever they did.
                CmdApply.Enabled = False
                strOwnID = MainModule.strUserId
                Select Case strFileFolderID.Substring(0, 2)
                    Case "DR"
                        ' The "DR" prefix is kept in drwr before strFileFolderID is replaced by
                        ' the folder ID on the next line. The check near the end of Load needs
                        ' that prefix once the ID itself may no longer carry it.
                        drwr = (strFileFolderID.Substring(0, 2))
                        strFileFolderID = MainModule.GetFolderID(strFileFolderID)
                        FillCabinetProfile()

                    Case "FD"
                        FillFolderProfile(strFileFolderID)
                        gvProfile.OptionsSelection.MultiSelect = False

                        ' This local lblCrt shadows the form's lblCrt field. The new label is the
                        ' "Modified:" caption, and Me.lblCrt on the lines below still means the
                        ' existing field.
                        Dim lblCrt As New System.Windows.Forms.Label
                        lblCrt.Text = "Modified:"
                        lblCrt.Font = New System.Drawing.Font("Tahoma", 10)
                        lblCrt.Size = (New System.Drawing.Size(84, 16))
                        lblCrt.Location = New System.Drawing.Point(16, Me.lblCrt.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblCrt)

                        lblmod.Font = New System.Drawing.Font("Tahoma", 10)
                        lblmod.Size = New System.Drawing.Size(296, 16)
                        ' lblmod lines up with the location value column (lblLoc's X), on the same
                        ' row as the new "Modified:" caption.
                        lblmod.Location = New System.Drawing.Point(Me.lblLoc.Location.X, Me.lblCrt.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblmod)

                        Dim lblcre As New System.Windows.Forms.Label
                        lblcre.Text = "Accessed:"
                        lblcre.Font = New System.Drawing.Font("Tahoma", 10)
                        lblcre.Size = (New System.Drawing.Size(84, 16))
                        ' Each added row sits 25 pixels below the one before it. For example, if
                        ' Me.lblCrt is at Y = 100, Modified goes to 125, Accessed to 150, the
                        ' check-out row to 175 and the separator to 200.
                        lblcre.Location = New System.Drawing.Point(16, Me.lblmod.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblcre)

                        lblacd.Font = New System.Drawing.Font("Tahoma", 10)
                        lblacd.Size = New System.Drawing.Size(296, 16)
                        lblacd.Location = New System.Drawing.Point(Me.lblLoc.Location.X, Me.lblmod.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblacd)

                        lblChOut.Location = New System.Drawing.Point(16, Me.lblacd.Location.Y + 25)
                        lblCkOut.Location = New System.Drawing.Point(122, Me.lblacd.Location.Y + 25)
                        ' The check-out value label and the icon combo share one position at X =
                        ' 122, on the row below Accessed.
                        imgIcon.Location = New System.Drawing.Point(122, Me.lblacd.Location.Y + 25)
                        lblline3.Location = New System.Drawing.Point(4, Me.lblCkOut.Location.Y + 25)
                    Case "FL"
                        Dim colProp As New DataColumn
                        Dim colValue As New DataColumn
                        Dim colType As New DataColumn
                        Dim colReq As New DataColumn
                        Dim colID As New DataColumn

                        ' Prop receives five columns, for name, value, data type, required flag
                        ' and ID, before FillcmbProfile is called.
                        Prop.Columns.Add("PROPERTYNAME")
                        Prop.Columns.Add("PROPERTYVALUE")
                        Prop.Columns.Add("DATATYPE")
                        Prop.Columns.Add("REQUIREDFIELD")
                        Prop.Columns.Add("PROPERTYID")
                        dsProp.Tables.Add("Prop")
                        FillcmbProfile()
                        ' For a file, the sub-settings check box stays disabled.
                        chkSubsettings.Enabled = False


                        ' A file has no "contains" row, so those labels are removed and the rows
                        ' below are moved up to fill the space.
                        tabPageGeneral.Controls.Remove(lblFileFol)
                        tabPageGeneral.Controls.Remove(lblContain)
                        ' lblline2 must read lblSize's Y before lblSize moves on the next line.
                        ' Reversing these two lines would put the separator at the new size row.
                        lblline2.Location = New System.Drawing.Point(8, lblSize.Location.Y)
                        lblSize.Location = New System.Drawing.Point(16, lblLoc.Location.Y + 25)
                        lblbyte.Location = New System.Drawing.Point(lblLoc.Location.X, lblLoc.Location.Y + 25)
                        ' The created caption and its value (lblCrt) both sit 5 pixels below the
                        ' separator.
                        lblCreate.Location = New System.Drawing.Point(16, lblline2.Location.Y + 5)

                        lblCrt.Location = New System.Drawing.Point(Me.lblLoc.Location.X, Me.lblline2.Location.Y + 5)
                        txtVer.Visible = True
                        lblVersion.Visible = True

                        'Modified 
                        Dim lblmodDate As New System.Windows.Forms.Label
                        lblmodDate.Text = "Modified:"
                        lblmodDate.Font = New System.Drawing.Font("Tahoma", 10)
                        lblmodDate.Size = (New System.Drawing.Size(84, 16))
                        lblmodDate.Location = New System.Drawing.Point(16, Me.lblCrt.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblmodDate)


                        ' For files, the check-out row and the separator use fixed coordinates
                        ' rather than being placed relative to the rows above.
                        lblline3.Location = New System.Drawing.Point(16, 254)
                        lblChOut.Location = New System.Drawing.Point(16, 235)
                        lblCkOut.Location = New System.Drawing.Point(122, 235)


                        lblmod.Font = New System.Drawing.Font("Tahoma", 10)
                        lblmod.Size = New System.Drawing.Size(296, 16)
                        lblmod.Location = New System.Drawing.Point(Me.lblLoc.Location.X, Me.lblCrt.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblmod)

                        Dim lblcre As New System.Windows.Forms.Label
                        lblcre.Text = "Accessed:"
                        lblcre.Font = New System.Drawing.Font("Tahoma", 10)
                        lblcre.Size = (New System.Drawing.Size(84, 16))
                        lblcre.Location = New System.Drawing.Point(16, Me.lblmod.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblcre)

                        lblacd.Font = New System.Drawing.Font("Tahoma", 10)
                        lblacd.Size = New System.Drawing.Size(296, 16)
                        lblacd.Location = New System.Drawing.Point(Me.lblLoc.Location.X, Me.lblmod.Location.Y + 25)
                        tabPageGeneral.Controls.Add(lblacd)

                        lblCrt.Location = New System.Drawing.Point(Me.lblCrt.Location.X, Me.lblCrt.Location.Y)

                        ' For a file, tab page 4 is hidden as well.
                        tabctrlNew.TabPages.Item(4).PageVisible = False
                End Select
                ' These three calls run for every single-item selection. An ID whose prefix
                ' matches none of the three cases skips all of them and still reaches this line.
                FillGeneralInfo()
                SetAuditSettings()
                SetColoumnChooser()
            End If

            ' These settings apply to both the multi-item and the single-item layouts.
            grpSecurity.Enabled = True
            cmdAdd.Enabled = True
            CmdApply.Enabled = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            blnGeneral = False
            ' drwr is set to "DR" in the cabinet case above, and in that case the cabinet picture
            ' is reused for pbxFolder.
            If drwr = "DR" Then

                pbxFolder.Image = pictFolfil.Image
            End If

            RqrdFld_Present()
            ' This flag is set last, after all the fill routines above have run.
            blnOwnerChange = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)

            End If
        Finally
        End Try
    End Sub
#End Region

#Region "Display ColoumnChooser "
    ''' <summary>
    ''' This decides whether the folder already has a per-user column setup. A cabinet arrives here
    ''' with its root folder ID, whose setup this handles like a folder's.
    ''' </summary>
    Private Sub SetColoumnChooser()
        Try
            Dim intCount As Integer
            ' Cabinets have their ID swapped for the root folder ID during Load, so this exit
            ' applies only when the ID still begins with "DR".
            If strFileFolderID.StartsWith("DR") Then Exit Sub
            ' Counts this user's saved setting rows for the folder, leaving out property IDs that
            ' begin with "TH". Single quotes are doubled so the IDs stay inside their SQL string
            ' literals.
            intCount = MainModule.objDB.cmdExecuteScalar("select  count(foldersetting.FOLDERID) from foldersetting " & _
                        " where foldersetting.folderid ='" & strFileFolderID.Replace("'", "''") & _
                         "' and foldersetting.USERID ='" & strUserId.Trim.Replace("'", "''") & _
                         "' and  (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <>'TH'", False)
            ' A count of zero means there is no saved setup, so the box is cleared and the chooser
            ' is shown. Any other count marks the setup as present.
            If intCount = 0 Then
                blnCCSet = False
                ChkPropertyDisplay.Checked = False
                DisplayColoumnChooser()
            Else
                ChkPropertyDisplay.Checked = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)

            End If
        Finally
        End Try
    End Sub
#End Region

#Region "Add def column"
    ''' <summary>
    ''' Builds the list of built-in columns DC0001 to DC0008 that the user has not already placed.
    ''' Saved rows are read in ORDERID order into dsAssgProp, skipping "PR" and "TH" IDs, and each
    ''' missing ID is then added to DefCol. For example, if DC0002 and DC0006 are saved, DefCol
    ''' gains six rows: Description, Version, Out By, Pages, Created Date and Accessed Date.
    ''' </summary>
    Private Sub AddDefCol()
        Try
            Dim rw As DataRow
            Dim rwTab As DataTable
            Dim binc As Boolean
            Dim int As Short
            Dim i As Integer, j As Integer, k As Integer, l As Integer, m As Integer, n As Integer, o As Integer, p As Integer
            rwTab = New DataTable

            fbReader = MainModule.objDB.cmdExecuteReader("Select FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID " & _
                                            " FROM FOLDERSETTING WHERE FOLDERSETTING.FOLDERID ='" & strFileFolderID.Replace("'", "''") & _
                                            "' and FOLDERSETTING.USERID ='" & strUserId.Trim.Replace("'", "''") & _
                                            "' AND   (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <> 'PR' and " & _
                                            " (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <> 'TH' " & _
                                            "ORDER BY FOLDERSETTING.ORDERID ")

            While fbReader.Read
                ' Each recognised ID gets a caption and its saved ORDERID in a new row of
                ' dsAssgProp's first table. Column 0 holds the ID, column 1 the caption and column
                ' 2 the order.
                Select Case fbReader.Item("propertyid")
                    Case "DC0001"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Description"
                        rw(2) = fbReader.Item("ORDERID")
                    Case "DC0002"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Size"
                        rw(2) = fbReader.Item("ORDERID")
                    Case "DC0003"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Version"
                        rw(2) = fbReader.Item("ORDERID")
                    Case "DC0004"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Out By"
                        rw(2) = fbReader.Item("ORDERID")
                    Case "DC0005"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Pages"
                        rw(2) = fbReader.Item("ORDERID")
                    Case "DC0006"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Modified Date"
                        rw(2) = fbReader.Item("ORDERID")
                    Case "DC0007"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Created Date"
                        rw(2) = fbReader.Item("ORDERID")
                    Case "DC0008"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = fbReader.Item("PROPERTYID")
                        rw(1) = "Accessed Date"
                        rw(2) = fbReader.Item("ORDERID")
                End Select
                If Not rw Is Nothing Then dsAssgProp.Tables(0).Rows.Add(rw)
            End While


            ' There is one pass for each of the eight built-in IDs. A pass scans every row already
            ' in dsAssgProp, rows that were there before this call included, and sets binc when
            ' its ID is found.
            For int = 1 To 8

                binc = False

                Select Case int
                    Case 1
                        For i = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(i)("propertyid").ToString = "DC0001" Then
                                binc = True
                                Exit For
                            End If
                        Next
                    Case 2
                        For j = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(j)("propertyid").ToString = "DC0002" Then
                                binc = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For k = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(k)("propertyid").ToString = "DC0003" Then
                                binc = True
                                Exit For
                            End If
                        Next
                    Case 4
                        For l = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(l)("propertyid").ToString = "DC0004" Then
                                binc = True
                                Exit For
                            End If
                        Next
                    Case 5
                        For m = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(m)("propertyid").ToString = "DC0005" Then
                                binc = True
                                Exit For
                            End If
                        Next
                    Case 6
                        For n = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(n)("propertyid").ToString = "DC0006" Then
                                binc = True
                                Exit For
                            End If
                        Next
                    Case 7
                        For o = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(o)("propertyid").ToString = "DC0007" Then
                                binc = True
                                Exit For
                            End If
                        Next
                    Case 8
                        For p = 0 To dsAssgProp.Tables(0).Rows.Count - 1

                            If dsAssgProp.Tables(0).Rows(p)("propertyid").ToString = "DC0008" Then
                                binc = True
                                Exit For
                            End If
                        Next
                End Select
                ' Only IDs not found in dsAssgProp are added to DefCol, with the ID in column 0
                ' and the caption in column 1. Rows are appended to whatever DefCol already holds.
                If Not binc Then
                    Select Case int
                        Case 1
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0001"
                            rw(1) = "Description"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)

                        Case 2
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0002"
                            rw(1) = "Size"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)

                        Case 3
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0003"
                            rw(1) = "Version"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)


                        Case 4
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0004"
                            rw(1) = "Out By"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)

                        Case 5
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0005"
                            rw(1) = "Pages"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)

                        Case 6
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0006"
                            rw(1) = "Modified Date"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)

                        Case 7
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0007"
                            rw(1) = "Created Date"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)

                        Case 8
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0008"
                            rw(1) = "Accessed Date"

                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                    End Select
                End If
            Next
            ' The grid's columns are cleared before rebinding so that its columns come from
            ' DefCol. The ID column is then hidden and the caption column widened.
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            If gvDefCol.Columns.Count > 0 Then
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
            End If

        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If MainModule.Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region "Fill Picturebox with image"
    ''' <summary>
    ''' Reloads every icon stored in drawericon into imglist, which the combo uses for its large
    ''' images, and into imgDIcon. It then selects the icon at position idx minus 21 in both.
    ''' </summary>
    Private Sub fillImageCombo(ByVal idx As Integer)

        Try

            Dim Icon As DataSet
            Dim icounter As Short
            Dim objStream As MemoryStream
            Dim btyeAry() As Byte
            ' Both image lists are cleared first, so a repeat call does not duplicate images. The
            ' combo's item list is not cleared here.
            imglist.Images.Clear()
            Icon = New DataSet
            Me.imgDIcon.Images.Clear()
            Icon = MainModule.objDB.cmdDataset("select icon from drawericon")
            For icounter = 0 To (Icon.Tables(0).Rows.Count - 1)

                ' Null icons are skipped. Image positions therefore count only the non-null rows,
                ' while each combo item's value is the row counter, so the two can differ once a
                ' null row has been passed.
                If Not IsDBNull(Icon.Tables(0).Rows(icounter).Item("icon")) Then
                    btyeAry = Icon.Tables(0).Rows(icounter).Item("icon")

                    ' Each image list gets its own Image built from its own MemoryStream over the
                    ' same bytes.
                    objStream = New MemoryStream(btyeAry)
                    imglist.Images.Add(Image.FromStream(objStream))
                    imgIcon.Properties.Items.Add( _
                                New DevExpress.XtraEditors.Controls.ImageComboBoxItem(icounter))
                    Me.imgDIcon.Images.Add(Image.FromStream(New MemoryStream(btyeAry)))
                End If
            Next icounter
            imgIcon.Properties.LargeImages = imglist
            If imgIcon.Properties.Items.Count > 0 Then
                ' idx arrives offset by 21 from the image position. For example, idx = 23 selects
                ' position 2, the third loaded icon. Any idx below 21, or at or beyond 21 plus the
                ' icon count, makes the Images lookup throw, and the Catch below logs it.
                idx = idx - 21
                imgIcon.SelectedIndex = idx
                pictFolfil.Image = Me.imgDIcon.Images(idx)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub

#End Region

End Class
End Namespace
