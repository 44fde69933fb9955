' Runs a TWAIN scan session through EZTwain, shows each acquired page in a preview box, switches
' the form's options on and off, and releases database checkouts on cancel or close. cmdScan_Click
' works as a two-state toggle keyed on its own caption: "&Scan" either appends to a chosen file
' through ApndToFile or scans through Scanning_Document, then locks the options with
' EnableDisableItems(1), and "Ca&ncel" restores the controls, releases checkouts and deletes
' temporary scan files. The methods share form state: blnApndflg and rdgnew_apndScan.SelectedIndex
' = 1 both mean append to an existing file, and strFullParentIDPath names the checked-out object.
' GetProfile and cmbProfile_SelectedIndexChanged load document profiles and fill the profile grid
' through FillProfileGrid_Data.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO.Path

Namespace DranoLia
Partial Public Class frmScanner
	Inherits DevExpress.XtraEditors.XtraForm

#Region " ENABLE/DISABLE Items State "

	''' <summary>
	''' Enables or disables the seven viewer buttons as one group: zero disables them and any
	''' nonzero value enables them, since CBool(0) is False. The Cancel path passes 0.
	''' </summary>
	Private Sub disableEnablebarImage(ByVal i As Integer)
		Try

			If CBool(i) = False Then
				btnActualSize.Enabled = False
				btnFitWidth.Enabled = False
				btnFitwin.Enabled = False
				btnZoomout.Enabled = False
				btnzoomin.Enabled = False
				btnNextPg.Enabled = False
				btnPrevPg.Enabled = False
			Else
				btnActualSize.Enabled = True
				btnFitWidth.Enabled = True
				btnFitwin.Enabled = True
				btnZoomout.Enabled = True
				btnzoomin.Enabled = True
				btnNextPg.Enabled = True
				btnPrevPg.Enabled = True
			End If

		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MsgBox(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Acquires one page into the native DIB handle Hdib, writes it out and previews it. If Hdib is
	''' IntPtr.Zero nothing changes. Otherwise every branch frees the DIB, and it deletes the DIB
	''' section handle once the Bitmap has been built from it.
	''' </summary>
	Private Sub ShowScanImage_InPicturebox()
		Try
			If chkScanUI.Checked = False Then setbrithrescontra()
			' Format index 0 forces pixel type 0, matching EnableDisableItems, which locks scan
			' mode to index 0 for this format.
			If cmbFileFormat.SelectedIndex = 0 Then EZTwain.SetCurrentPixelType(0)

			If blnChkDeskew Then
				EZTwain.SetAutoDeskew(1)
			Else
				EZTwain.SetAutoDeskew(0)
			End If

			Hdib = EZTwain.AcquireNative(Handle, 0)

			If (Hdib.Equals(IntPtr.Zero) = False) Then
				blnvarFlg = False

				' The old preview image is disposed before it is replaced so that its GDI memory
				' is released.
				If pbxImagePreview.Image Is Nothing = False Then pbxImagePreview.Image.Dispose()
				' With blank-page skipping on, DIB_IsBlank tests the page against dblInkCoverage.
				' Only non-blank pages reach DibWritePage and become part of the output.
				If blnchkSkipBlnkPg Then
					If EZTwain.DIB_IsBlank(Hdib, dblInkCoverage) = False Then

						Err = EZTwain.DibWritePage(Hdib)
						BarbtnPageCount.Caption = "Total Page(s) " & intPageCount.ToString

						Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
						pbxImagePreview.Image = Bitmap.FromHbitmap(hbm)
						DeleteObject(hbm)
						EZTwain.DIB_Free(Hdib)

					Else
						' A blank page is not written. The preview shows it with the first
						' ImglstScan1 image drawn over it at 50,50 with size 1100x130, and Save is
						' disabled.
						blnBlnkPg = True
						Dim hbmNew As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
						Dim bit As Image = Bitmap.FromHbitmap(hbmNew)
						Dim c As Graphics = Graphics.FromImage(bit)
						c.DrawImage(ImglstScan1.Images.Item(0), New Rectangle(50, 50, 1100, 130))
						' The Graphics object is released before the bitmap is handed to the
						' preview box.
						c.Dispose()
						pbxImagePreview.Image = bit
						DeleteObject(hbmNew)
						EZTwain.DIB_Free(Hdib)
						cmdSave.Enabled = False
					End If
				Else
					Err = EZTwain.DibWritePage(Hdib)
					BarbtnPageCount.Caption = "Total Page(s) " & intPageCount.ToString
					Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
					pbxImagePreview.Image = Bitmap.FromHbitmap(hbm)
					DeleteObject(hbm)
					EZTwain.DIB_Free(Hdib)
				End If
				BarbtnPageCount.Caption = ""
			End If

		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MsgBox(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Mode 1 locks the scan settings while a scan is in progress. Any other value re-enables them
	''' according to the current format, the append state and the scanner-UI option.
	''' </summary>
	Private Sub EnableDisableItems(ByVal mode As Integer)
		Try
			If mode = 1 Then
				cmbScanMode.Enabled = False
				cmbQuality.Enabled = False
				cmbFileFormat.Enabled = False
				cmbPaperSize.Enabled = False
				chkOCR.Enabled = False
				rdgnew_apndScan.Enabled = False
			Else
				rdgnew_apndScan.Enabled = True
				' In append mode the scan mode is left as it stands. Otherwise format index 0 pins
				' scan mode to index 0.
				If (blnApndflg = False) Then
					If cmbFileFormat.SelectedIndex = 0 Then
						cmbScanMode.SelectedIndex = 0
						cmbScanMode.Enabled = False
					ElseIf (chkScanUI.Checked = False) Then
						cmbScanMode.Enabled = True
					End If
				End If
				' Formats above index 2 are single-page, so the multi-page, blank-page and
				' new-file checks are cleared as well as disabled. A stale multi-page choice
				' therefore does not carry over.
				If cmbFileFormat.SelectedIndex > 2 Then
					chkMultiplePage.Enabled = False
					chkMultiplePage.Checked = False
					chkblnkpage.Checked = False
					chkblnkpage.Enabled = False
					chkMakeNewFile.Enabled = False
					chkMakeNewFile.Checked = False
					spnNoOfPages.Enabled = False
					lblpages.Enabled = False
				Else
					chkMultiplePage.Enabled = True
					' Make-new-file and blank-page options apply only to a new multi-page scan.
					' Append mode keeps them and the page spinner off.
					If (blnApndflg Or rdgnew_apndScan.SelectedIndex = 1) = False Then
						If chkMultiplePage.Checked = True Then
							chkMakeNewFile.Enabled = True
							chkblnkpage.Enabled = True

							If chkMakeNewFile.Checked = True Then
								spnNoOfPages.Enabled = True
								lblpages.Enabled = True
							End If
						Else
							chkMakeNewFile.Enabled = False
							chkblnkpage.Enabled = False
						End If
					Else
						chkMakeNewFile.Enabled = False
						chkblnkpage.Enabled = False
						spnNoOfPages.Enabled = False
						lblpages.Enabled = False
					End If
				End If
				' Quality and paper size, disabled by mode 1, come back only when the scanner's
				' own UI is not used.
				If chkScanUI.Checked = False Then
					cmbQuality.Enabled = True
					cmbPaperSize.Enabled = True
				End If

				cmbFileFormat.Enabled = True
				chkOCR.Enabled = True
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MsgBox(ex.ToString)
		End Try
	End Sub

#End Region

	''' <summary>
	''' Shuts down TWAIN in order: the source, then the source manager for this window, then the
	''' manager unload. DoEvents lets pending window messages run.
	''' </summary>
	Private Function CloseClearScanner()
		Try

			EZTwain.CloseSource()
			EZTwain.CloseSourceManager(Handle)
			EZTwain.UnloadSourceManager()
			Application.DoEvents()
		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MsgBox(ex.ToString)
		End Try
	End Function

	Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Try
			OptimizeMemory()

			' The key passed to EditHashTable depends on mode: the focused node's Path file name
			' when appending, the parent directory name of strFullParentIDPath when the append
			' radio is chosen, and otherwise the node's Tag.
			If blnApndflg Then
				EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")), True)

			ElseIf rdgnew_apndScan.SelectedIndex = 1 Then
				EditHashTable(Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)), True)
			Else
				EditHashTable(objMain.trvExplorer.FocusedNode.Tag, True)

			End If

			objMain.FillTabPage()
			' Checkouts are released and the form closed only when On_Closing returns True.
			blnclose = On_Closing()

			If blnclose = True Then
				If blnApndflg = True Then
					' Without keep-checkout, the checkout is undone both when nothing was scanned
					' (Scan caption, Save off) and when a scan is pending unsaved (Cancel caption,
					' Save on).
					If blnkeepchckout = False Then
						If cmdScan.Text = "&Scan" And cmdSave.Enabled = False Then
							UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
						ElseIf cmdScan.Text = "Ca&ncel" And cmdSave.Enabled = True Then
							UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
						End If
					ElseIf rdgnew_apndScan.SelectedIndex = 1 And cmdflname.Text <> "" Then
						If cmdScan.Text = "&Scan" And cmdSave.Enabled = False Then
							UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
						ElseIf cmdScan.Text = "Ca&ncel" And cmdSave.Enabled = True Then
							UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
						End If
					End If
				Else
					If rdgnew_apndScan.SelectedIndex = 1 Then
						' For a new-scan session using the append radio, the checkout is undone
						' only while strApndFileId holds a value. The Cancel path clears it after
						' undoing.
						If strApndFileId IsNot Nothing Then
							UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
						End If
					End If
				End If
				EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")), True)
				Me.Close()
			End If


		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Releases a checkout: it resets CHECKOUTFLG to '0', CHECKOUTBY to NULL and INDEXFLG to 'N' on
	''' the row and its linked rows, then deletes the local copy under strCheckoutFilePath. Single
	''' quotes are doubled for the SQL literals.
	''' </summary>
	Private Function UndoCheckout_fromScanner(ByVal strObjID As String)
		Try
			If IsFileFolderExist(strObjID) = True Then
				Dim ArrPath() As String
				Dim FileProp As FileInfo
				Dim strSafeObjID As String = Replace(strObjID, "'", "''")
				' The second ">" segment is the file name, e.g. "x>report.lnk" gives "report.lnk"
				' and extension ".lnk". A name without a dot makes Substring(-1) throw, and the
				' Catch logs it before any update.
				ArrPath = GetPath(strObjID, "N").Split(">")
				' For a .lnk entry, the update also covers rows sharing its LinkTo and the row it
				' links to. Otherwise it covers rows whose LinkTo is this id.
				If ArrPath(1).Substring(ArrPath(1).LastIndexOf(".")) = ".lnk" Then
					objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = NULL,INDEXFLG='N' where fileid ='" & strSafeObjID & "' or  LinkTo = (Select LinkTo from container where Fileid='" & strSafeObjID & "') or  FileId= (Select LinkTo from container where Fileid='" & strSafeObjID & "')", Nothing, Nothing)
				Else
					objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = NULL,INDEXFLG='N' where fileid ='" & strSafeObjID & "' or  LinkTo ='" & strSafeObjID & "'", Nothing, Nothing)
				End If
				EditHashTable(GetDirectoryName(strFullParentIDPath), True)
				Application.DoEvents()
				FileProp = New FileInfo(strCheckoutFilePath + ArrPath(1))
				' Attributes are reset to Normal first because FileInfo.Delete fails on a
				' read-only file.
				File.SetAttributes(strCheckoutFilePath + ArrPath(1), FileAttributes.Normal)
				FileProp.Delete()
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MessageBox.Show(ex.ToString)
		End Try
	End Function

	Private Sub cmdScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdScan.Click

		Try
			If cmdScan.Text = "&Scan" Then
				WaitCursor()
				Application.DoEvents()
				If blnApndflg Or rdgnew_apndScan.SelectedIndex = 1 Then
					' Append mode requires a target file in cmdflname. Without one it shows
					' message A125, re-enables the options and leaves the caption as "&Scan".
					If cmdflname.Text = "" Then
						XtraMessageBox.Show(Me, Message("A125"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
						EnableDisableItems(0)
						cmdScan.Enabled = True
						Exit Sub
					Else
						ApndToFile()
						' Save is enabled only when ApndToFile produced a preview image.
						If (pbxImagePreview.Image Is Nothing) = False Then
							cmdSave.Enabled = True

						Else
							cmdSave.Enabled = False
						End If
						If pbxImagePreview.Image Is Nothing Then cmdSave.Enabled = False
					End If

				Else

					If chkMultiplePage.Checked Then
						Scanning_Document(True)

					Else
						Scanning_Document(False)

					End If
				End If

				' After a scan attempt, the options are locked and the caption flips to "Ca&ncel",
				' so the next click takes the reset branch.
				grpOptions.Enabled = False
				cmdScan.Text = "Ca&ncel"
				EnableDisableItems(1)

				' Unless the preview is tagged "blank", Save is enabled here. Focus then goes to
				' Save if it is enabled, or back to Scan.
				If Not pbxImagePreview.Tag = "blank" Then cmdSave.Enabled = True
				If cmdSave.Enabled = True Then
					cmdSave.Select()
					cmdSave.Focus()
				Else
					cmdScan.Focus()
					cmdScan.Select()
				End If

			Else


				' The Cancel branch restores the options, releases any append checkout and resets
				' the preview to pbxwd/pbxht plus 20 in squeeze mode.
				grpOptions.Enabled = True
				cmdScan.Text = "&Scan"
				BarbtnPageCount.Caption = "Total Page(s) scanned: " & 0
				EnableDisableItems(0)
				cmdSave.Enabled = False
				lblscan.Visible = False
				lblscan1.Visible = False
				If blnApndflg Or rdgnew_apndScan.SelectedIndex = 1 Then
					' The checkout is undone only if it is still held. Clearing strApndFileId
					' stops cmdClose_Click from undoing it again.
					If IsCheckOut(Path.GetFileName(strFullParentIDPath)) = True Then
						UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
						strApndFileId = Nothing
					End If
					cmdflname.Enabled = True
				End If
				cmbProfile.Enabled = True
				gdProfile.Enabled = True
				gvProfile.Columns(2).OptionsColumn.AllowEdit = True
				If cmbFileFormat.SelectedIndex > 2 Then
					chkMultiplePage.Enabled = False
				Else
					chkMultiplePage.Enabled = True
				End If
				If chkMultiplePage.Checked Then
					chkMakeNewFile.Enabled = True
					chkblnkpage.Enabled = True
				Else
					chkMakeNewFile.Enabled = False
					chkblnkpage.Enabled = False
				End If
				If chkMakeNewFile.Enabled = True And chkMakeNewFile.Checked = True Then
					spnNoOfPages.Enabled = True
					lblpages.Enabled = True
				Else
					spnNoOfPages.Enabled = False
					lblpages.Enabled = False
				End If

				Application.DoEvents()
				pbxImagePreview.Image = Nothing
				pbxImagePreview.Size = New Size(pbxwd + 20, pbxht + 20)
				Panel1.Location = New Point(0, 30)
				pbxImagePreview.Location = New Point(3, 3)
				pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
				Panel1.AutoScroll = False
				txtPageNo.Text = "Page:        "
				disableEnablebarImage(0)
				pbxImagePreview.Refresh()

				' Leaving append mode clears the target fields and the profile grid and rebuilds
				' the combo lists through AddComboItems.
				If blnApndflg Then
					cmdflname.Text = ""
					txtDesc.Text = ""
					txtflname.Text = ""
					cmdSaveTo.Text = ""
					cmbProfile.Properties.Items.Clear()
					gdProfile.DataSource = DBNull.Value
					blnApndflg = False
					cmbFileFormat.Properties.Items.Clear()
					cmbPaperSize.Properties.Items.Clear()
					cmbQuality.Properties.Items.Clear()
					cmbScanMode.Properties.Items.Clear()
					cmbFileFormat.Properties.ReadOnly = False
					AddComboItems()
					gdProfile.Refresh()
				End If
				rdgnew_apndScan.Enabled = True
				rdgnew_apndScan.SelectedIndex = 0
				blnfstpg = True
				' Single-file mode deletes only strFiletosave under ApplicationData\Docsvault.
				' Otherwise every _tmpScan* file in the temp Docsvault folder matching the format
				' is deleted: tif/tiff for indexes 0 and 1, pdf for index 2, and nothing for other
				' indexes.
				If chkMakeNewFile.Checked = False And chkblnkpage.Checked = False Then
					If File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\" & strFiletosave) = True Then
						Kill(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\" & strFiletosave)
					End If
				Else
					Dim info As DirectoryInfo = New DirectoryInfo(Path.GetTempPath & "Docsvault")
					Dim files() As FileInfo = info.GetFiles()
					Select Case cmbFileFormat.SelectedIndex
						Case 0, 1
							For Each file1 As FileInfo In files
								If file1.Name Like "_tmpScan*.tif" Or file1.Name Like "_tmpScan*.tiff" Then
									file1.Delete()
								End If
							Next
						Case 2
							For Each file1 As FileInfo In files
								If file1.Name Like "_tmpScan*.pdf" Or file1.Name Like "_tmpScan*.Pdf" Then
									file1.Delete()
								End If
							Next
					End Select
				End If
			End If

		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MsgBox(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Loads profiles into cmbProfile, sets strPFID and the displayed name, then fills the grid. In
	''' append mode the rows come from fileprofile for the id after the last backslash of strPTag,
	''' and the last row read decides strPFID and the name. An empty strPTag clears dsprofile and
	''' the grid.
	''' </summary>
	Private Sub GetProfile()

		Try

			Dim readerProfile As FbDataReader
			Dim Profileeditflg As String

			If blnApndflg Or rdgnew_apndScan.SelectedIndex = 1 Then
				If strPTag <> "" Then

					readerProfile = objDB.cmdExecuteReader("select distinct pf.profileid, pf.profilename from profile pf, fileprofile fp where pf.profileid=fp.profileid and fp.fileid='" & Replace(strPTag.Substring(strPTag.LastIndexOf("\") + 1), "'", "''") & "'")
					Do While readerProfile.Read()
						Profileeditflg = readerProfile.GetValue(readerProfile.GetOrdinal("PROFILENAME"))
						strPFID = readerProfile.GetValue(readerProfile.GetOrdinal("PROFILEID"))
						cmbProfile.Properties.Items.Add(New DataItem(readerProfile.GetValue(readerProfile.GetOrdinal("PROFILENAME")), readerProfile.GetValue(readerProfile.GetOrdinal("PROFILEID")), Nothing))
					Loop
					readerProfile.Close()
					objDB.fbCmd.Dispose()
				Else
					dsprofile.Clear()
					gdProfile.DataSource = Nothing
				End If
			Else

				' The folder id is the last segment of strPTag, e.g. "root\fold" gives "fold".
				' Ordering by defaultprofile descending puts the default profile at item 0. A
				' folder with no profiles makes Item(0) throw, which the Catch logs.
				readerProfile = objDB.cmdExecuteReader("Select pf.Profileid,pf.Profilename from Profile pf,folderprofile fp where (fp.folderid='" & Replace(Path.GetFileName(strPTag), "'", "''") & "') and (pf.profileid = fp.profileid) order by fp.defaultprofile desc")
				cmbProfile.Properties.Items.Clear()
				Do While readerProfile.Read()
					cmbProfile.Properties.Items.Add(New DataItem(readerProfile.GetValue(readerProfile.GetOrdinal("PROFILENAME")), readerProfile.GetValue(readerProfile.GetOrdinal("PROFILEID")), Nothing))
				Loop
				readerProfile.Close()
				objDB.fbCmd.Dispose()
				strPFID = DirectCast(cmbProfile.Properties.Items.Item(0), DataItem).GetData
				Profileeditflg = DirectCast(cmbProfile.Properties.Items.Item(0), DataItem).ToString
			End If

			cmbProfile.Text = Profileeditflg
			FillProfileGrid_Data(strPFID)
		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MsgBox(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Recreates dslkp, looks up the profile id by the selected name (quotes doubled), refills the
	''' grid and moves focus to the DEFAULTVALUE column.
	''' </summary>
	Private Sub cmbProfile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile.SelectedIndexChanged
		Try
			If Not (dslkp Is Nothing) Then
				dslkp.Dispose()
			End If
			dslkp = New DataSet

			FillProfileGrid_Data(objDB.cmdExecuteScalar("select profileid from profile where profilename='" & Replace(cmbProfile.SelectedItem.ToString, "'", "''") & "'", False))

			gvProfile.FocusedColumn = gvProfile.Columns("DEFAULTVALUE")
			cmbProfile.Focus()

		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error Then MsgBox(ex.ToString)
		End Try
	End Sub
End Class

End Namespace
