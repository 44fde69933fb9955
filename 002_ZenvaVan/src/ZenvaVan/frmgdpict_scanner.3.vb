' Prepares the scanner form and the data it shows. The load routine sets GdPicture licensing,
' starts a TWAIN log and registers the application with TWAIN, then restores saved preferences,
' builds the in-memory tables and binds the scan-setting and section lookups. The shared flag
' blnApndFlg picks the path: when False the form configures the batch folder tree and loads
' lookups for a new document, and when True it locks the simple-scan fields to the document
' focused in the main grid. fillsectionsim follows that same flag, the filltableadr routines add
' rows to dtADR, and Enable_DisableAll toggles the active panel's controls during a scan.
Imports GdPicture
Imports System.IO
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            LoadApplicationIcon(Me)
            SkinSettings(strSkinName, objMain.DefaultLookAndFeel_Skins)

            setFolders()
            Me.pnlSimpleScan.Visible = True
            Me.pnlbatchscan.Visible = False
            Me.Text = GalbeRio.ModMain.strDVTitleClient & "-Scanner"
            AddComboItems()
            ' The default TWAIN source is read once, using the form handle, and shown in the
            ' labels of both the simple and the batch panel.
            strDefaultScanner = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
            Me.lblBatScannerName.Text = strDefaultScanner
            Me.lblSimScannerName.Text = strDefaultScanner
            oGdPictureImaging.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")
            GdViewer1.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")
            oGdPictureImaging.SetLicenseNumberOCRTesseract("YOUR-GDPICTURE-LICENSE-KEY")
            oGdPictureImaging.SetLicenseNumber1DBarcodeRecognition("YOUR-GDPICTURE-LICENSE-KEY")
            ' The AppData\Melranex folder is created first because TwainLogStart writes its log
            ' file inside it.
            If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex") = False Then
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex")
            End If
            oGdPictureImaging.TwainLogStart(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex" & "\TWAINLOGFILE.txt")
            ' Passes version, product and family strings so the TWAIN source can identify the
            ' calling application.
            oGdPictureImaging.TwainSetApplicationInfo(4, 0, TwainLanguage.TWLG_ENGLISH_USA, TwainCountry.TWCY_USA, strSoftVersion, "Melranex", GalbeRio.ModMain.strDVTitleClient, GalbeRio.ModMain.strDVTitleClient)
            Dim baseClr As Color = Color.Yellow
            ' The yellow is kept but its alpha drops to 100 of 255, so clr is about 39% opaque.
            clr = Color.FromArgb(100, baseClr.R, baseClr.G, baseClr.B)

            picwd = 400
            picht = 600
            Me.btnFileDocs.Enabled = False
            Me.btnSimImport.Enabled = False
            ' Only the horizontal position changes; the group box's left edge moves to x = -1 and
            ' its vertical position is kept.
            Me.grpAdvancedOptions.Location = New Point(-1, Me.grpAdvancedOptions.Location.Y)
            PropProfSim.createDSFl_prof()
            ' In append mode the scanner type is not restored from the saved "ScanType" value, and
            ' rdgScanner keeps its current index.
            If blnApndFlg = False Then
                Me.rdgScanner.SelectedIndex = getXml("ScanType")
            End If

            ' The saved "WIA" flag sets the UI checkbox of the panel that is selected: index 0
            ' sets chkScanUI, any other index sets chkBatUI. The other panel's checkbox is left as
            ' it is.
            If getXml("WIA") = "True" Then
                If Me.rdgScanner.SelectedIndex = 0 Then
                    chkScanUI.Checked = True
                Else
                    chkBatUI.Checked = True
                End If
            Else
                If Me.rdgScanner.SelectedIndex = 0 Then
                    chkScanUI.Checked = False
                Else
                    chkBatUI.Checked = False
                End If
            End If
            enable_disable_Ribbon(0)
            Me.tbtnUndo.Enabled = False
            Me.tbtnReset.Enabled = False
            ' The tables have to exist before dsscan adds dtMaster and dtChild below.
            ' createTableADR also has to run before filltableadr, which adds rows to dtADR.
            createMasterTable()
            createChildTable()
            createChangesTable()
            remove_gdViewer_ContextMenus()

            dsscan.Tables.Add(dtMaster)
            dsscan.Tables.Add(dtChild)
            createTableADR()
            filltableadr()
            If blnApndFlg = False Then
                PropProfSim.GetLookupData(strfolderid, False)
                PropProfSim.AllowEdit = True
            End If
            ' Both scan-setting lookups share this one table, ordered by setting name.
            objDB.cmdDataset("Select * from Scan_Setting order by ScanSettingName", dsScan_Setting, Nothing)
            dsScan_Setting.Tables(0).TableName = "dtscanSetting"
            ' The first column becomes the primary key so that Rows.Find below can look up a saved
            ' setting ID.
            Dim dc(1) As DataColumn
            dc(0) = dsScan_Setting.Tables(0).Columns(0)
            dsScan_Setting.Tables(0).PrimaryKey = dc
            Me.lkpBatScanSettings.Properties.DataSource = dsScan_Setting.Tables(0)
            Me.lkpBatScanSettings.Properties.DisplayMember = "ScanSettingName"
            Me.lkpBatScanSettings.Properties.ValueMember = "Scan_Setting_ID"
            Me.lkpSimScanSettings.Properties.DataSource = dsScan_Setting.Tables(0)
            Me.lkpSimScanSettings.Properties.DisplayMember = "ScanSettingName"
            Me.lkpSimScanSettings.Properties.ValueMember = "Scan_Setting_ID"
            Dim colsBat As DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection
            colsBat = Me.lkpBatScanSettings.Properties.Columns
            Dim colsSim As DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection
            colsSim = Me.lkpSimScanSettings.Properties.Columns
            ' Each lookup shows a single ScanSettingName column, sorted ascending.
            colsBat.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ScanSettingName", 0))
            colsSim.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ScanSettingName", 0))
            Me.lkpBatScanSettings.Properties.SortColumnIndex = 0
            Me.lkpBatScanSettings.Properties.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            Me.lkpSimScanSettings.Properties.SortColumnIndex = 0
            Me.lkpSimScanSettings.Properties.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            ' A saved ScanSettingID is used only if it is non-empty and found in the table.
            ' Otherwise both lookups fall back to the first row. If the table is empty, neither
            ' lookup gets a value.
            If dsScan_Setting.Tables(0).Rows.Count > 0 Then
                Dim strsettid As String
                strsettid = getXml("ScanSettingID")
                If dsScan_Setting.Tables(0).Rows.Find(strsettid) IsNot Nothing AndAlso strsettid <> "" Then
                    Me.lkpBatScanSettings.EditValue = strsettid
                    Me.lkpSimScanSettings.EditValue = strsettid
                Else
                    Me.lkpBatScanSettings.EditValue = dsScan_Setting.Tables(0).Rows(0)("Scan_Setting_ID")
                    Me.lkpSimScanSettings.EditValue = dsScan_Setting.Tables(0).Rows(0)("Scan_Setting_ID")
                End If
            End If
            ' New-document mode only: builds the folder tree's columns. Only Folder is visible;
            ' Path, Notes, SEID, OWNERID and ICONID are hidden but still hold each node's data.
            If blnApndFlg = False Then
                Folder.Caption = "Folders"
                Folder.FieldName = "Folder"
                Folder.Name = "Folder"
                Folder.OptionsColumn.AllowEdit = False
                Folder.OptionsColumn.AllowMove = False
                Folder.OptionsColumn.AllowMoveToCustomizationForm = False
                Folder.OptionsColumn.AllowSort = False
                Folder.Visible = True
                Folder.VisibleIndex = 0
                Folder.Width = 200
                Path.Caption = "Path"
                Path.FieldName = "Path"
                Path.Name = "Path"

                Notes.Name = "Notes"
                Notes.FieldName = "Notes"
                OWNERID.Name = "OWNERID"
                OWNERID.FieldName = "OWNERID"
                ICONID.Name = "ICONID"
                ICONID.FieldName = "ICONID"
                SEID.Name = "SEID"
                SEID.FieldName = "SEID"

                trvBatLocation.Appearance.HeaderPanel.Options.UseTextOptions = True
                trvBatLocation.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                trvBatLocation.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
                trvBatLocation.Appearance.HideSelectionRow.BackColor = System.Drawing.SystemColors.InactiveCaptionText
                trvBatLocation.Appearance.HideSelectionRow.Options.UseBackColor = True
                trvBatLocation.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Folder, Path, Notes, SEID, OWNERID, ICONID})
                trvBatLocation.Dock = System.Windows.Forms.DockStyle.Fill
                trvBatLocation.Location = New System.Drawing.Point(0, 0)
                trvBatLocation.Name = "trvBatLocation"
                trvBatLocation.Columns.Item("Path").Visible = False
                trvBatLocation.Columns.Item("Notes").Visible = False
                trvBatLocation.Columns.Item("SEID").Visible = False
                trvBatLocation.Columns.Item("OWNERID").Visible = False
                trvBatLocation.Columns.Item("ICONID").Visible = False
                trvBatLocation.OptionsBehavior.DragNodes = True
                trvBatLocation.OptionsMenu.EnableColumnMenu = False
                trvBatLocation.OptionsMenu.EnableFooterMenu = False
                trvBatLocation.OptionsSelection.InvertSelection = True
                trvBatLocation.OptionsView.AutoWidth = False
                trvBatLocation.OptionsView.ShowHorzLines = False
                trvBatLocation.OptionsView.ShowIndicator = False
                trvBatLocation.OptionsView.ShowVertLines = False
                trvBatLocation.TabIndex = 0
                Me.btnSimSaveAt.EditValue = strsaveto
                InitMainNodeDV_Batch()
            End If


            fillsectionsim()
            ' Append mode: file name, directory, section and description come from strsaveto and
            ' the focused row of the main grid's active view. Those fields and the scanner
            ' selector are then disabled, so the target document can't change, and the import
            ' button reads "Save".
            If blnApndFlg = True Then
                Me.rdgScanner.Enabled = False
                Me.txtSimFlNm.Text = System.IO.Path.GetFileName(strsaveto)
                Me.lkpSimSection.EditValue = objMain.gvActiveView.GetFocusedRowCellValue("SectionID").ToString
                Me.txtSimDesc.Text = objMain.gvActiveView.GetFocusedRowCellValue("Description").ToString
                Me.btnSimSaveAt.EditValue = System.IO.Path.GetDirectoryName(strsaveto)
                Me.btnSimSaveAt.Enabled = False
                Me.txtSimFlNm.Enabled = False
                Me.lkpSimSection.Enabled = False
                Me.txtSimDesc.Enabled = False
                PropProfSim.GetLookupData(strfolderid, True)
                PropProfSim.AllowEdit = True
                Me.btnSimImport.Text = "Save"

            End If
        Catch ex As Exception
            ' Any failure during loading is logged in full and shown to the user only when
            ' show_error is True; the form stays open with whatever was set up before the failure.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the simple-scan section lookup. Rows come either from the focused grid row (append
    ''' mode) or from the Section table for the current folder.
    ''' </summary>
    Private Sub fillsectionsim()
        Dim ds As New DataSet
        Try
            Me.lkpSimSection.Properties.Columns.Clear()

            ' Append mode uses a single-row table built from the focused row, so the only section
            ' offered is the one the document already has.
            If blnApndFlg = True Then
                ds = New DataSet
                Dim drrow As DataRow
                Dim dt As New DataTable("Section")
                dt.Columns.Add("SectionName", Type.GetType("System.String"))
                dt.Columns.Add("SectionID", Type.GetType("System.String"))
                ds.Tables.Add(dt)
                drrow = ds.Tables(0).NewRow
                drrow(0) = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SectionName")
                drrow(1) = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SectionID")
                ds.Tables(0).Rows.Add(drrow)
                ds.Tables(0).AcceptChanges()
            Else
                ' When strfolderid is a path, the folder ID is the first ten characters of its
                ' last segment, looked up with SecType 0. If that finds nothing, the parent
                ' segment's first ten characters are tried with SecType 1. A segment shorter than
                ' ten characters makes Substring throw; the Catch logs it and the lookup stays
                ' unfilled.
                If strfolderid.Contains("\") = True Then
                    Dim ss As String
                    ss = System.IO.Path.GetFileName(strfolderid).ToString.Substring(0, 10)
                    ' Single quotes are doubled so the ID can sit inside the SQL string literal.
                    ds = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & ss.Replace("'", "''") & "' and SecType = 0 order by s.orderid")
                    If ds.Tables(0).Rows.Count = 0 Then
                        ss = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(strfolderid)).ToString.Substring(0, 10)
                        ds = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & ss.Replace("'", "''") & "' and SecType = 1 order by s.orderid")
                    End If

                Else
                    ds = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & strfolderid.Replace("'", "''") & "' and SecType = 0 order by s.orderid")
                End If
                ' In non-append mode a folder with no sections disables the lookup and clears its
                ' data source.
                If ds.Tables(0).Rows.Count = 0 Then
                    Me.lkpSimSection.Enabled = False
                    Me.lkpSimSection.Properties.DataSource = Nothing
                Else
                    Me.lkpSimSection.Enabled = True

                End If
            End If
            ' A blank row is inserted at position 0 so that "no section" can be chosen.
            ' AcceptChanges then marks the inserted row as unchanged.
            If ds.Tables(0).Rows.Count > 0 Then

                Dim drr As DataRow
                drr = ds.Tables(0).NewRow
                drr(0) = ""
                drr(1) = ""
                ds.Tables(0).Rows.InsertAt(drr, 0)
                ds.Tables(0).AcceptChanges()

                Me.lkpSimSection.Properties.DataSource = ds.Tables(0)
                Me.lkpSimSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                Me.lkpSimSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                Me.lkpSimSection.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString()
                Me.lkpSimSection.Properties.ValueMember = ds.Tables(0).Columns(1).ToString()
                Me.lkpSimSection.Properties.Columns(0).Caption = "Section Name"
                Me.lkpSimSection.Properties.Columns(1).Caption = "Section ID"
                ' The ID column is hidden but stays the value member, so EditValue holds the
                ' section ID while the name is displayed.
                Me.lkpSimSection.Properties.Columns(ds.Tables(0).Columns(1).ToString).Visible = False
                Me.lkpSimSection.Properties.DropDownRows = 5
                ' With no preset section the value becomes row 0, which is the blank row just
                ' inserted, so the default is an empty section. A preset value is trimmed before
                ' it is applied.
                If section Is Nothing Then
                    Me.lkpSimSection.EditValue = ds.Tables(0).Rows(0)(1)
                Else
                    Me.lkpSimSection.EditValue = section.Trim
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Tells dvScan how to read the scan data set. Master rows are keyed by DocId and Child rows by
    ''' PageId, both are ordered by OrderId, and names and images come from DocName and img. These
    ''' strings have to match the table and column names the control reads. blnsetdvscan records
    ''' that this has been done.
    ''' </summary>
    Private Sub Setdvscan()
        Try
            blnsetdvscan = True
            dvScan.MasterTableName = "Master"
            dvScan.ChildTableName = "Child"
            dvScan.MasterTablePKName = "DocId"
            dvScan.ChildTablePKName = "PageId"
            dvScan.PageOrderFieldName = "OrderId"
            dvScan.DocOrderFieldName = "OrderId"
            dvScan.DocFieldName = "DocName"
            dvScan.ImageFieldName = "img"
            dvScan.ScanDocFolderName = strScanFolderName
            dvScan.MaxThumbnailSize = 200
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies every ADR record into dtADR as unchecked, with no image and the cross icon in column
    ''' 4. An empty result adds nothing. Rows are appended without clearing, so calling this again
    ''' duplicates them.
    ''' </summary>
    Private Sub filltableadr()
        Try
            Dim dr1 As DataRow
            Dim dsdsatbl As New DataSet
            dsdsatbl = objDB.cmdDataset("select ADRID,ADRNAME from adr")
            If dsdsatbl.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In dsdsatbl.Tables(0).Rows
                    dr1 = dtADR.NewRow
                    dr1.Item("ADRbln") = False
                    dr1.Item("ADRID") = dr("ADRID")
                    dr1.Item("ADRName") = dr("ADRNAME")
                    dr1.Item("ADRImg") = System.DBNull.Value
                    dr1.Item(4) = My.Resources.icon_cross
                    dtADR.Rows.Add(dr1)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same as filltableadr but also copies ADRTHUMBNAIL into ADRImg. It also only appends, so
    ''' running both routines gives each ADR two rows.
    ''' </summary>
    Private Sub filltableadr_withThumbnail()
        Try
            Dim dr1 As DataRow
            Dim dsdsatbl As New DataSet
            dsdsatbl = objDB.cmdDataset("select ADRID,ADRNAME,ADRTHUMBNAIL from adr")
            If dsdsatbl.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In dsdsatbl.Tables(0).Rows
                    dr1 = dtADR.NewRow
                    dr1.Item("ADRbln") = False
                    dr1.Item("ADRID") = dr("ADRID")
                    dr1.Item("ADRName") = dr("ADRNAME")
                    dr1.Item("ADRImg") = dr("ADRTHUMBNAIL")
                    dr1.Item(4) = My.Resources.icon_cross
                    dtADR.Rows.Add(dr1)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' i = 0 disables the controls of the panel chosen by rdgScanner, i = 1 enables them again, and
    ''' any other value does nothing. The selector itself is disabled in between, which keeps the
    ''' same panel chosen for both calls.
    ''' </summary>
    Private Sub Enable_DisableAll(ByVal i As Integer)
        If i = 0 Then
            If Me.rdgScanner.SelectedIndex = 0 Then
                Me.cmbFileFormat.Enabled = False
                Me.cmbPaperSize.Enabled = False
                Me.cmbQuality.Enabled = False
                Me.cmbScanMode.Enabled = False
                Me.lkpSimScanSettings.Enabled = False
                Me.hypSimChngScan.Enabled = False
                Me.hypsimAddEditScanSetting.Enabled = False
                Me.btnsimopt.Enabled = False
                Me.chkScanUI.Enabled = False
            Else
                Me.cmbBatPaperSize.Enabled = False
                Me.cmbBatQuality.Enabled = False
                Me.cmbBatscanmode.Enabled = False
                Me.cmbBatFileFormat.Enabled = False
                Me.lkpBatScanSettings.Enabled = False
                Me.hypbatChngScan.Enabled = False
                Me.hypAddEditScanSetting.Enabled = False
                Me.btnOptBatch.Enabled = False
                Me.chkBatUI.Enabled = False
            End If
            Me.rdgScanner.Enabled = False
        ElseIf i = 1 Then
            If Me.rdgScanner.SelectedIndex = 0 Then
                Me.cmbFileFormat.Enabled = True
                ' Paper size, quality and scan mode are re-enabled only while the scanner-UI box
                ' is unchecked. When it is checked they stay disabled, and the file format is
                ' enabled either way.
                If chkScanUI.Checked = False Then
                    Me.cmbPaperSize.Enabled = True
                    Me.cmbQuality.Enabled = True
                    Me.cmbScanMode.Enabled = True
                End If
                Me.lkpSimScanSettings.Enabled = True
                Me.hypSimChngScan.Enabled = True
                Me.hypsimAddEditScanSetting.Enabled = True
                Me.btnsimopt.Enabled = True
                Me.chkScanUI.Enabled = True
            Else
                Me.cmbBatFileFormat.Enabled = True
                ' The batch panel follows the same rule, using chkBatUI.
                If chkBatUI.Checked = False Then

                    Me.cmbBatPaperSize.Enabled = True
                    Me.cmbBatQuality.Enabled = True
                    Me.cmbBatscanmode.Enabled = True
                End If
                Me.lkpBatScanSettings.Enabled = True
                Me.hypbatChngScan.Enabled = True
                Me.hypAddEditScanSetting.Enabled = True
                Me.btnOptBatch.Enabled = True
                Me.chkBatUI.Enabled = True
            End If
            Me.rdgScanner.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Seeds the batch folder tree with a single top-level "Melranex" node. Its Tag and hidden Path
    ''' are "DV", and it becomes the focused node and preNode.
    ''' </summary>
    Private Sub InitMainNodeDV_Batch()
        Try
            trvBatLocation.StateImageList = objMain.imglstMain
            ' Node creation is wrapped in BeginUnboundLoad/EndUnboundLoad so the tree updates once
            ' when loading ends.
            trvBatLocation.BeginUnboundLoad()
            Dim rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            ' A parent of -1 makes this a top-level node with no regular or selected image. State
            ' image 18 comes from objMain.imglstMain, which was assigned just above.
            rootNode = trvBatLocation.AppendNode(New Object() {"Melranex"}, -1, -1, -1, 18)
            rootNode.Tag = "DV"
            ' HasChildren is set so the expand button shows before any child nodes are added.
            rootNode.HasChildren = True
            rootNode("Path") = "DV"
            trvBatLocation.SetFocusedNode(rootNode)
            preNode = rootNode
            rootNode.Expanded = True
            trvBatLocation.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
