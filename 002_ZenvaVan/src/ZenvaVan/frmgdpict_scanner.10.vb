' Part of the scanner form. It builds the default file name shown after a scan from a profile
' field. It copies the simple or batch profile's file details into the FileProperties and
' Container tables of dsFile, and rdgScanner index 0 picks the simple profile, while any other
' index picks the batch profile. It slides grpAdvancedOptions in from the left with Timer1, which
' reads the x and blnshow fields that the options buttons set, so every open or close click must
' set both before starting the timer. It also lets the user pick the TWAIN source that the labels
' and strDefaultScanner report.
Imports GdPicture
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the simple or batch file-name box from a profile row. While blnsetflnm is False, every
    ''' call re-runs. A custom name sets the flag and ends later calls, but "0" and "-1" never set
    ''' it, so those cases repeat on each call. Any mode other than "Simple" writes to the batch
    ''' box.
    ''' </summary>
    Private Sub setFilename_afterscan(ByVal drw As DataRow, ByVal mode As String)
        Try
            If blnsetflnm = False Then

                ' The three branches are custom ("-1" and "0" excluded), "0" for the numbered
                ' default, and the final Else, which can only be "-1".
                If drw("Def_File_Name") <> "-1" AndAlso drw("Def_File_Name") <> "0" Then

                    ' The flag is set before the split, so a value with fewer than four "<" parts
                    ' throws, gets logged, and still blocks all later calls while leaving the name
                    ' fields unset.
                    blnsetflnm = True
                    ' The field has the layout prefix<text<suffix<dateformat. For example
                    ' "1<Invoice<2<d" gives iprefix 1, strFLNMText "Invoice", isuffix 2 and
                    ' idateformat "d".
                    Dim arr() As String = drw("Def_File_Name").ToString.Split("<"c)
                    blncustomname = True
                    iprefix = arr(0)
                    strFLNMText = arr(1)
                    isuffix = arr(2)
                    idateformat = arr(3)

                    ' The raw field is kept as the template when no branch below matches, which
                    ' happens when iprefix is negative.
                    strDefFileNm = drw("Def_File_Name")
                    iflnmcntr = drw("File_Name_Counter")
                    ' The template puts {0} before the text and {1} after it. An underscore
                    ' separates {0} only when iprefix is above 0, and separates {1} only when
                    ' isuffix is not -1. With the example above, the template is
                    ' "{0}_Invoice_{1}". With prefix 0 and suffix -1, it is "{0}Invoice{1}".
                    If iprefix > 0 And isuffix <> -1 Then
                        strDefFileNm = "{0}_" + strFLNMText + "_{1}"
                    ElseIf iprefix = 0 And isuffix <> -1 Then
                        strDefFileNm = "{0}" + strFLNMText + "_{1}"
                    ElseIf isuffix = -1 And iprefix > 0 Then
                        strDefFileNm = "{0}_" + strFLNMText + "{1}"
                    ElseIf iprefix = 0 And isuffix = -1 Then
                        strDefFileNm = "{0}" + strFLNMText + "{1}"
                    End If
                    If mode = "Simple" Then
                        ' setFileName builds the preview from the template and counter set above,
                        ' so those fields must be assigned first.
                        txtSimFlNm.Text = setFileName()
                        txtSimFlNm.ToolTip = txtSimFlNm.Text
                    Else
                        txtBatAutoName.Text = setFileName()
                        txtBatAutoName.ToolTip = txtBatAutoName.Text
                    End If
                ElseIf drw("Def_File_Name") = "0" Then
                    ' This is the numbered default: name "Document" and counter 1, with
                    ' blncustomname cleared. The batch preview shows the numbering pattern rather
                    ' than one name.
                    strDefFileNm = "Document"
                    iflnmcntr = 1
                    blncustomname = False
                    If mode = "Simple" Then
                        txtSimFlNm.Text = "Document-1"
                        txtSimFlNm.ToolTip = txtSimFlNm.Text
                    Else
                        txtBatAutoName.Text = "Document-1, Document-2, ..."
                        txtBatAutoName.ToolTip = txtBatAutoName.Text
                    End If
                Else
                    ' For "-1", only the preview text changes. strDefFileNm, iflnmcntr and
                    ' blncustomname keep whatever values they had before.
                    If mode = "Simple" Then
                        txtSimFlNm.Text = "Document"
                        txtSimFlNm.ToolTip = txtSimFlNm.Text
                    Else
                        txtBatAutoName.Text = ""
                        txtBatAutoName.ToolTip = txtBatAutoName.Text
                    End If

                End If
            End If
        Catch ex As Exception
            ' Every handler here logs the full exception and shows it only when show_error is set.
            ' The failing call then simply returns without rethrowing.
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one FileProperties row for each pairing of a FileDetails row with a Properties row, so
    ''' 3 files and 4 properties give 12 rows. Simple mode takes every file and ignores arrdocid1.
    ''' Batch mode filters by DocId unless blnsel is True.
    ''' </summary>
    Private Sub fillproperty(Optional ByVal fldr As String = "", Optional ByVal blnsel As Boolean = False, Optional ByVal arrdocid1 As ArrayList = Nothing)
        Try
            Dim drwprop As DataRow
            Dim drwfile As DataRow
            Dim drwfileprop As DataRow
            If rdgScanner.SelectedIndex = 0 Then
                For Each drwprop In PropProfSim.dsFl_Prof.Tables("FileDetails").Rows
                    For Each drwfileprop In PropProfSim.dsFl_Prof.Tables("Properties").Rows
                        drwfile = dsFile.Tables("FileProperties").NewRow
                        drwfile.Item("ProfileId") = drwprop.Item("PROFILEID")
                        drwfile.Item("PropertyId") = drwfileprop.Item("PROPERTYID")
                        drwfile.Item("PropertyValue") = drwfileprop.Item("PROPERTYVALUE")
                        ' The source path is a plain concatenation with no separator added, so the
                        ' scan folder name or FILENAMEPATH must supply it.
                        drwfile.Item("SFilePath") = strScanFolderName & drwprop.Item("FILENAMEPATH")
                        drwfile.Item("ParentFolderPath") = "\File"
                        dsFile.Tables("FileProperties").Rows.Add(drwfile)
                    Next

                Next
            Else
                ' With blnsel False, arrdocid1 is required. Passing Nothing makes Contains throw,
                ' and nothing is added.
                If blnsel = False Then
                    ' The query is deferred and runs during the For Each. Each DocId goes through
                    ' CInt, so a non-numeric or DBNull DocId throws and stops the remaining rows.
                    Dim R = From row In profpropbat.dsFl_Prof.Tables("FileDetails") Where arrdocid1.Contains(CInt(row.Item("DocId"))) Select row
                    For Each row In R
                        Dim R1 = From row1 In profpropbat.dsFl_Prof.Tables("Properties") Select row1
                        For Each row1 In R1
                            drwfile = dsFile.Tables("FileProperties").NewRow
                            drwfile.Item("ProfileId") = row.Item("PROFILEID")
                            drwfile.Item("PropertyId") = row1.Item("PROPERTYID")
                            drwfile.Item("PropertyValue") = row1.Item("PROPERTYVALUE")
                            drwfile.Item("SFilePath") = strScanFolderName & row.Item("FILENAMEPATH")
                            drwfile.Item("ParentFolderPath") = "\File"
                            dsFile.Tables("FileProperties").Rows.Add(drwfile)
                        Next
                    Next
                Else
                    ' blnsel True ignores arrdocid1 and takes every file of the batch profile.
                    Dim R = From row In profpropbat.dsFl_Prof.Tables("FileDetails") Select row
                    For Each row In R

                        Dim R1 = From row1 In profpropbat.dsFl_Prof.Tables("Properties") Select row1
                        For Each row1 In R1
                            drwfile = dsFile.Tables("FileProperties").NewRow
                            drwfile.Item("ProfileId") = row.Item("PROFILEID")
                            drwfile.Item("PropertyId") = row1.Item("PROPERTYID")
                            drwfile.Item("PropertyValue") = row1.Item("PROPERTYVALUE")
                            drwfile.Item("SFilePath") = strScanFolderName & row.Item("FILENAMEPATH")
                            drwfile.Item("ParentFolderPath") = "\File"
                            dsFile.Tables("FileProperties").Rows.Add(drwfile)
                        Next
                    Next
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Adds one Container row for each selected file. The row holds its size, name, target folder,
    ''' thumbnail, page count and OCR flag. Unlike fillproperty, simple mode also filters by
    ''' arrdocid1 here, so arrdocid1 must be passed in that mode as well.
    ''' </summary>
    Private Sub fillcontainer(Optional ByVal fldr As String = "", Optional ByVal blnsel As Boolean = False, Optional ByVal arrdocid1 As ArrayList = Nothing)
        Try
            Dim sizeimage As Integer
            Dim drwprop As DataRow
            Dim drwcontainer As DataRow
            Dim thbnew() As Byte
            If rdgScanner.SelectedIndex = 0 Then
                For Each drwprop In PropProfSim.dsFl_Prof.Tables("FileDetails").Rows
                    ' In simple mode, files whose DocId is not in arrdocid1 are skipped and get no
                    ' Container row.
                    If arrdocid1.Contains(CInt(drwprop.Item("DocId"))) Then
                        drwcontainer = dsFile.Tables("Container").NewRow

                        ' FileLen reads the scanned file on disk. A missing file throws, which
                        ' ends the loop, but rows already added stay in the table.
                        drwcontainer.Item("FileSize") = FileLen(strScanFolderName & drwprop.Item("FILENAMEPATH").ToString)
                        drwcontainer.Item("ParentFolderPath") = "\File"
                        ' Simple mode writes "\File" here, while both batch branches write an
                        ' empty string.
                        drwcontainer.Item("ParentFolderIDPath") = "\File"
                        drwcontainer.Item("FileId") = ""
                        drwcontainer.Item("FileName") = IO.Path.GetFileName(drwprop.Item("FILENAMEPATH").ToString)
                        ' FolderId is just the last segment of FOLDERPATH, while the full path
                        ' goes into DestinationFilePath.
                        drwcontainer.Item("FolderId") = IO.Path.GetFileName(drwprop.Item("FOLDERPATH").ToString)
                        drwcontainer.Item("VersionNote") = ""
                        drwcontainer.Item("SFilepath") = strScanFolderName & drwprop.Item("FILENAMEPATH").ToString
                        drwcontainer.Item("DestinationFilePath") = drwprop.Item("FOLDERPATH").ToString
                        drwcontainer.Item("FileFolder") = "DF"
                        drwcontainer.Item("SectionID") = drwprop.Item("SECTION")
                        drwcontainer.Item("filedesc") = drwprop.Item("DESC")
                        drwcontainer.Item("profid") = drwprop.Item("PROFILEID")
                        ' sizeimage is reset for each file so PageCount never carries the previous
                        ' file's value.
                        sizeimage = 0
                        ' WT and HT set the thumbnail size. A Nothing result is stored as DBNull
                        ' so the column still gets a value.
                        thbnew = CreateThumbnailNew(strScanFolderName & drwprop.Item("FILENAMEPATH").ToString, WT, HT, sizeimage, 1)
                        If Not thbnew Is Nothing Then
                            drwcontainer.Item("Thumbnail") = thbnew
                        Else
                            drwcontainer.Item("Thumbnail") = DBNull.Value
                        End If
                        drwcontainer.Item("PageCount") = sizeimage
                        drwcontainer.Item("FILECREATEDDATE") = DBNull.Value
                        drwcontainer.Item("FILEMODIFIEDDATE") = DBNull.Value
                        drwcontainer.Item("FILEACCESSEDDATE") = DBNull.Value
                        ' Every file in this call gets the same OCR flag, taken from the checkbox
                        ' state at the time of the call.
                        If chkOCR.Checked = True Then
                            drwcontainer.Item("OCR_FLAG") = OCR.Scan
                        Else
                            drwcontainer.Item("OCR_FLAG") = OCR.NotdoOCRScan
                        End If
                        dsFile.Tables("Container").Rows.Add(drwcontainer)
                        ' AcceptChanges marks the new row Unchanged right away. A later GetChanges
                        ' or RowState check will therefore not list these rows as Added.
                        dsFile.Tables("Container").AcceptChanges()

                        ' The image is released after each file's thumbnail is built, before the
                        ' next file is processed.
                        ReleaseGDPImage()

                    End If

                Next

            Else
                If blnsel = False Then
                    ' This is the same DocId filter as in fillproperty, so arrdocid1 must not be
                    ' Nothing when blnsel is False.
                    Dim R = From row In profpropbat.dsFl_Prof.Tables("FileDetails") Where arrdocid1.Contains(CInt(row.Item("DocId"))) Select row
                    For Each row In R
                        drwcontainer = dsFile.Tables("Container").NewRow
                        drwcontainer.Item("FileSize") = FileLen(strScanFolderName & row.Item("FILENAMEPATH").ToString)
                        drwcontainer.Item("ParentFolderPath") = "\File"
                        drwcontainer.Item("ParentFolderIDPath") = ""
                        drwcontainer.Item("FileId") = ""
                        drwcontainer.Item("FileName") = IO.Path.GetFileName(row.Item("FILENAMEPATH").ToString)
                        drwcontainer.Item("FolderId") = IO.Path.GetFileName(row.Item("FOLDERPATH").ToString)
                        drwcontainer.Item("VersionNote") = ""
                        drwcontainer.Item("SFilepath") = strScanFolderName & row.Item("FILENAMEPATH").ToString
                        drwcontainer.Item("DestinationFilePath") = row.Item("FOLDERPATH").ToString
                        drwcontainer.Item("FileFolder") = "DF"
                        drwcontainer.Item("SectionID") = row.Item("SECTION")
                        drwcontainer.Item("filedesc") = row.Item("DESC")
                        drwcontainer.Item("profid") = row.Item("PROFILEID")
                        sizeimage = 0
                        thbnew = CreateThumbnailNew(strScanFolderName & row.Item("FILENAMEPATH").ToString, WT, HT, sizeimage, 1)
                        If Not thbnew Is Nothing Then
                            drwcontainer.Item("Thumbnail") = thbnew
                        Else
                            drwcontainer.Item("Thumbnail") = DBNull.Value
                        End If

                        drwcontainer.Item("PageCount") = sizeimage
                        drwcontainer.Item("FILECREATEDDATE") = DBNull.Value
                        drwcontainer.Item("FILEMODIFIEDDATE") = DBNull.Value
                        drwcontainer.Item("FILEACCESSEDDATE") = DBNull.Value
                        If chkOCR.Checked = True Then
                            drwcontainer.Item("OCR_FLAG") = OCR.Scan
                        Else
                            drwcontainer.Item("OCR_FLAG") = OCR.NotdoOCRScan
                        End If
                        dsFile.Tables("Container").Rows.Add(drwcontainer)
                        dsFile.Tables("Container").AcceptChanges()

                        ReleaseGDPImage()

                    Next
                Else
                    ' blnsel True builds a Container row for every file of the batch profile.
                    Dim R = From row In profpropbat.dsFl_Prof.Tables("FileDetails") Select row
                    For Each row In R

                        drwcontainer = dsFile.Tables("Container").NewRow
                        drwcontainer.Item("FileSize") = FileLen(strScanFolderName & row.Item("FILENAMEPATH").ToString)
                        drwcontainer.Item("ParentFolderPath") = "\File"
                        drwcontainer.Item("ParentFolderIDPath") = ""
                        drwcontainer.Item("FileId") = ""
                        drwcontainer.Item("FileName") = IO.Path.GetFileName(row.Item("FILENAMEPATH").ToString)
                        drwcontainer.Item("FolderId") = IO.Path.GetFileName(row.Item("FOLDERPATH").ToString)
                        drwcontainer.Item("VersionNote") = ""
                        drwcontainer.Item("SFilepath") = strScanFolderName & row.Item("FILENAMEPATH").ToString
                        drwcontainer.Item("DestinationFilePath") = row.Item("FOLDERPATH").ToString
                        drwcontainer.Item("FileFolder") = "DF"
                        drwcontainer.Item("SectionID") = row.Item("SECTION")
                        drwcontainer.Item("filedesc") = row.Item("DESC")
                        drwcontainer.Item("profid") = row.Item("PROFILEID")
                        sizeimage = 0
                        thbnew = CreateThumbnailNew(strScanFolderName & row.Item("FILENAMEPATH").ToString, WT, HT, sizeimage, 1)
                        If Not thbnew Is Nothing Then
                            drwcontainer.Item("Thumbnail") = thbnew
                        Else
                            drwcontainer.Item("Thumbnail") = DBNull.Value
                        End If

                        drwcontainer.Item("PageCount") = sizeimage
                        drwcontainer.Item("FILECREATEDDATE") = DBNull.Value
                        drwcontainer.Item("FILEMODIFIEDDATE") = DBNull.Value
                        drwcontainer.Item("FILEACCESSEDDATE") = DBNull.Value
                        If chkOCR.Checked = True Then
                            drwcontainer.Item("OCR_FLAG") = OCR.Scan
                        Else
                            drwcontainer.Item("OCR_FLAG") = OCR.NotdoOCRScan
                        End If
                        dsFile.Tables("Container").Rows.Add(drwcontainer)
                        dsFile.Tables("Container").AcceptChanges()

                        ReleaseGDPImage()
                    Next
                End If


            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try


    End Sub

    ''' <summary>
    ''' One handler serves three buttons and decides by the clicked button's caption. Only the exact
    ''' open caption opens the panel, and any other caption closes it. CType throws if the sender is
    ''' not a SimpleButton.
    ''' </summary>
    Private Sub btnOptBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptBatch.Click, btnAdvOpCls.Click, btnsimopt.Click
        Try
            If CType(sender, DevExpress.XtraEditors.SimpleButton).Text = "&Other Options >>" Then

                ' The start x depends on the dock panel. When it is auto-hidden, the slide runs
                ' from 0 to the panel width. Otherwise the group starts one panel width left of 0
                ' and slides to 0.
                If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    x = 0
                Else
                    x = -(DockPanel1.Width)
                End If
                grpAdvancedOptions.Location = New Drawing.Point(x, 220)
                ' Both option buttons get the close caption so that either one closes the panel on
                ' the next click. btnAdvOpCls's caption is not changed.
                btnOptBatch.Text = "<< C&lose Options"
                btnsimopt.Text = "<< C&lose Options"
                blnshow = True
                ' Timer1 does the animation. blnshow and x must be set before the timer starts,
                ' because the first tick reads them.
                Timer1.Start()
                grpAdvancedOptions.Visible = True

            Else
                ' Closing is not animated: the next tick stops the timer, hides the group and
                ' resets x.
                blnshow = False
                Timer1.Start()
                btnOptBatch.Text = "&Other Options >>"
                btnsimopt.Text = "&Other Options >>"
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Each tick moves the group 55 pixels right at fixed y 220 until it passes its end point, then
    ''' snaps to that point and stops.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try

            If blnshow = True Then


                If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                    ' With a 200 pixel panel, x starts at -200. The group is drawn at -200, -145,
                    ' -90 and -35, then x becomes 20, which is above 0, so the group snaps to 0
                    ' and the timer stops.
                    If x <= 0 Then
                        grpAdvancedOptions.Location = New Drawing.Point(x, 220)
                        x = x + 55

                    Else
                        grpAdvancedOptions.Location = New Drawing.Point(0, 220)
                        Timer1.Stop()
                    End If

                ElseIf DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    ' When the panel is auto-hidden, the slide ends exactly at DockPanel1.Width.
                    ' Any overshoot is clamped there before stopping.
                    If x <= DockPanel1.Width Then
                        grpAdvancedOptions.Location = New Drawing.Point(x, 220)
                        x = x + 55
                    Else
                        x = DockPanel1.Width
                        grpAdvancedOptions.Location = New Drawing.Point(x, 220)
                        Timer1.Stop()
                    End If
                End If


            Else
                ' The timer stops first so no further slide step runs after the group is hidden.
                If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                    Timer1.Stop()
                    ' x is parked at the negative of pnlMiddle's left edge. The next open click
                    ' recomputes x anyway.
                    x = 0 - (pnlMiddle.Location.X)
                    grpAdvancedOptions.Visible = False
                    grpAdvancedOptions.Location = New Drawing.Point(x, 220)
                Else

                    Timer1.Stop()
                    x = 0
                    grpAdvancedOptions.Visible = False
                    grpAdvancedOptions.Location = New Drawing.Point(x, 220)
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Both change-scanner links open the TWAIN source dialog owned by this form. When it returns
    ''' True, the new default source name goes into both labels and strDefaultScanner. Otherwise
    ''' nothing changes.
    ''' </summary>
    Private Sub hypbatChngScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hypbatChngScan.Click, hypSimChngScan.Click
        Try

            If oGdPictureImaging.TwainSelectSource(Me.Handle) Then
                ' The source name is read from GdPicture each time it is needed rather than stored
                ' in a local variable, so all three targets show the current default source.
                lblBatScannerName.Text = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
                lblSimScannerName.Text = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
                strDefaultScanner = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
End Class
End Namespace
